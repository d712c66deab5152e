Partial Class FRMCRCRAC
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCRCRAC))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbSalvaEsci = New SytaVan.NTSBarButtonItem
        Me.tlbSalvaNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbRecRestore = New SytaVan.NTSBarButtonItem
        Me.tlbRecDelete = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbEmail = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbOle = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.tsCrac = New SytaVan.NTSTabControl
        Me.TabPage2 = New SytaVan.NTSTabPage
        Me.TabPage1 = New SytaVan.NTSTabPage
        Me.pnPage1 = New SytaVan.NTSPanel
        Me.ceColl = New SytaVan.NTSXXCOLL
        Me.ckCreaNota = New SytaVan.NTSCheckBox
        Me.lbCa_luogo = New SytaVan.NTSLabel
        Me.lbOraEsec = New SytaVan.NTSLabel
        Me.edCa_luogo = New SytaVan.NTSTextBoxStr
        Me.fmCractopp = New SytaVan.NTSGroupBox
        Me.pnCractopp = New SytaVan.NTSPanel
        Me.grCractop = New SytaVan.NTSGrid
        Me.grvCractop = New SytaVan.NTSGridView
        Me.cap_opcrmincpr = New SytaVan.NTSGridColumn
        Me.cap_status = New SytaVan.NTSGridColumn
        Me.cap_dataes = New SytaVan.NTSGridColumn
        Me.xxo_oraes = New SytaVan.NTSGridColumn
        Me.xxo_tempes = New SytaVan.NTSGridColumn
        Me.cap_note = New SytaVan.NTSGridColumn
        Me.pnPersone = New SytaVan.NTSPanel
        Me.lbCa_persona = New SytaVan.NTSLabel
        Me.edCa_persona = New SytaVan.NTSTextBoxStr
        Me.lbCa_altrep = New SytaVan.NTSLabel
        Me.edCa_altrep = New SytaVan.NTSTextBoxStr
        Me.lbTempoPrev = New SytaVan.NTSLabel
        Me.pnPage2 = New SytaVan.NTSPanel
        Me.pnPage2Fill = New SytaVan.NTSPanel
        Me.fmNote = New SytaVan.NTSGroupBox
        Me.edCa_note = New SytaVan.NTSMemoBox
        Me.lbOra = New SytaVan.NTSLabel
        Me.edCa_organig = New SytaVan.NTSTextBoxNum
        Me.lbOrganig = New SytaVan.NTSLabel
        Me.lbXx_organig = New SytaVan.NTSLabel
        Me.edXx_oraprev = New SytaVan.NTSTextBoxNum
        Me.edXx_temppr = New SytaVan.NTSTextBoxNum
        Me.edCa_dataes = New SytaVan.NTSTextBoxData
        Me.lbCa_dataes = New SytaVan.NTSLabel
        Me.edXx_oraes = New SytaVan.NTSTextBoxNum
        Me.edCa_dataprev = New SytaVan.NTSTextBoxData
        Me.lbCa_dataprev = New SytaVan.NTSLabel
        Me.lbCa_opnomeinc = New SytaVan.NTSLabel
        Me.edCa_opnomeinc = New SytaVan.NTSTextBoxStr
        Me.lbCa_modoppo = New SytaVan.NTSLabel
        Me.cbCa_modoppo = New SytaVan.NTSComboBox
        Me.lbCa_status = New SytaVan.NTSLabel
        Me.cbCa_status = New SytaVan.NTSComboBox
        Me.edCa_codtaco = New SytaVan.NTSTextBoxNum
        Me.lbCa_codtaco = New SytaVan.NTSLabel
        Me.lbXx_codtaco = New SytaVan.NTSLabel
        Me.edCa_codlead = New SytaVan.NTSTextBoxNum
        Me.lbCa_codlead = New SytaVan.NTSLabel
        Me.edCa_oggetto = New SytaVan.NTSTextBoxStr
        Me.lbXx_codlead = New SytaVan.NTSLabel
        Me.edCa_codcrac = New SytaVan.NTSTextBoxNum
        Me.lbCa_oggetto = New SytaVan.NTSLabel
        Me.lbCa_codcrac = New SytaVan.NTSLabel
        Me.fmCollBusiness = New SytaVan.NTSGroupBox
        Me.edCa_codoppo = New SytaVan.NTSTextBoxNum
        Me.lbXx_codoppo = New SytaVan.NTSLabel
        Me.pnPage2Bottom = New SytaVan.NTSPanel
        Me.lbVers = New SytaVan.NTSLabel
        Me.lbNumOf = New SytaVan.NTSLabel
        Me.lbSerieOf = New SytaVan.NTSLabel
        Me.lbAnnoOf = New SytaVan.NTSLabel
        Me.edCa_tdserie = New SytaVan.NTSTextBoxStr
        Me.edCa_tdvers = New SytaVan.NTSTextBoxNum
        Me.edCa_tdnumord = New SytaVan.NTSTextBoxNum
        Me.edCa_tdanno = New SytaVan.NTSTextBoxNum
        Me.lbOfferta = New SytaVan.NTSLabel
        Me.lbCa_codoppo = New SytaVan.NTSLabel
        Me.lbXx_codcamp = New SytaVan.NTSLabel
        Me.lbCa_codcamp = New SytaVan.NTSLabel
        Me.edCa_codcamp = New SytaVan.NTSTextBoxNum
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsCrac, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsCrac.SuspendLayout()
        CType(Me.pnPage1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPage1.SuspendLayout()
        CType(Me.ckCreaNota.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_luogo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmCractopp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmCractopp.SuspendLayout()
        CType(Me.pnCractopp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCractopp.SuspendLayout()
        CType(Me.grCractop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCractop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPersone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPersone.SuspendLayout()
        CType(Me.edCa_persona.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_altrep.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPage2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPage2.SuspendLayout()
        CType(Me.pnPage2Fill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPage2Fill.SuspendLayout()
        CType(Me.fmNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmNote.SuspendLayout()
        CType(Me.edCa_note.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_organig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edXx_oraprev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edXx_temppr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_dataes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edXx_oraes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_dataprev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_opnomeinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbCa_modoppo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbCa_status.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_codtaco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_codlead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_oggetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_codcrac.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmCollBusiness, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmCollBusiness.SuspendLayout()
        CType(Me.edCa_codoppo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPage2Bottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPage2Bottom.SuspendLayout()
        CType(Me.edCa_tdserie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_tdvers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_tdnumord.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_tdanno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCa_codcamp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbSalvaEsci, Me.tlbSalvaNuovo, Me.tlbSalva, Me.tlbRipristina, Me.tlbCancella, Me.tlbZoom, Me.tlbOle, Me.tlbGuida, Me.tlbEsci, Me.tlbRecRestore, Me.tlbRecDelete, Me.tlbStrumenti, Me.tlbEmail})
        Me.NtsBarManager1.MaxItemId = 14
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvaEsci), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvaNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecRestore, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOle, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbSalvaEsci
        '
        Me.tlbSalvaEsci.Caption = "Salva l'attività ed esce"
        Me.tlbSalvaEsci.Glyph = CType(resources.GetObject("tlbSalvaEsci.Glyph"), System.Drawing.Image)
        Me.tlbSalvaEsci.GlyphPath = ""
        Me.tlbSalvaEsci.Id = 0
        Me.tlbSalvaEsci.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9))
        Me.tlbSalvaEsci.Name = "tlbSalvaEsci"
        Me.tlbSalvaEsci.Visible = True
        '
        'tlbSalvaNuovo
        '
        Me.tlbSalvaNuovo.Caption = "Salva l'attività ne crea una nuova"
        Me.tlbSalvaNuovo.Glyph = CType(resources.GetObject("tlbSalvaNuovo.Glyph"), System.Drawing.Image)
        Me.tlbSalvaNuovo.GlyphPath = ""
        Me.tlbSalvaNuovo.Id = 1
        Me.tlbSalvaNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbSalvaNuovo.Name = "tlbSalvaNuovo"
        Me.tlbSalvaNuovo.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Id = 2
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 3
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 4
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbRecRestore
        '
        Me.tlbRecRestore.Caption = "Ripristina riga"
        Me.tlbRecRestore.Glyph = CType(resources.GetObject("tlbRecRestore.Glyph"), System.Drawing.Image)
        Me.tlbRecRestore.GlyphPath = ""
        Me.tlbRecRestore.Id = 9
        Me.tlbRecRestore.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8))
        Me.tlbRecRestore.Name = "tlbRecRestore"
        Me.tlbRecRestore.Visible = True
        '
        'tlbRecDelete
        '
        Me.tlbRecDelete.Caption = "Cancella riga"
        Me.tlbRecDelete.Glyph = CType(resources.GetObject("tlbRecDelete.Glyph"), System.Drawing.Image)
        Me.tlbRecDelete.GlyphPath = ""
        Me.tlbRecDelete.Id = 10
        Me.tlbRecDelete.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4))
        Me.tlbRecDelete.Name = "tlbRecDelete"
        Me.tlbRecDelete.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 11
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEmail)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbEmail
        '
        Me.tlbEmail.Caption = "Visualizza e-mail scambiate"
        Me.tlbEmail.GlyphPath = ""
        Me.tlbEmail.Id = 12
        Me.tlbEmail.Name = "tlbEmail"
        Me.tlbEmail.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 5
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbOle
        '
        Me.tlbOle.Caption = "Oggetti associati"
        Me.tlbOle.Glyph = CType(resources.GetObject("tlbOle.Glyph"), System.Drawing.Image)
        Me.tlbOle.GlyphPath = ""
        Me.tlbOle.Id = 6
        Me.tlbOle.Name = "tlbOle"
        Me.tlbOle.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 7
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 8
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'tsCrac
        '
        Me.tsCrac.Location = New System.Drawing.Point(-34, 46)
        Me.tsCrac.Name = "tsCrac"
        Me.tsCrac.SelectedTabPage = Me.TabPage2
        Me.tsCrac.Size = New System.Drawing.Size(20, 10)
        Me.tsCrac.TabIndex = 47
        Me.tsCrac.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPage1, Me.TabPage2})
        Me.tsCrac.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.AllowDrop = True
        Me.TabPage2.Enable = True
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(11, 0)
        Me.TabPage2.Text = "&2 - Note / varie"
        '
        'TabPage1
        '
        Me.TabPage1.AllowDrop = True
        Me.TabPage1.Enable = True
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TabPage1.Size = New System.Drawing.Size(11, 0)
        Me.TabPage1.Text = "&1 - Dati Attività"
        '
        'pnPage1
        '
        Me.pnPage1.AllowDrop = True
        Me.pnPage1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPage1.Appearance.Options.UseBackColor = True
        Me.pnPage1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPage1.Controls.Add(Me.ceColl)
        Me.pnPage1.Controls.Add(Me.ckCreaNota)
        Me.pnPage1.Controls.Add(Me.lbCa_luogo)
        Me.pnPage1.Controls.Add(Me.lbOraEsec)
        Me.pnPage1.Controls.Add(Me.edCa_luogo)
        Me.pnPage1.Controls.Add(Me.fmCractopp)
        Me.pnPage1.Controls.Add(Me.lbTempoPrev)
        Me.pnPage1.Controls.Add(Me.pnPage2)
        Me.pnPage1.Controls.Add(Me.lbOra)
        Me.pnPage1.Controls.Add(Me.edCa_organig)
        Me.pnPage1.Controls.Add(Me.lbOrganig)
        Me.pnPage1.Controls.Add(Me.lbXx_organig)
        Me.pnPage1.Controls.Add(Me.edXx_oraprev)
        Me.pnPage1.Controls.Add(Me.edXx_temppr)
        Me.pnPage1.Controls.Add(Me.edCa_dataes)
        Me.pnPage1.Controls.Add(Me.lbCa_dataes)
        Me.pnPage1.Controls.Add(Me.edXx_oraes)
        Me.pnPage1.Controls.Add(Me.edCa_dataprev)
        Me.pnPage1.Controls.Add(Me.lbCa_dataprev)
        Me.pnPage1.Controls.Add(Me.lbCa_opnomeinc)
        Me.pnPage1.Controls.Add(Me.edCa_opnomeinc)
        Me.pnPage1.Controls.Add(Me.lbCa_modoppo)
        Me.pnPage1.Controls.Add(Me.cbCa_modoppo)
        Me.pnPage1.Controls.Add(Me.lbCa_status)
        Me.pnPage1.Controls.Add(Me.cbCa_status)
        Me.pnPage1.Controls.Add(Me.edCa_codtaco)
        Me.pnPage1.Controls.Add(Me.lbCa_codtaco)
        Me.pnPage1.Controls.Add(Me.lbXx_codtaco)
        Me.pnPage1.Controls.Add(Me.edCa_codlead)
        Me.pnPage1.Controls.Add(Me.lbCa_codlead)
        Me.pnPage1.Controls.Add(Me.edCa_oggetto)
        Me.pnPage1.Controls.Add(Me.lbXx_codlead)
        Me.pnPage1.Controls.Add(Me.edCa_codcrac)
        Me.pnPage1.Controls.Add(Me.lbCa_oggetto)
        Me.pnPage1.Controls.Add(Me.lbCa_codcrac)
        Me.pnPage1.Controls.Add(Me.fmCollBusiness)
        Me.pnPage1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPage1.Location = New System.Drawing.Point(0, 30)
        Me.pnPage1.Name = "pnPage1"
        Me.pnPage1.NTSActiveTrasparency = True
        Me.pnPage1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnPage1.Size = New System.Drawing.Size(683, 441)
        Me.pnPage1.TabIndex = 0
        '
        'ceColl
        '
        Me.ceColl.Location = New System.Drawing.Point(581, 3)
        Me.ceColl.Name = "ceColl"
        Me.ceColl.Size = New System.Drawing.Size(97, 22)
        Me.ceColl.strNomeCampo = ""
        Me.ceColl.TabIndex = 135
        Me.ceColl.Visible = False
        '
        'ckCreaNota
        '
        Me.ckCreaNota.Location = New System.Drawing.Point(187, 5)
        Me.ckCreaNota.Name = "ckCreaNota"
        Me.ckCreaNota.NTSCheckValue = "S"
        Me.ckCreaNota.NTSUnCheckValue = "N"
        Me.ckCreaNota.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckCreaNota.Properties.Appearance.Options.UseBackColor = True
        Me.ckCreaNota.Properties.AutoHeight = False
        Me.ckCreaNota.Properties.Caption = "Modalità creazione note"
        Me.ckCreaNota.Size = New System.Drawing.Size(152, 20)
        Me.ckCreaNota.TabIndex = 134
        '
        'lbCa_luogo
        '
        Me.lbCa_luogo.AutoSize = True
        Me.lbCa_luogo.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_luogo.Location = New System.Drawing.Point(13, 146)
        Me.lbCa_luogo.Name = "lbCa_luogo"
        Me.lbCa_luogo.NTSDbField = ""
        Me.lbCa_luogo.Size = New System.Drawing.Size(73, 13)
        Me.lbCa_luogo.TabIndex = 107
        Me.lbCa_luogo.Text = "Luogo attività"
        Me.lbCa_luogo.Tooltip = ""
        Me.lbCa_luogo.UseMnemonic = False
        '
        'lbOraEsec
        '
        Me.lbOraEsec.AutoSize = True
        Me.lbOraEsec.BackColor = System.Drawing.Color.Transparent
        Me.lbOraEsec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOraEsec.Location = New System.Drawing.Point(451, 123)
        Me.lbOraEsec.Name = "lbOraEsec"
        Me.lbOraEsec.NTSDbField = ""
        Me.lbOraEsec.Size = New System.Drawing.Size(25, 13)
        Me.lbOraEsec.TabIndex = 133
        Me.lbOraEsec.Text = "Ora"
        Me.lbOraEsec.Tooltip = ""
        Me.lbOraEsec.UseMnemonic = False
        '
        'edCa_luogo
        '
        Me.edCa_luogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_luogo.EditValue = ""
        Me.edCa_luogo.Location = New System.Drawing.Point(95, 143)
        Me.edCa_luogo.Name = "edCa_luogo"
        Me.edCa_luogo.NTSDbField = ""
        Me.edCa_luogo.NTSForzaVisZoom = False
        Me.edCa_luogo.NTSOldValue = ""
        Me.edCa_luogo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_luogo.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_luogo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_luogo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_luogo.Properties.AutoHeight = False
        Me.edCa_luogo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_luogo.Properties.MaxLength = 65536
        Me.edCa_luogo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_luogo.Size = New System.Drawing.Size(583, 20)
        Me.edCa_luogo.TabIndex = 108
        '
        'fmCractopp
        '
        Me.fmCractopp.AllowDrop = True
        Me.fmCractopp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fmCractopp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmCractopp.Appearance.Options.UseBackColor = True
        Me.fmCractopp.Controls.Add(Me.pnCractopp)
        Me.fmCractopp.Controls.Add(Me.pnPersone)
        Me.fmCractopp.Location = New System.Drawing.Point(0, 166)
        Me.fmCractopp.Name = "fmCractopp"
        Me.fmCractopp.Size = New System.Drawing.Size(683, 127)
        Me.fmCractopp.TabIndex = 131
        Me.fmCractopp.Text = "Operatori coinvolti"
        '
        'pnCractopp
        '
        Me.pnCractopp.AllowDrop = True
        Me.pnCractopp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCractopp.Appearance.Options.UseBackColor = True
        Me.pnCractopp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCractopp.Controls.Add(Me.grCractop)
        Me.pnCractopp.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCractopp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCractopp.Location = New System.Drawing.Point(2, 20)
        Me.pnCractopp.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnCractopp.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnCractopp.Name = "pnCractopp"
        Me.pnCractopp.NTSActiveTrasparency = True
        Me.pnCractopp.Size = New System.Drawing.Size(679, 77)
        Me.pnCractopp.TabIndex = 122
        Me.pnCractopp.Text = "NtsPanel1"
        '
        'grCractop
        '
        Me.grCractop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grCractop.EmbeddedNavigator.Name = ""
        Me.grCractop.Location = New System.Drawing.Point(0, 0)
        Me.grCractop.MainView = Me.grvCractop
        Me.grCractop.Name = "grCractop"
        Me.grCractop.Size = New System.Drawing.Size(679, 77)
        Me.grCractop.TabIndex = 0
        Me.grCractop.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCractop})
        '
        'grvCractop
        '
        Me.grvCractop.ActiveFilterEnabled = False
        Me.grvCractop.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.cap_opcrmincpr, Me.cap_status, Me.cap_dataes, Me.xxo_oraes, Me.xxo_tempes, Me.cap_note})
        Me.grvCractop.Enabled = True
        Me.grvCractop.GridControl = Me.grCractop
        Me.grvCractop.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvCractop.MinRowHeight = 14
        Me.grvCractop.Name = "grvCractop"
        Me.grvCractop.NTSAllowDelete = True
        Me.grvCractop.NTSAllowInsert = True
        Me.grvCractop.NTSAllowUpdate = True
        Me.grvCractop.NTSMenuContext = Nothing
        Me.grvCractop.OptionsCustomization.AllowRowSizing = True
        Me.grvCractop.OptionsFilter.AllowFilterEditor = False
        Me.grvCractop.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCractop.OptionsNavigation.UseTabKey = False
        Me.grvCractop.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCractop.OptionsView.ColumnAutoWidth = False
        Me.grvCractop.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCractop.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvCractop.OptionsView.ShowGroupPanel = False
        Me.grvCractop.RowHeight = 14
        '
        'cap_opcrmincpr
        '
        Me.cap_opcrmincpr.AppearanceCell.Options.UseBackColor = True
        Me.cap_opcrmincpr.AppearanceCell.Options.UseTextOptions = True
        Me.cap_opcrmincpr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cap_opcrmincpr.Caption = "Operatore"
        Me.cap_opcrmincpr.Enabled = True
        Me.cap_opcrmincpr.FieldName = "cap_opcrmincpr"
        Me.cap_opcrmincpr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cap_opcrmincpr.Name = "cap_opcrmincpr"
        Me.cap_opcrmincpr.NTSRepositoryComboBox = Nothing
        Me.cap_opcrmincpr.NTSRepositoryItemCheck = Nothing
        Me.cap_opcrmincpr.NTSRepositoryItemMemo = Nothing
        Me.cap_opcrmincpr.NTSRepositoryItemText = Nothing
        Me.cap_opcrmincpr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cap_opcrmincpr.OptionsFilter.AllowFilter = False
        Me.cap_opcrmincpr.Visible = True
        Me.cap_opcrmincpr.VisibleIndex = 0
        '
        'cap_status
        '
        Me.cap_status.AppearanceCell.Options.UseBackColor = True
        Me.cap_status.AppearanceCell.Options.UseTextOptions = True
        Me.cap_status.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cap_status.Caption = "Status"
        Me.cap_status.Enabled = True
        Me.cap_status.FieldName = "cap_status"
        Me.cap_status.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cap_status.Name = "cap_status"
        Me.cap_status.NTSRepositoryComboBox = Nothing
        Me.cap_status.NTSRepositoryItemCheck = Nothing
        Me.cap_status.NTSRepositoryItemMemo = Nothing
        Me.cap_status.NTSRepositoryItemText = Nothing
        Me.cap_status.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cap_status.OptionsFilter.AllowFilter = False
        Me.cap_status.Visible = True
        Me.cap_status.VisibleIndex = 1
        '
        'cap_dataes
        '
        Me.cap_dataes.AppearanceCell.Options.UseBackColor = True
        Me.cap_dataes.AppearanceCell.Options.UseTextOptions = True
        Me.cap_dataes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cap_dataes.Caption = "Data eseguito"
        Me.cap_dataes.Enabled = True
        Me.cap_dataes.FieldName = "cap_dataes"
        Me.cap_dataes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cap_dataes.Name = "cap_dataes"
        Me.cap_dataes.NTSRepositoryComboBox = Nothing
        Me.cap_dataes.NTSRepositoryItemCheck = Nothing
        Me.cap_dataes.NTSRepositoryItemMemo = Nothing
        Me.cap_dataes.NTSRepositoryItemText = Nothing
        Me.cap_dataes.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cap_dataes.OptionsFilter.AllowFilter = False
        Me.cap_dataes.Visible = True
        Me.cap_dataes.VisibleIndex = 2
        '
        'xxo_oraes
        '
        Me.xxo_oraes.AppearanceCell.Options.UseBackColor = True
        Me.xxo_oraes.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_oraes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_oraes.Caption = "Ora eseguito"
        Me.xxo_oraes.Enabled = True
        Me.xxo_oraes.FieldName = "xxo_oraes"
        Me.xxo_oraes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_oraes.Name = "xxo_oraes"
        Me.xxo_oraes.NTSRepositoryComboBox = Nothing
        Me.xxo_oraes.NTSRepositoryItemCheck = Nothing
        Me.xxo_oraes.NTSRepositoryItemMemo = Nothing
        Me.xxo_oraes.NTSRepositoryItemText = Nothing
        Me.xxo_oraes.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_oraes.OptionsFilter.AllowFilter = False
        Me.xxo_oraes.Visible = True
        Me.xxo_oraes.VisibleIndex = 3
        '
        'xxo_tempes
        '
        Me.xxo_tempes.AppearanceCell.Options.UseBackColor = True
        Me.xxo_tempes.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_tempes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_tempes.Caption = "Tempo impiegato"
        Me.xxo_tempes.Enabled = True
        Me.xxo_tempes.FieldName = "xxo_tempes"
        Me.xxo_tempes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_tempes.Name = "xxo_tempes"
        Me.xxo_tempes.NTSRepositoryComboBox = Nothing
        Me.xxo_tempes.NTSRepositoryItemCheck = Nothing
        Me.xxo_tempes.NTSRepositoryItemMemo = Nothing
        Me.xxo_tempes.NTSRepositoryItemText = Nothing
        Me.xxo_tempes.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_tempes.OptionsFilter.AllowFilter = False
        Me.xxo_tempes.Visible = True
        Me.xxo_tempes.VisibleIndex = 4
        '
        'cap_note
        '
        Me.cap_note.AppearanceCell.Options.UseBackColor = True
        Me.cap_note.AppearanceCell.Options.UseTextOptions = True
        Me.cap_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cap_note.Caption = "Note"
        Me.cap_note.Enabled = True
        Me.cap_note.FieldName = "cap_note"
        Me.cap_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cap_note.Name = "cap_note"
        Me.cap_note.NTSRepositoryComboBox = Nothing
        Me.cap_note.NTSRepositoryItemCheck = Nothing
        Me.cap_note.NTSRepositoryItemMemo = Nothing
        Me.cap_note.NTSRepositoryItemText = Nothing
        Me.cap_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cap_note.OptionsFilter.AllowFilter = False
        Me.cap_note.Visible = True
        Me.cap_note.VisibleIndex = 5
        '
        'pnPersone
        '
        Me.pnPersone.AllowDrop = True
        Me.pnPersone.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPersone.Appearance.Options.UseBackColor = True
        Me.pnPersone.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPersone.Controls.Add(Me.lbCa_persona)
        Me.pnPersone.Controls.Add(Me.edCa_persona)
        Me.pnPersone.Controls.Add(Me.lbCa_altrep)
        Me.pnPersone.Controls.Add(Me.edCa_altrep)
        Me.pnPersone.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnPersone.Location = New System.Drawing.Point(2, 97)
        Me.pnPersone.Name = "pnPersone"
        Me.pnPersone.NTSActiveTrasparency = True
        Me.pnPersone.Size = New System.Drawing.Size(679, 28)
        Me.pnPersone.TabIndex = 123
        Me.pnPersone.Text = "NtsPanel1"
        '
        'lbCa_persona
        '
        Me.lbCa_persona.AutoSize = True
        Me.lbCa_persona.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_persona.Location = New System.Drawing.Point(6, 7)
        Me.lbCa_persona.Name = "lbCa_persona"
        Me.lbCa_persona.NTSDbField = ""
        Me.lbCa_persona.Size = New System.Drawing.Size(89, 13)
        Me.lbCa_persona.TabIndex = 109
        Me.lbCa_persona.Text = "Persona del Lead"
        Me.lbCa_persona.Tooltip = ""
        Me.lbCa_persona.UseMnemonic = False
        '
        'edCa_persona
        '
        Me.edCa_persona.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_persona.EditValue = ""
        Me.edCa_persona.Location = New System.Drawing.Point(98, 4)
        Me.edCa_persona.Name = "edCa_persona"
        Me.edCa_persona.NTSDbField = ""
        Me.edCa_persona.NTSForzaVisZoom = False
        Me.edCa_persona.NTSOldValue = ""
        Me.edCa_persona.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_persona.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_persona.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_persona.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_persona.Properties.AutoHeight = False
        Me.edCa_persona.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_persona.Properties.MaxLength = 65536
        Me.edCa_persona.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_persona.Size = New System.Drawing.Size(257, 20)
        Me.edCa_persona.TabIndex = 110
        '
        'lbCa_altrep
        '
        Me.lbCa_altrep.AutoSize = True
        Me.lbCa_altrep.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_altrep.Location = New System.Drawing.Point(361, 7)
        Me.lbCa_altrep.Name = "lbCa_altrep"
        Me.lbCa_altrep.NTSDbField = ""
        Me.lbCa_altrep.Size = New System.Drawing.Size(118, 13)
        Me.lbCa_altrep.TabIndex = 111
        Me.lbCa_altrep.Text = "Altre persone coinvolte"
        Me.lbCa_altrep.Tooltip = ""
        Me.lbCa_altrep.UseMnemonic = False
        '
        'edCa_altrep
        '
        Me.edCa_altrep.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_altrep.EditValue = ""
        Me.edCa_altrep.Location = New System.Drawing.Point(485, 4)
        Me.edCa_altrep.Name = "edCa_altrep"
        Me.edCa_altrep.NTSDbField = ""
        Me.edCa_altrep.NTSForzaVisZoom = False
        Me.edCa_altrep.NTSOldValue = ""
        Me.edCa_altrep.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_altrep.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_altrep.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_altrep.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_altrep.Properties.AutoHeight = False
        Me.edCa_altrep.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_altrep.Properties.MaxLength = 65536
        Me.edCa_altrep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_altrep.Size = New System.Drawing.Size(191, 20)
        Me.edCa_altrep.TabIndex = 112
        '
        'lbTempoPrev
        '
        Me.lbTempoPrev.AutoSize = True
        Me.lbTempoPrev.BackColor = System.Drawing.Color.Transparent
        Me.lbTempoPrev.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTempoPrev.Location = New System.Drawing.Point(537, 101)
        Me.lbTempoPrev.Name = "lbTempoPrev"
        Me.lbTempoPrev.NTSDbField = ""
        Me.lbTempoPrev.Size = New System.Drawing.Size(82, 13)
        Me.lbTempoPrev.TabIndex = 130
        Me.lbTempoPrev.Text = "Tempo richiesto"
        Me.lbTempoPrev.Tooltip = ""
        Me.lbTempoPrev.UseMnemonic = False
        '
        'pnPage2
        '
        Me.pnPage2.AllowDrop = True
        Me.pnPage2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPage2.Appearance.Options.UseBackColor = True
        Me.pnPage2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPage2.Controls.Add(Me.pnPage2Fill)
        Me.pnPage2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPage2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnPage2.Location = New System.Drawing.Point(0, 293)
        Me.pnPage2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPage2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPage2.Name = "pnPage2"
        Me.pnPage2.NTSActiveTrasparency = True
        Me.pnPage2.Size = New System.Drawing.Size(683, 76)
        Me.pnPage2.TabIndex = 0
        '
        'pnPage2Fill
        '
        Me.pnPage2Fill.AllowDrop = True
        Me.pnPage2Fill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPage2Fill.Appearance.Options.UseBackColor = True
        Me.pnPage2Fill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPage2Fill.Controls.Add(Me.fmNote)
        Me.pnPage2Fill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPage2Fill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPage2Fill.Location = New System.Drawing.Point(0, 0)
        Me.pnPage2Fill.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPage2Fill.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPage2Fill.Name = "pnPage2Fill"
        Me.pnPage2Fill.NTSActiveTrasparency = True
        Me.pnPage2Fill.Size = New System.Drawing.Size(683, 76)
        Me.pnPage2Fill.TabIndex = 3
        Me.pnPage2Fill.Text = "NtsPanel2"
        '
        'fmNote
        '
        Me.fmNote.AllowDrop = True
        Me.fmNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmNote.Appearance.Options.UseBackColor = True
        Me.fmNote.Controls.Add(Me.edCa_note)
        Me.fmNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmNote.Location = New System.Drawing.Point(0, 0)
        Me.fmNote.Name = "fmNote"
        Me.fmNote.Size = New System.Drawing.Size(683, 76)
        Me.fmNote.TabIndex = 132
        Me.fmNote.Text = "Note"
        '
        'edCa_note
        '
        Me.edCa_note.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edCa_note.Location = New System.Drawing.Point(2, 20)
        Me.edCa_note.Name = "edCa_note"
        Me.edCa_note.NTSDbField = ""
        Me.edCa_note.Properties.Appearance.BackColor = System.Drawing.Color.LightYellow
        Me.edCa_note.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_note.Size = New System.Drawing.Size(679, 54)
        Me.edCa_note.TabIndex = 1
        '
        'lbOra
        '
        Me.lbOra.AutoSize = True
        Me.lbOra.BackColor = System.Drawing.Color.Transparent
        Me.lbOra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOra.Location = New System.Drawing.Point(451, 100)
        Me.lbOra.Name = "lbOra"
        Me.lbOra.NTSDbField = ""
        Me.lbOra.Size = New System.Drawing.Size(25, 13)
        Me.lbOra.TabIndex = 129
        Me.lbOra.Text = "Ora"
        Me.lbOra.Tooltip = ""
        Me.lbOra.UseMnemonic = False
        '
        'edCa_organig
        '
        Me.edCa_organig.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_organig.EditValue = "0"
        Me.edCa_organig.Location = New System.Drawing.Point(434, 28)
        Me.edCa_organig.Name = "edCa_organig"
        Me.edCa_organig.NTSDbField = ""
        Me.edCa_organig.NTSFormat = "0"
        Me.edCa_organig.NTSForzaVisZoom = False
        Me.edCa_organig.NTSOldValue = ""
        Me.edCa_organig.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_organig.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_organig.Properties.Appearance.Options.UseTextOptions = True
        Me.edCa_organig.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCa_organig.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_organig.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_organig.Properties.AutoHeight = False
        Me.edCa_organig.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_organig.Properties.MaxLength = 65536
        Me.edCa_organig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_organig.Size = New System.Drawing.Size(44, 20)
        Me.edCa_organig.TabIndex = 128
        '
        'lbOrganig
        '
        Me.lbOrganig.AutoSize = True
        Me.lbOrganig.BackColor = System.Drawing.Color.Transparent
        Me.lbOrganig.Location = New System.Drawing.Point(365, 31)
        Me.lbOrganig.Name = "lbOrganig"
        Me.lbOrganig.NTSDbField = ""
        Me.lbOrganig.Size = New System.Drawing.Size(56, 13)
        Me.lbOrganig.TabIndex = 127
        Me.lbOrganig.Text = "Referente"
        Me.lbOrganig.Tooltip = ""
        Me.lbOrganig.UseMnemonic = False
        '
        'lbXx_organig
        '
        Me.lbXx_organig.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_organig.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_organig.Location = New System.Drawing.Point(481, 28)
        Me.lbXx_organig.Name = "lbXx_organig"
        Me.lbXx_organig.NTSDbField = ""
        Me.lbXx_organig.Size = New System.Drawing.Size(197, 20)
        Me.lbXx_organig.TabIndex = 126
        Me.lbXx_organig.Tooltip = ""
        Me.lbXx_organig.UseMnemonic = False
        '
        'edXx_oraprev
        '
        Me.edXx_oraprev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edXx_oraprev.EditValue = "0"
        Me.edXx_oraprev.Location = New System.Drawing.Point(479, 97)
        Me.edXx_oraprev.Name = "edXx_oraprev"
        Me.edXx_oraprev.NTSDbField = ""
        Me.edXx_oraprev.NTSFormat = "0"
        Me.edXx_oraprev.NTSForzaVisZoom = False
        Me.edXx_oraprev.NTSOldValue = ""
        Me.edXx_oraprev.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edXx_oraprev.Properties.Appearance.Options.UseBackColor = True
        Me.edXx_oraprev.Properties.Appearance.Options.UseTextOptions = True
        Me.edXx_oraprev.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edXx_oraprev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edXx_oraprev.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edXx_oraprev.Properties.AutoHeight = False
        Me.edXx_oraprev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edXx_oraprev.Properties.MaxLength = 65536
        Me.edXx_oraprev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXx_oraprev.Size = New System.Drawing.Size(52, 20)
        Me.edXx_oraprev.TabIndex = 125
        '
        'edXx_temppr
        '
        Me.edXx_temppr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edXx_temppr.EditValue = "0"
        Me.edXx_temppr.Location = New System.Drawing.Point(626, 98)
        Me.edXx_temppr.Name = "edXx_temppr"
        Me.edXx_temppr.NTSDbField = ""
        Me.edXx_temppr.NTSFormat = "0"
        Me.edXx_temppr.NTSForzaVisZoom = False
        Me.edXx_temppr.NTSOldValue = ""
        Me.edXx_temppr.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edXx_temppr.Properties.Appearance.Options.UseBackColor = True
        Me.edXx_temppr.Properties.Appearance.Options.UseTextOptions = True
        Me.edXx_temppr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edXx_temppr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edXx_temppr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edXx_temppr.Properties.AutoHeight = False
        Me.edXx_temppr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edXx_temppr.Properties.MaxLength = 65536
        Me.edXx_temppr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXx_temppr.Size = New System.Drawing.Size(52, 20)
        Me.edXx_temppr.TabIndex = 124
        '
        'edCa_dataes
        '
        Me.edCa_dataes.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_dataes.EditValue = "01/01/2008"
        Me.edCa_dataes.Location = New System.Drawing.Point(366, 120)
        Me.edCa_dataes.Name = "edCa_dataes"
        Me.edCa_dataes.NTSDbField = ""
        Me.edCa_dataes.NTSForzaVisZoom = False
        Me.edCa_dataes.NTSOldValue = ""
        Me.edCa_dataes.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_dataes.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_dataes.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_dataes.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_dataes.Properties.AutoHeight = False
        Me.edCa_dataes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_dataes.Properties.MaxLength = 65536
        Me.edCa_dataes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_dataes.Size = New System.Drawing.Size(80, 20)
        Me.edCa_dataes.TabIndex = 121
        '
        'lbCa_dataes
        '
        Me.lbCa_dataes.AutoSize = True
        Me.lbCa_dataes.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_dataes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCa_dataes.Location = New System.Drawing.Point(277, 123)
        Me.lbCa_dataes.Name = "lbCa_dataes"
        Me.lbCa_dataes.NTSDbField = ""
        Me.lbCa_dataes.Size = New System.Drawing.Size(86, 13)
        Me.lbCa_dataes.TabIndex = 120
        Me.lbCa_dataes.Text = "Data esecuzione"
        Me.lbCa_dataes.Tooltip = ""
        Me.lbCa_dataes.UseMnemonic = False
        '
        'edXx_oraes
        '
        Me.edXx_oraes.Cursor = System.Windows.Forms.Cursors.Default
        Me.edXx_oraes.EditValue = "0"
        Me.edXx_oraes.Location = New System.Drawing.Point(479, 120)
        Me.edXx_oraes.Name = "edXx_oraes"
        Me.edXx_oraes.NTSDbField = ""
        Me.edXx_oraes.NTSFormat = "0"
        Me.edXx_oraes.NTSForzaVisZoom = False
        Me.edXx_oraes.NTSOldValue = ""
        Me.edXx_oraes.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edXx_oraes.Properties.Appearance.Options.UseBackColor = True
        Me.edXx_oraes.Properties.Appearance.Options.UseTextOptions = True
        Me.edXx_oraes.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edXx_oraes.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edXx_oraes.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edXx_oraes.Properties.AutoHeight = False
        Me.edXx_oraes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edXx_oraes.Properties.MaxLength = 65536
        Me.edXx_oraes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXx_oraes.Size = New System.Drawing.Size(52, 20)
        Me.edXx_oraes.TabIndex = 119
        '
        'edCa_dataprev
        '
        Me.edCa_dataprev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_dataprev.EditValue = "01/01/2008"
        Me.edCa_dataprev.Location = New System.Drawing.Point(366, 97)
        Me.edCa_dataprev.Name = "edCa_dataprev"
        Me.edCa_dataprev.NTSDbField = ""
        Me.edCa_dataprev.NTSForzaVisZoom = False
        Me.edCa_dataprev.NTSOldValue = ""
        Me.edCa_dataprev.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_dataprev.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_dataprev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_dataprev.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_dataprev.Properties.AutoHeight = False
        Me.edCa_dataprev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_dataprev.Properties.MaxLength = 65536
        Me.edCa_dataprev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_dataprev.Size = New System.Drawing.Size(80, 20)
        Me.edCa_dataprev.TabIndex = 118
        '
        'lbCa_dataprev
        '
        Me.lbCa_dataprev.AutoSize = True
        Me.lbCa_dataprev.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_dataprev.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCa_dataprev.Location = New System.Drawing.Point(277, 101)
        Me.lbCa_dataprev.Name = "lbCa_dataprev"
        Me.lbCa_dataprev.NTSDbField = ""
        Me.lbCa_dataprev.Size = New System.Drawing.Size(72, 13)
        Me.lbCa_dataprev.TabIndex = 117
        Me.lbCa_dataprev.Text = "Data prevista"
        Me.lbCa_dataprev.Tooltip = ""
        Me.lbCa_dataprev.UseMnemonic = False
        '
        'lbCa_opnomeinc
        '
        Me.lbCa_opnomeinc.AutoSize = True
        Me.lbCa_opnomeinc.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_opnomeinc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCa_opnomeinc.Location = New System.Drawing.Point(365, 9)
        Me.lbCa_opnomeinc.Name = "lbCa_opnomeinc"
        Me.lbCa_opnomeinc.NTSDbField = ""
        Me.lbCa_opnomeinc.Size = New System.Drawing.Size(63, 13)
        Me.lbCa_opnomeinc.TabIndex = 114
        Me.lbCa_opnomeinc.Text = "Proprietario"
        Me.lbCa_opnomeinc.Tooltip = ""
        Me.lbCa_opnomeinc.UseMnemonic = False
        '
        'edCa_opnomeinc
        '
        Me.edCa_opnomeinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_opnomeinc.EditValue = ""
        Me.edCa_opnomeinc.Location = New System.Drawing.Point(434, 5)
        Me.edCa_opnomeinc.Name = "edCa_opnomeinc"
        Me.edCa_opnomeinc.NTSDbField = ""
        Me.edCa_opnomeinc.NTSForzaVisZoom = False
        Me.edCa_opnomeinc.NTSOldValue = ""
        Me.edCa_opnomeinc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_opnomeinc.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_opnomeinc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_opnomeinc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_opnomeinc.Properties.AutoHeight = False
        Me.edCa_opnomeinc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_opnomeinc.Properties.MaxLength = 65536
        Me.edCa_opnomeinc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_opnomeinc.Size = New System.Drawing.Size(244, 20)
        Me.edCa_opnomeinc.TabIndex = 113
        '
        'lbCa_modoppo
        '
        Me.lbCa_modoppo.AutoSize = True
        Me.lbCa_modoppo.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_modoppo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbCa_modoppo.Location = New System.Drawing.Point(531, 7)
        Me.lbCa_modoppo.Name = "lbCa_modoppo"
        Me.lbCa_modoppo.NTSDbField = ""
        Me.lbCa_modoppo.Size = New System.Drawing.Size(138, 13)
        Me.lbCa_modoppo.TabIndex = 106
        Me.lbCa_modoppo.Text = "Modifica status opportunità"
        Me.lbCa_modoppo.Tooltip = ""
        Me.lbCa_modoppo.UseMnemonic = False
        Me.lbCa_modoppo.Visible = False
        '
        'cbCa_modoppo
        '
        Me.cbCa_modoppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbCa_modoppo.DataSource = Nothing
        Me.cbCa_modoppo.DisplayMember = ""
        Me.cbCa_modoppo.Location = New System.Drawing.Point(615, 1)
        Me.cbCa_modoppo.Name = "cbCa_modoppo"
        Me.cbCa_modoppo.NTSDbField = ""
        Me.cbCa_modoppo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbCa_modoppo.Properties.Appearance.Options.UseBackColor = True
        Me.cbCa_modoppo.Properties.AutoHeight = False
        Me.cbCa_modoppo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbCa_modoppo.Properties.DropDownRows = 30
        Me.cbCa_modoppo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbCa_modoppo.SelectedValue = ""
        Me.cbCa_modoppo.Size = New System.Drawing.Size(29, 20)
        Me.cbCa_modoppo.TabIndex = 105
        Me.cbCa_modoppo.ValueMember = ""
        Me.cbCa_modoppo.Visible = False
        '
        'lbCa_status
        '
        Me.lbCa_status.AutoSize = True
        Me.lbCa_status.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCa_status.Location = New System.Drawing.Point(13, 101)
        Me.lbCa_status.Name = "lbCa_status"
        Me.lbCa_status.NTSDbField = ""
        Me.lbCa_status.Size = New System.Drawing.Size(44, 13)
        Me.lbCa_status.TabIndex = 78
        Me.lbCa_status.Text = "Status"
        Me.lbCa_status.Tooltip = ""
        Me.lbCa_status.UseMnemonic = False
        '
        'cbCa_status
        '
        Me.cbCa_status.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbCa_status.DataSource = Nothing
        Me.cbCa_status.DisplayMember = ""
        Me.cbCa_status.Location = New System.Drawing.Point(95, 97)
        Me.cbCa_status.Name = "cbCa_status"
        Me.cbCa_status.NTSDbField = ""
        Me.cbCa_status.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbCa_status.Properties.Appearance.Options.UseBackColor = True
        Me.cbCa_status.Properties.AutoHeight = False
        Me.cbCa_status.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbCa_status.Properties.DropDownRows = 30
        Me.cbCa_status.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbCa_status.SelectedValue = ""
        Me.cbCa_status.Size = New System.Drawing.Size(174, 20)
        Me.cbCa_status.TabIndex = 77
        Me.cbCa_status.ValueMember = ""
        '
        'edCa_codtaco
        '
        Me.edCa_codtaco.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_codtaco.EditValue = "0"
        Me.edCa_codtaco.Location = New System.Drawing.Point(95, 74)
        Me.edCa_codtaco.Name = "edCa_codtaco"
        Me.edCa_codtaco.NTSDbField = ""
        Me.edCa_codtaco.NTSFormat = "0"
        Me.edCa_codtaco.NTSForzaVisZoom = False
        Me.edCa_codtaco.NTSOldValue = ""
        Me.edCa_codtaco.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_codtaco.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_codtaco.Properties.Appearance.Options.UseTextOptions = True
        Me.edCa_codtaco.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCa_codtaco.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_codtaco.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_codtaco.Properties.AutoHeight = False
        Me.edCa_codtaco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_codtaco.Properties.MaxLength = 65536
        Me.edCa_codtaco.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_codtaco.Size = New System.Drawing.Size(89, 20)
        Me.edCa_codtaco.TabIndex = 70
        '
        'lbCa_codtaco
        '
        Me.lbCa_codtaco.AutoSize = True
        Me.lbCa_codtaco.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_codtaco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbCa_codtaco.Location = New System.Drawing.Point(13, 77)
        Me.lbCa_codtaco.Name = "lbCa_codtaco"
        Me.lbCa_codtaco.NTSDbField = ""
        Me.lbCa_codtaco.Size = New System.Drawing.Size(76, 13)
        Me.lbCa_codtaco.TabIndex = 69
        Me.lbCa_codtaco.Text = "Tipo attività"
        Me.lbCa_codtaco.Tooltip = ""
        Me.lbCa_codtaco.UseMnemonic = False
        '
        'lbXx_codtaco
        '
        Me.lbXx_codtaco.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codtaco.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codtaco.Location = New System.Drawing.Point(187, 74)
        Me.lbXx_codtaco.Name = "lbXx_codtaco"
        Me.lbXx_codtaco.NTSDbField = ""
        Me.lbXx_codtaco.Size = New System.Drawing.Size(491, 20)
        Me.lbXx_codtaco.TabIndex = 68
        Me.lbXx_codtaco.Tooltip = ""
        Me.lbXx_codtaco.UseMnemonic = False
        '
        'edCa_codlead
        '
        Me.edCa_codlead.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_codlead.EditValue = "0"
        Me.edCa_codlead.Enabled = False
        Me.edCa_codlead.Location = New System.Drawing.Point(95, 28)
        Me.edCa_codlead.Name = "edCa_codlead"
        Me.edCa_codlead.NTSDbField = ""
        Me.edCa_codlead.NTSFormat = "0"
        Me.edCa_codlead.NTSForzaVisZoom = False
        Me.edCa_codlead.NTSOldValue = ""
        Me.edCa_codlead.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_codlead.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_codlead.Properties.Appearance.Options.UseTextOptions = True
        Me.edCa_codlead.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCa_codlead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_codlead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_codlead.Properties.AutoHeight = False
        Me.edCa_codlead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_codlead.Properties.MaxLength = 65536
        Me.edCa_codlead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_codlead.Size = New System.Drawing.Size(89, 20)
        Me.edCa_codlead.TabIndex = 63
        '
        'lbCa_codlead
        '
        Me.lbCa_codlead.AutoSize = True
        Me.lbCa_codlead.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_codlead.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCa_codlead.Location = New System.Drawing.Point(13, 31)
        Me.lbCa_codlead.Name = "lbCa_codlead"
        Me.lbCa_codlead.NTSDbField = ""
        Me.lbCa_codlead.Size = New System.Drawing.Size(34, 13)
        Me.lbCa_codlead.TabIndex = 62
        Me.lbCa_codlead.Text = "Lead"
        Me.lbCa_codlead.Tooltip = ""
        Me.lbCa_codlead.UseMnemonic = False
        '
        'edCa_oggetto
        '
        Me.edCa_oggetto.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edCa_oggetto.EditValue = ""
        Me.edCa_oggetto.Location = New System.Drawing.Point(95, 51)
        Me.edCa_oggetto.Name = "edCa_oggetto"
        Me.edCa_oggetto.NTSDbField = ""
        Me.edCa_oggetto.NTSForzaVisZoom = False
        Me.edCa_oggetto.NTSOldValue = ""
        Me.edCa_oggetto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_oggetto.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_oggetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_oggetto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_oggetto.Properties.AutoHeight = False
        Me.edCa_oggetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_oggetto.Properties.MaxLength = 65536
        Me.edCa_oggetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_oggetto.Size = New System.Drawing.Size(583, 20)
        Me.edCa_oggetto.TabIndex = 57
        '
        'lbXx_codlead
        '
        Me.lbXx_codlead.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codlead.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codlead.Location = New System.Drawing.Point(187, 28)
        Me.lbXx_codlead.Name = "lbXx_codlead"
        Me.lbXx_codlead.NTSDbField = ""
        Me.lbXx_codlead.Size = New System.Drawing.Size(176, 20)
        Me.lbXx_codlead.TabIndex = 50
        Me.lbXx_codlead.Tooltip = ""
        Me.lbXx_codlead.UseMnemonic = False
        '
        'edCa_codcrac
        '
        Me.edCa_codcrac.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_codcrac.EditValue = "0"
        Me.edCa_codcrac.Enabled = False
        Me.edCa_codcrac.Location = New System.Drawing.Point(95, 5)
        Me.edCa_codcrac.Name = "edCa_codcrac"
        Me.edCa_codcrac.NTSDbField = ""
        Me.edCa_codcrac.NTSFormat = "0"
        Me.edCa_codcrac.NTSForzaVisZoom = False
        Me.edCa_codcrac.NTSOldValue = ""
        Me.edCa_codcrac.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_codcrac.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_codcrac.Properties.Appearance.Options.UseTextOptions = True
        Me.edCa_codcrac.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCa_codcrac.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_codcrac.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_codcrac.Properties.AutoHeight = False
        Me.edCa_codcrac.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_codcrac.Properties.MaxLength = 65536
        Me.edCa_codcrac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_codcrac.Size = New System.Drawing.Size(89, 20)
        Me.edCa_codcrac.TabIndex = 48
        '
        'lbCa_oggetto
        '
        Me.lbCa_oggetto.AutoSize = True
        Me.lbCa_oggetto.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_oggetto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbCa_oggetto.Location = New System.Drawing.Point(13, 54)
        Me.lbCa_oggetto.Name = "lbCa_oggetto"
        Me.lbCa_oggetto.NTSDbField = ""
        Me.lbCa_oggetto.Size = New System.Drawing.Size(53, 13)
        Me.lbCa_oggetto.TabIndex = 4
        Me.lbCa_oggetto.Text = "Oggetto"
        Me.lbCa_oggetto.Tooltip = ""
        Me.lbCa_oggetto.UseMnemonic = False
        '
        'lbCa_codcrac
        '
        Me.lbCa_codcrac.AutoSize = True
        Me.lbCa_codcrac.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_codcrac.Location = New System.Drawing.Point(13, 8)
        Me.lbCa_codcrac.Name = "lbCa_codcrac"
        Me.lbCa_codcrac.NTSDbField = ""
        Me.lbCa_codcrac.Size = New System.Drawing.Size(42, 13)
        Me.lbCa_codcrac.TabIndex = 1
        Me.lbCa_codcrac.Text = "Attività"
        Me.lbCa_codcrac.Tooltip = ""
        Me.lbCa_codcrac.UseMnemonic = False
        '
        'fmCollBusiness
        '
        Me.fmCollBusiness.AllowDrop = True
        Me.fmCollBusiness.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmCollBusiness.Appearance.Options.UseBackColor = True
        Me.fmCollBusiness.Controls.Add(Me.edCa_codoppo)
        Me.fmCollBusiness.Controls.Add(Me.lbXx_codoppo)
        Me.fmCollBusiness.Controls.Add(Me.pnPage2Bottom)
        Me.fmCollBusiness.Controls.Add(Me.lbCa_codoppo)
        Me.fmCollBusiness.Controls.Add(Me.lbXx_codcamp)
        Me.fmCollBusiness.Controls.Add(Me.lbCa_codcamp)
        Me.fmCollBusiness.Controls.Add(Me.edCa_codcamp)
        Me.fmCollBusiness.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.fmCollBusiness.Location = New System.Drawing.Point(0, 369)
        Me.fmCollBusiness.Name = "fmCollBusiness"
        Me.fmCollBusiness.Size = New System.Drawing.Size(683, 72)
        Me.fmCollBusiness.TabIndex = 132
        Me.fmCollBusiness.Text = "Collegamenti con business"
        '
        'edCa_codoppo
        '
        Me.edCa_codoppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_codoppo.EditValue = "0"
        Me.edCa_codoppo.Location = New System.Drawing.Point(86, 21)
        Me.edCa_codoppo.Name = "edCa_codoppo"
        Me.edCa_codoppo.NTSDbField = ""
        Me.edCa_codoppo.NTSFormat = "0"
        Me.edCa_codoppo.NTSForzaVisZoom = False
        Me.edCa_codoppo.NTSOldValue = ""
        Me.edCa_codoppo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_codoppo.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_codoppo.Properties.Appearance.Options.UseTextOptions = True
        Me.edCa_codoppo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCa_codoppo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_codoppo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_codoppo.Properties.AutoHeight = False
        Me.edCa_codoppo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_codoppo.Properties.MaxLength = 65536
        Me.edCa_codoppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_codoppo.Size = New System.Drawing.Size(89, 20)
        Me.edCa_codoppo.TabIndex = 101
        '
        'lbXx_codoppo
        '
        Me.lbXx_codoppo.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codoppo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codoppo.Location = New System.Drawing.Point(178, 21)
        Me.lbXx_codoppo.Name = "lbXx_codoppo"
        Me.lbXx_codoppo.NTSDbField = ""
        Me.lbXx_codoppo.Size = New System.Drawing.Size(176, 20)
        Me.lbXx_codoppo.TabIndex = 99
        Me.lbXx_codoppo.Tooltip = ""
        Me.lbXx_codoppo.UseMnemonic = False
        '
        'pnPage2Bottom
        '
        Me.pnPage2Bottom.AllowDrop = True
        Me.pnPage2Bottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPage2Bottom.Appearance.Options.UseBackColor = True
        Me.pnPage2Bottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPage2Bottom.Controls.Add(Me.lbVers)
        Me.pnPage2Bottom.Controls.Add(Me.lbNumOf)
        Me.pnPage2Bottom.Controls.Add(Me.lbSerieOf)
        Me.pnPage2Bottom.Controls.Add(Me.lbAnnoOf)
        Me.pnPage2Bottom.Controls.Add(Me.edCa_tdserie)
        Me.pnPage2Bottom.Controls.Add(Me.edCa_tdvers)
        Me.pnPage2Bottom.Controls.Add(Me.edCa_tdnumord)
        Me.pnPage2Bottom.Controls.Add(Me.edCa_tdanno)
        Me.pnPage2Bottom.Controls.Add(Me.lbOfferta)
        Me.pnPage2Bottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPage2Bottom.Location = New System.Drawing.Point(0, 42)
        Me.pnPage2Bottom.Name = "pnPage2Bottom"
        Me.pnPage2Bottom.NTSActiveTrasparency = True
        Me.pnPage2Bottom.Size = New System.Drawing.Size(683, 32)
        Me.pnPage2Bottom.TabIndex = 2
        Me.pnPage2Bottom.Text = "NtsPanel1"
        '
        'lbVers
        '
        Me.lbVers.AutoSize = True
        Me.lbVers.BackColor = System.Drawing.Color.Transparent
        Me.lbVers.Location = New System.Drawing.Point(384, 6)
        Me.lbVers.Name = "lbVers"
        Me.lbVers.NTSDbField = ""
        Me.lbVers.Size = New System.Drawing.Size(32, 13)
        Me.lbVers.TabIndex = 130
        Me.lbVers.Text = "Vers."
        Me.lbVers.Tooltip = ""
        Me.lbVers.UseMnemonic = False
        '
        'lbNumOf
        '
        Me.lbNumOf.AutoSize = True
        Me.lbNumOf.BackColor = System.Drawing.Color.Transparent
        Me.lbNumOf.Location = New System.Drawing.Point(229, 6)
        Me.lbNumOf.Name = "lbNumOf"
        Me.lbNumOf.NTSDbField = ""
        Me.lbNumOf.Size = New System.Drawing.Size(44, 13)
        Me.lbNumOf.TabIndex = 130
        Me.lbNumOf.Text = "Numero"
        Me.lbNumOf.Tooltip = ""
        Me.lbNumOf.UseMnemonic = False
        '
        'lbSerieOf
        '
        Me.lbSerieOf.AutoSize = True
        Me.lbSerieOf.BackColor = System.Drawing.Color.Transparent
        Me.lbSerieOf.Location = New System.Drawing.Point(144, 6)
        Me.lbSerieOf.Name = "lbSerieOf"
        Me.lbSerieOf.NTSDbField = ""
        Me.lbSerieOf.Size = New System.Drawing.Size(31, 13)
        Me.lbSerieOf.TabIndex = 130
        Me.lbSerieOf.Text = "Serie"
        Me.lbSerieOf.Tooltip = ""
        Me.lbSerieOf.UseMnemonic = False
        '
        'lbAnnoOf
        '
        Me.lbAnnoOf.AutoSize = True
        Me.lbAnnoOf.BackColor = System.Drawing.Color.Transparent
        Me.lbAnnoOf.Location = New System.Drawing.Point(54, 6)
        Me.lbAnnoOf.Name = "lbAnnoOf"
        Me.lbAnnoOf.NTSDbField = ""
        Me.lbAnnoOf.Size = New System.Drawing.Size(32, 13)
        Me.lbAnnoOf.TabIndex = 130
        Me.lbAnnoOf.Text = "Anno"
        Me.lbAnnoOf.Tooltip = ""
        Me.lbAnnoOf.UseMnemonic = False
        '
        'edCa_tdserie
        '
        Me.edCa_tdserie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_tdserie.EditValue = ""
        Me.edCa_tdserie.Location = New System.Drawing.Point(178, 3)
        Me.edCa_tdserie.Name = "edCa_tdserie"
        Me.edCa_tdserie.NTSDbField = ""
        Me.edCa_tdserie.NTSForzaVisZoom = False
        Me.edCa_tdserie.NTSOldValue = ""
        Me.edCa_tdserie.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_tdserie.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_tdserie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_tdserie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_tdserie.Properties.AutoHeight = False
        Me.edCa_tdserie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_tdserie.Properties.MaxLength = 65536
        Me.edCa_tdserie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_tdserie.Size = New System.Drawing.Size(45, 20)
        Me.edCa_tdserie.TabIndex = 129
        '
        'edCa_tdvers
        '
        Me.edCa_tdvers.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_tdvers.EditValue = "0"
        Me.edCa_tdvers.Location = New System.Drawing.Point(434, 3)
        Me.edCa_tdvers.Name = "edCa_tdvers"
        Me.edCa_tdvers.NTSDbField = ""
        Me.edCa_tdvers.NTSFormat = "0"
        Me.edCa_tdvers.NTSForzaVisZoom = False
        Me.edCa_tdvers.NTSOldValue = ""
        Me.edCa_tdvers.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_tdvers.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_tdvers.Properties.Appearance.Options.UseTextOptions = True
        Me.edCa_tdvers.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCa_tdvers.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_tdvers.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_tdvers.Properties.AutoHeight = False
        Me.edCa_tdvers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_tdvers.Properties.MaxLength = 65536
        Me.edCa_tdvers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_tdvers.Size = New System.Drawing.Size(42, 20)
        Me.edCa_tdvers.TabIndex = 128
        '
        'edCa_tdnumord
        '
        Me.edCa_tdnumord.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edCa_tdnumord.EditValue = "0"
        Me.edCa_tdnumord.Location = New System.Drawing.Point(278, 3)
        Me.edCa_tdnumord.Name = "edCa_tdnumord"
        Me.edCa_tdnumord.NTSDbField = ""
        Me.edCa_tdnumord.NTSFormat = "0"
        Me.edCa_tdnumord.NTSForzaVisZoom = False
        Me.edCa_tdnumord.NTSOldValue = ""
        Me.edCa_tdnumord.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_tdnumord.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_tdnumord.Properties.Appearance.Options.UseTextOptions = True
        Me.edCa_tdnumord.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCa_tdnumord.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_tdnumord.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_tdnumord.Properties.AutoHeight = False
        Me.edCa_tdnumord.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_tdnumord.Properties.MaxLength = 65536
        Me.edCa_tdnumord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_tdnumord.Size = New System.Drawing.Size(100, 20)
        Me.edCa_tdnumord.TabIndex = 127
        '
        'edCa_tdanno
        '
        Me.edCa_tdanno.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edCa_tdanno.EditValue = "0"
        Me.edCa_tdanno.Location = New System.Drawing.Point(86, 3)
        Me.edCa_tdanno.Name = "edCa_tdanno"
        Me.edCa_tdanno.NTSDbField = ""
        Me.edCa_tdanno.NTSFormat = "0"
        Me.edCa_tdanno.NTSForzaVisZoom = False
        Me.edCa_tdanno.NTSOldValue = ""
        Me.edCa_tdanno.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_tdanno.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_tdanno.Properties.Appearance.Options.UseTextOptions = True
        Me.edCa_tdanno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCa_tdanno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_tdanno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_tdanno.Properties.AutoHeight = False
        Me.edCa_tdanno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_tdanno.Properties.MaxLength = 65536
        Me.edCa_tdanno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_tdanno.Size = New System.Drawing.Size(52, 20)
        Me.edCa_tdanno.TabIndex = 126
        '
        'lbOfferta
        '
        Me.lbOfferta.AutoSize = True
        Me.lbOfferta.BackColor = System.Drawing.Color.Transparent
        Me.lbOfferta.Location = New System.Drawing.Point(8, 6)
        Me.lbOfferta.Name = "lbOfferta"
        Me.lbOfferta.NTSDbField = ""
        Me.lbOfferta.Size = New System.Drawing.Size(43, 13)
        Me.lbOfferta.TabIndex = 2
        Me.lbOfferta.Text = "Offerta"
        Me.lbOfferta.Tooltip = ""
        Me.lbOfferta.UseMnemonic = False
        '
        'lbCa_codoppo
        '
        Me.lbCa_codoppo.AutoSize = True
        Me.lbCa_codoppo.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_codoppo.Location = New System.Drawing.Point(8, 24)
        Me.lbCa_codoppo.Name = "lbCa_codoppo"
        Me.lbCa_codoppo.NTSDbField = ""
        Me.lbCa_codoppo.Size = New System.Drawing.Size(65, 13)
        Me.lbCa_codoppo.TabIndex = 100
        Me.lbCa_codoppo.Text = "Opportunità"
        Me.lbCa_codoppo.Tooltip = ""
        Me.lbCa_codoppo.UseMnemonic = False
        '
        'lbXx_codcamp
        '
        Me.lbXx_codcamp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcamp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcamp.Location = New System.Drawing.Point(481, 21)
        Me.lbXx_codcamp.Name = "lbXx_codcamp"
        Me.lbXx_codcamp.NTSDbField = ""
        Me.lbXx_codcamp.Size = New System.Drawing.Size(213, 20)
        Me.lbXx_codcamp.TabIndex = 126
        Me.lbXx_codcamp.Tooltip = ""
        Me.lbXx_codcamp.UseMnemonic = False
        '
        'lbCa_codcamp
        '
        Me.lbCa_codcamp.AutoSize = True
        Me.lbCa_codcamp.BackColor = System.Drawing.Color.Transparent
        Me.lbCa_codcamp.Location = New System.Drawing.Point(365, 24)
        Me.lbCa_codcamp.Name = "lbCa_codcamp"
        Me.lbCa_codcamp.NTSDbField = ""
        Me.lbCa_codcamp.Size = New System.Drawing.Size(58, 13)
        Me.lbCa_codcamp.TabIndex = 127
        Me.lbCa_codcamp.Text = "Campagna"
        Me.lbCa_codcamp.Tooltip = ""
        Me.lbCa_codcamp.UseMnemonic = False
        '
        'edCa_codcamp
        '
        Me.edCa_codcamp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCa_codcamp.EditValue = "0"
        Me.edCa_codcamp.Location = New System.Drawing.Point(434, 21)
        Me.edCa_codcamp.Name = "edCa_codcamp"
        Me.edCa_codcamp.NTSDbField = ""
        Me.edCa_codcamp.NTSFormat = "0"
        Me.edCa_codcamp.NTSForzaVisZoom = False
        Me.edCa_codcamp.NTSOldValue = ""
        Me.edCa_codcamp.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCa_codcamp.Properties.Appearance.Options.UseBackColor = True
        Me.edCa_codcamp.Properties.Appearance.Options.UseTextOptions = True
        Me.edCa_codcamp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCa_codcamp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCa_codcamp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCa_codcamp.Properties.AutoHeight = False
        Me.edCa_codcamp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCa_codcamp.Properties.MaxLength = 65536
        Me.edCa_codcamp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCa_codcamp.Size = New System.Drawing.Size(44, 20)
        Me.edCa_codcamp.TabIndex = 128
        '
        'FRMCRCRAC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(683, 471)
        Me.Controls.Add(Me.pnPage1)
        Me.Controls.Add(Me.tsCrac)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMCRCRAC"
        Me.Text = "ATTIVITA'"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsCrac, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsCrac.ResumeLayout(False)
        CType(Me.pnPage1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPage1.ResumeLayout(False)
        Me.pnPage1.PerformLayout()
        CType(Me.ckCreaNota.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_luogo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmCractopp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmCractopp.ResumeLayout(False)
        CType(Me.pnCractopp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCractopp.ResumeLayout(False)
        CType(Me.grCractop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCractop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPersone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPersone.ResumeLayout(False)
        Me.pnPersone.PerformLayout()
        CType(Me.edCa_persona.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_altrep.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPage2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPage2.ResumeLayout(False)
        CType(Me.pnPage2Fill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPage2Fill.ResumeLayout(False)
        CType(Me.fmNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmNote.ResumeLayout(False)
        CType(Me.edCa_note.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_organig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXx_oraprev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXx_temppr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_dataes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXx_oraes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_dataprev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_opnomeinc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbCa_modoppo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbCa_status.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_codtaco.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_codlead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_oggetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_codcrac.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmCollBusiness, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmCollBusiness.ResumeLayout(False)
        Me.fmCollBusiness.PerformLayout()
        CType(Me.edCa_codoppo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPage2Bottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPage2Bottom.ResumeLayout(False)
        Me.pnPage2Bottom.PerformLayout()
        CType(Me.edCa_tdserie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_tdvers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_tdnumord.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_tdanno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCa_codcamp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents grvCractop As SytaVan.NTSGridView
    Public WithEvents cap_opcrmincpr As SytaVan.NTSGridColumn
    Public WithEvents cap_status As NTSGridColumn
    Public WithEvents cap_dataes As NTSGridColumn
    Public WithEvents xxo_oraes As NTSGridColumn
    Public WithEvents xxo_tempes As NTSGridColumn
    Public WithEvents cap_note As NTSGridColumn
End Class
