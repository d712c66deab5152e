Partial Class FRMPMAVUT
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'può essere modificata mediante Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMPMAVUT))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbApri = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbRecordNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbRecordSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRecordRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbRecordCancella = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbEseguito = New SytaVan.NTSBarMenuItem
        Me.tlbDocumenti = New SytaVan.NTSBarMenuItem
        Me.tlbSpeciali = New SytaVan.NTSBarMenuItem
        Me.tlbInt = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnDescrizioneArticolo = New SytaVan.NTSPanel
        Me.edDesgestione = New SytaVan.NTSTextBoxStr
        Me.edDeslavo = New SytaVan.NTSTextBoxStr
        Me.lbDeslavoLabel = New SytaVan.NTSLabel
        Me.edDescfam = New SytaVan.NTSTextBoxStr
        Me.lbDescfamLabel = New SytaVan.NTSLabel
        Me.edDestask = New SytaVan.NTSTextBoxStr
        Me.lbDestaskLabel = New SytaVan.NTSLabel
        Me.edDescommeca = New SytaVan.NTSTextBoxStr
        Me.lbDescommecaLabel = New SytaVan.NTSLabel
        Me.edDescontrop = New SytaVan.NTSTextBoxStr
        Me.lbDescontropLabel = New SytaVan.NTSLabel
        Me.edDescena = New SytaVan.NTSTextBoxStr
        Me.lbDescenaLabel = New SytaVan.NTSLabel
        Me.edDesconto = New SytaVan.NTSTextBoxStr
        Me.lbDescontoLabel = New SytaVan.NTSLabel
        Me.pnGriglia = New SytaVan.NTSPanel
        Me.grAvut = New SytaVan.NTSGrid
        Me.grvAvut = New SytaVan.NTSGridView
        Me.pa_progr = New SytaVan.NTSGridColumn
        Me.pa_datreg = New SytaVan.NTSGridColumn
        Me.pa_commeca = New SytaVan.NTSGridColumn
        Me.pa_descomme = New SytaVan.NTSGridColumn
        Me.pa_subcommeca = New SytaVan.NTSGridColumn
        Me.pa_codlavo = New SytaVan.NTSGridColumn
        Me.pa_unmis = New SytaVan.NTSGridColumn
        Me.pa_pmtaskid = New SytaVan.NTSGridColumn
        Me.pa_destask = New SytaVan.NTSGridColumn
        Me.pa_pmqtares = New SytaVan.NTSGridColumn
        Me.pa_tipore = New SytaVan.NTSGridColumn
        Me.xx_dalle = New SytaVan.NTSGridColumn
        Me.xx_alle = New SytaVan.NTSGridColumn
        Me.xx_quant = New SytaVan.NTSGridColumn
        Me.pa_quantda = New SytaVan.NTSGridColumn
        Me.pa_darave = New SytaVan.NTSGridColumn
        Me.xx_tempotask = New SytaVan.NTSGridColumn
        Me.pa_pmsalcon = New SytaVan.NTSGridColumn
        Me.pa_note = New SytaVan.NTSGridColumn
        Me.pa_impolistda = New SytaVan.NTSGridColumn
        Me.pa_controp = New SytaVan.NTSGridColumn
        Me.pa_datdoc = New SytaVan.NTSGridColumn
        Me.pa_numdoc = New SytaVan.NTSGridColumn
        Me.pa_alfdoc = New SytaVan.NTSGridColumn
        Me.pa_codart = New SytaVan.NTSGridColumn
        Me.pa_desart = New SytaVan.NTSGridColumn
        Me.pa_importo = New SytaVan.NTSGridColumn
        Me.pa_impolist = New SytaVan.NTSGridColumn
        Me.pa_impval = New SytaVan.NTSGridColumn
        Me.pa_impvalda = New SytaVan.NTSGridColumn
        Me.pa_codvalu = New SytaVan.NTSGridColumn
        Me.pa_cambio = New SytaVan.NTSGridColumn
        Me.pa_origine = New SytaVan.NTSGridColumn
        Me.pa_numreg = New SytaVan.NTSGridColumn
        Me.pa_riga = New SytaVan.NTSGridColumn
        Me.pa_lotto = New SytaVan.NTSGridColumn
        Me.pa_mastro = New SytaVan.NTSGridColumn
        Me.pa_datini = New SytaVan.NTSGridColumn
        Me.pa_datfin = New SytaVan.NTSGridColumn
        Me.pa_integr = New SytaVan.NTSGridColumn
        Me.pa_escomp = New SytaVan.NTSGridColumn
        Me.pa_mmtipork = New SytaVan.NTSGridColumn
        Me.pa_mmanno = New SytaVan.NTSGridColumn
        Me.pa_mmserie = New SytaVan.NTSGridColumn
        Me.pa_mmnumdoc = New SytaVan.NTSGridColumn
        Me.pa_daore = New SytaVan.NTSGridColumn
        Me.pa_aore = New SytaVan.NTSGridColumn
        Me.pa_quant = New SytaVan.NTSGridColumn
        Me.pa_contocg = New SytaVan.NTSGridColumn
        Me.pa_descontocg = New SytaVan.NTSGridColumn
        Me.pa_livrib = New SytaVan.NTSGridColumn
        Me.pa_codcenaorig = New SytaVan.NTSGridColumn
        Me.pa_descenaor = New SytaVan.NTSGridColumn
        Me.pa_contoorig = New SytaVan.NTSGridColumn
        Me.pa_descontoor = New SytaVan.NTSGridColumn
        Me.pa_pmqtarim = New SytaVan.NTSGridColumn
        Me.pa_pmvalres = New SytaVan.NTSGridColumn
        Me.pa_importoda = New SytaVan.NTSGridColumn
        Me.pa_pmvalrim = New SytaVan.NTSGridColumn
        Me.pa_pmqtadis = New SytaVan.NTSGridColumn
        Me.pa_pmvaldis = New SytaVan.NTSGridColumn
        Me.instid = New SytaVan.NTSGridColumn
        Me.pa_descena = New SytaVan.NTSGridColumn
        Me.pa_descfam = New SytaVan.NTSGridColumn
        Me.pa_descontrop = New SytaVan.NTSGridColumn
        Me.pa_desvalu = New SytaVan.NTSGridColumn
        Me.pa_deslavo = New SytaVan.NTSGridColumn
        Me.pa_prevgrup = New SytaVan.NTSGridColumn
        Me.pa_gestcost = New SytaVan.NTSGridColumn
        Me.pa_codcope = New SytaVan.NTSGridColumn
        Me.pa_descope = New SytaVan.NTSGridColumn
        Me.pa_conto = New SytaVan.NTSGridColumn
        Me.pa_descr1 = New SytaVan.NTSGridColumn
        Me.pa_codcena = New SytaVan.NTSGridColumn
        Me.pa_codcfam = New SytaVan.NTSGridColumn
        Me.pa_pmqtadisda = New SytaVan.NTSGridColumn
        Me.pa_pmvaldisda = New SytaVan.NTSGridColumn
        Me.codditt = New SytaVan.NTSGridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDescrizioneArticolo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDescrizioneArticolo.SuspendLayout()
        CType(Me.edDesgestione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDeslavo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDescfam.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDestask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDescommeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDescontrop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDescena.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDesconto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGriglia.SuspendLayout()
        CType(Me.grAvut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvAvut, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbApri, Me.tlbRecordSalva, Me.tlbRecordRipristina, Me.tlbRecordCancella, Me.tlbEsci, Me.tlbGuida, Me.tlbSalva, Me.tlbRipristina, Me.tlbCancella, Me.tlbRecordNuovo, Me.tlbInt, Me.tlbStrumenti, Me.tlbEseguito, Me.tlbDocumenti, Me.tlbSpeciali})
        Me.NtsBarManager1.MaxItemId = 23
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordNuovo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInt, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.Id = 1
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 14
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 15
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 16
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbRecordNuovo
        '
        Me.tlbRecordNuovo.Caption = "Record Nuovo"
        Me.tlbRecordNuovo.Glyph = CType(resources.GetObject("tlbRecordNuovo.Glyph"), System.Drawing.Image)
        Me.tlbRecordNuovo.Id = 17
        Me.tlbRecordNuovo.Name = "tlbRecordNuovo"
        Me.tlbRecordNuovo.Visible = True
        '
        'tlbRecordSalva
        '
        Me.tlbRecordSalva.Caption = "Salva"
        Me.tlbRecordSalva.Glyph = CType(resources.GetObject("tlbRecordSalva.Glyph"), System.Drawing.Image)
        Me.tlbRecordSalva.Id = 3
        Me.tlbRecordSalva.Name = "tlbRecordSalva"
        Me.tlbRecordSalva.Visible = True
        '
        'tlbRecordRipristina
        '
        Me.tlbRecordRipristina.Caption = "Ripristina"
        Me.tlbRecordRipristina.Glyph = CType(resources.GetObject("tlbRecordRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRecordRipristina.Id = 4
        Me.tlbRecordRipristina.Name = "tlbRecordRipristina"
        Me.tlbRecordRipristina.Visible = True
        '
        'tlbRecordCancella
        '
        Me.tlbRecordCancella.Caption = "Cancella"
        Me.tlbRecordCancella.Glyph = CType(resources.GetObject("tlbRecordCancella.Glyph"), System.Drawing.Image)
        Me.tlbRecordCancella.Id = 5
        Me.tlbRecordCancella.Name = "tlbRecordCancella"
        Me.tlbRecordCancella.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 19
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEseguito), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDocumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSpeciali)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbEseguito
        '
        Me.tlbEseguito.Caption = "Dichiara eseguito come previsto"
        Me.tlbEseguito.Id = 20
        Me.tlbEseguito.ItemShortcut = New DevExpress.XtraBars.BarShortcut((CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)))
        Me.tlbEseguito.Name = "tlbEseguito"
        Me.tlbEseguito.NTSIsCheckBox = False
        Me.tlbEseguito.Visible = True
        '
        'tlbDocumenti
        '
        Me.tlbDocumenti.Caption = "Inserisci documenti task"
        Me.tlbDocumenti.Id = 21
        Me.tlbDocumenti.Name = "tlbDocumenti"
        Me.tlbDocumenti.NTSIsCheckBox = False
        Me.tlbDocumenti.Visible = True
        '
        'tlbSpeciali
        '
        Me.tlbSpeciali.Caption = "Aggiorna campi speciali task"
        Me.tlbSpeciali.Id = 22
        Me.tlbSpeciali.Name = "tlbSpeciali"
        Me.tlbSpeciali.NTSIsCheckBox = False
        Me.tlbSpeciali.Visible = True
        '
        'tlbInt
        '
        Me.tlbInt.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tlbInt.Caption = "Int"
        Me.tlbInt.Glyph = CType(resources.GetObject("tlbInt.Glyph"), System.Drawing.Image)
        Me.tlbInt.Id = 18
        Me.tlbInt.Name = "tlbInt"
        Me.tlbInt.Visible = True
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
        Me.tlbEsci.Id = 10
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnDescrizioneArticolo
        '
        Me.pnDescrizioneArticolo.AllowDrop = True
        Me.pnDescrizioneArticolo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDescrizioneArticolo.Appearance.ForeColor = System.Drawing.Color.Black
        Me.pnDescrizioneArticolo.Appearance.Options.UseBackColor = True
        Me.pnDescrizioneArticolo.Appearance.Options.UseForeColor = True
        Me.pnDescrizioneArticolo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDescrizioneArticolo.Controls.Add(Me.edDesgestione)
        Me.pnDescrizioneArticolo.Controls.Add(Me.edDeslavo)
        Me.pnDescrizioneArticolo.Controls.Add(Me.lbDeslavoLabel)
        Me.pnDescrizioneArticolo.Controls.Add(Me.edDescfam)
        Me.pnDescrizioneArticolo.Controls.Add(Me.lbDescfamLabel)
        Me.pnDescrizioneArticolo.Controls.Add(Me.edDestask)
        Me.pnDescrizioneArticolo.Controls.Add(Me.lbDestaskLabel)
        Me.pnDescrizioneArticolo.Controls.Add(Me.edDescommeca)
        Me.pnDescrizioneArticolo.Controls.Add(Me.lbDescommecaLabel)
        Me.pnDescrizioneArticolo.Controls.Add(Me.edDescontrop)
        Me.pnDescrizioneArticolo.Controls.Add(Me.lbDescontropLabel)
        Me.pnDescrizioneArticolo.Controls.Add(Me.edDescena)
        Me.pnDescrizioneArticolo.Controls.Add(Me.lbDescenaLabel)
        Me.pnDescrizioneArticolo.Controls.Add(Me.edDesconto)
        Me.pnDescrizioneArticolo.Controls.Add(Me.lbDescontoLabel)
        Me.pnDescrizioneArticolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDescrizioneArticolo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnDescrizioneArticolo.Location = New System.Drawing.Point(0, 292)
        Me.pnDescrizioneArticolo.Name = "pnDescrizioneArticolo"
        Me.pnDescrizioneArticolo.NTSActiveTrasparency = True
        Me.pnDescrizioneArticolo.Size = New System.Drawing.Size(719, 173)
        Me.pnDescrizioneArticolo.TabIndex = 6
        '
        'edDesgestione
        '
        Me.edDesgestione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDesgestione.Location = New System.Drawing.Point(356, 13)
        Me.edDesgestione.Name = "edDesgestione"
        Me.edDesgestione.NTSDbField = ""
        Me.edDesgestione.NTSForzaVisZoom = False
        Me.edDesgestione.NTSOldValue = ""
        Me.edDesgestione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDesgestione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDesgestione.Properties.AutoHeight = False
        Me.edDesgestione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDesgestione.Properties.MaxLength = 65536
        Me.edDesgestione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDesgestione.Size = New System.Drawing.Size(351, 20)
        Me.edDesgestione.TabIndex = 14
        Me.edDesgestione.TextStr = ""
        '
        'edDeslavo
        '
        Me.edDeslavo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDeslavo.Location = New System.Drawing.Point(504, 65)
        Me.edDeslavo.Name = "edDeslavo"
        Me.edDeslavo.NTSDbField = ""
        Me.edDeslavo.NTSForzaVisZoom = False
        Me.edDeslavo.NTSOldValue = ""
        Me.edDeslavo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDeslavo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDeslavo.Properties.AutoHeight = False
        Me.edDeslavo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDeslavo.Properties.MaxLength = 65536
        Me.edDeslavo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDeslavo.Size = New System.Drawing.Size(203, 20)
        Me.edDeslavo.TabIndex = 13
        Me.edDeslavo.TextStr = ""
        '
        'lbDeslavoLabel
        '
        Me.lbDeslavoLabel.AutoSize = True
        Me.lbDeslavoLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbDeslavoLabel.Location = New System.Drawing.Point(378, 68)
        Me.lbDeslavoLabel.Name = "lbDeslavoLabel"
        Me.lbDeslavoLabel.NTSDbField = ""
        Me.lbDeslavoLabel.Size = New System.Drawing.Size(119, 13)
        Me.lbDeslavoLabel.TabIndex = 12
        Me.lbDeslavoLabel.Text = "Descrizione lavorazione"
        Me.lbDeslavoLabel.Tooltip = ""
        Me.lbDeslavoLabel.UseMnemonic = False
        '
        'edDescfam
        '
        Me.edDescfam.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDescfam.Location = New System.Drawing.Point(504, 39)
        Me.edDescfam.Name = "edDescfam"
        Me.edDescfam.NTSDbField = ""
        Me.edDescfam.NTSForzaVisZoom = False
        Me.edDescfam.NTSOldValue = ""
        Me.edDescfam.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescfam.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescfam.Properties.AutoHeight = False
        Me.edDescfam.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDescfam.Properties.MaxLength = 65536
        Me.edDescfam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescfam.Size = New System.Drawing.Size(203, 20)
        Me.edDescfam.TabIndex = 11
        Me.edDescfam.TextStr = ""
        '
        'lbDescfamLabel
        '
        Me.lbDescfamLabel.AutoSize = True
        Me.lbDescfamLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbDescfamLabel.Location = New System.Drawing.Point(378, 42)
        Me.lbDescfamLabel.Name = "lbDescfamLabel"
        Me.lbDescfamLabel.NTSDbField = ""
        Me.lbDescfamLabel.Size = New System.Drawing.Size(86, 13)
        Me.lbDescfamLabel.TabIndex = 10
        Me.lbDescfamLabel.Text = "Descrizione linea"
        Me.lbDescfamLabel.Tooltip = ""
        Me.lbDescfamLabel.UseMnemonic = False
        '
        'edDestask
        '
        Me.edDestask.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDestask.Location = New System.Drawing.Point(147, 117)
        Me.edDestask.Name = "edDestask"
        Me.edDestask.NTSDbField = ""
        Me.edDestask.NTSForzaVisZoom = False
        Me.edDestask.NTSOldValue = ""
        Me.edDestask.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDestask.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDestask.Properties.AutoHeight = False
        Me.edDestask.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDestask.Properties.MaxLength = 65536
        Me.edDestask.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDestask.Size = New System.Drawing.Size(560, 20)
        Me.edDestask.TabIndex = 9
        Me.edDestask.TextStr = ""
        '
        'lbDestaskLabel
        '
        Me.lbDestaskLabel.AutoSize = True
        Me.lbDestaskLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbDestaskLabel.Location = New System.Drawing.Point(12, 120)
        Me.lbDestaskLabel.Name = "lbDestaskLabel"
        Me.lbDestaskLabel.NTSDbField = ""
        Me.lbDestaskLabel.Size = New System.Drawing.Size(84, 13)
        Me.lbDestaskLabel.TabIndex = 8
        Me.lbDestaskLabel.Text = "Descrizione task"
        Me.lbDestaskLabel.Tooltip = ""
        Me.lbDestaskLabel.UseMnemonic = False
        '
        'edDescommeca
        '
        Me.edDescommeca.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDescommeca.Location = New System.Drawing.Point(147, 91)
        Me.edDescommeca.Name = "edDescommeca"
        Me.edDescommeca.NTSDbField = ""
        Me.edDescommeca.NTSForzaVisZoom = False
        Me.edDescommeca.NTSOldValue = ""
        Me.edDescommeca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescommeca.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescommeca.Properties.AutoHeight = False
        Me.edDescommeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDescommeca.Properties.MaxLength = 65536
        Me.edDescommeca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescommeca.Size = New System.Drawing.Size(560, 20)
        Me.edDescommeca.TabIndex = 7
        Me.edDescommeca.TextStr = ""
        '
        'lbDescommecaLabel
        '
        Me.lbDescommecaLabel.AutoSize = True
        Me.lbDescommecaLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbDescommecaLabel.Location = New System.Drawing.Point(12, 94)
        Me.lbDescommecaLabel.Name = "lbDescommecaLabel"
        Me.lbDescommecaLabel.NTSDbField = ""
        Me.lbDescommecaLabel.Size = New System.Drawing.Size(113, 13)
        Me.lbDescommecaLabel.TabIndex = 6
        Me.lbDescommecaLabel.Text = "Descrizione commessa"
        Me.lbDescommecaLabel.Tooltip = ""
        Me.lbDescommecaLabel.UseMnemonic = False
        '
        'edDescontrop
        '
        Me.edDescontrop.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDescontrop.Location = New System.Drawing.Point(147, 65)
        Me.edDescontrop.Name = "edDescontrop"
        Me.edDescontrop.NTSDbField = ""
        Me.edDescontrop.NTSForzaVisZoom = False
        Me.edDescontrop.NTSOldValue = ""
        Me.edDescontrop.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescontrop.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescontrop.Properties.AutoHeight = False
        Me.edDescontrop.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDescontrop.Properties.MaxLength = 65536
        Me.edDescontrop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescontrop.Size = New System.Drawing.Size(203, 20)
        Me.edDescontrop.TabIndex = 5
        Me.edDescontrop.TextStr = ""
        '
        'lbDescontropLabel
        '
        Me.lbDescontropLabel.AutoSize = True
        Me.lbDescontropLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbDescontropLabel.Location = New System.Drawing.Point(12, 68)
        Me.lbDescontropLabel.Name = "lbDescontropLabel"
        Me.lbDescontropLabel.NTSDbField = ""
        Me.lbDescontropLabel.Size = New System.Drawing.Size(127, 13)
        Me.lbDescontropLabel.TabIndex = 4
        Me.lbDescontropLabel.Text = "Descrizione contropartita"
        Me.lbDescontropLabel.Tooltip = ""
        Me.lbDescontropLabel.UseMnemonic = False
        '
        'edDescena
        '
        Me.edDescena.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDescena.Location = New System.Drawing.Point(147, 39)
        Me.edDescena.Name = "edDescena"
        Me.edDescena.NTSDbField = ""
        Me.edDescena.NTSForzaVisZoom = False
        Me.edDescena.NTSOldValue = ""
        Me.edDescena.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescena.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescena.Properties.AutoHeight = False
        Me.edDescena.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDescena.Properties.MaxLength = 65536
        Me.edDescena.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescena.Size = New System.Drawing.Size(203, 20)
        Me.edDescena.TabIndex = 3
        Me.edDescena.TextStr = ""
        '
        'lbDescenaLabel
        '
        Me.lbDescenaLabel.AutoSize = True
        Me.lbDescenaLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbDescenaLabel.Location = New System.Drawing.Point(12, 42)
        Me.lbDescenaLabel.Name = "lbDescenaLabel"
        Me.lbDescenaLabel.NTSDbField = ""
        Me.lbDescenaLabel.Size = New System.Drawing.Size(95, 13)
        Me.lbDescenaLabel.TabIndex = 2
        Me.lbDescenaLabel.Text = "Descrizione centro"
        Me.lbDescenaLabel.Tooltip = ""
        Me.lbDescenaLabel.UseMnemonic = False
        '
        'edDesconto
        '
        Me.edDesconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDesconto.Location = New System.Drawing.Point(147, 13)
        Me.edDesconto.Name = "edDesconto"
        Me.edDesconto.NTSDbField = ""
        Me.edDesconto.NTSForzaVisZoom = False
        Me.edDesconto.NTSOldValue = ""
        Me.edDesconto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDesconto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDesconto.Properties.AutoHeight = False
        Me.edDesconto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDesconto.Properties.MaxLength = 65536
        Me.edDesconto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDesconto.Size = New System.Drawing.Size(203, 20)
        Me.edDesconto.TabIndex = 1
        Me.edDesconto.TextStr = ""
        '
        'lbDescontoLabel
        '
        Me.lbDescontoLabel.AutoSize = True
        Me.lbDescontoLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbDescontoLabel.Location = New System.Drawing.Point(12, 16)
        Me.lbDescontoLabel.Name = "lbDescontoLabel"
        Me.lbDescontoLabel.NTSDbField = ""
        Me.lbDescontoLabel.Size = New System.Drawing.Size(91, 13)
        Me.lbDescontoLabel.TabIndex = 0
        Me.lbDescontoLabel.Text = "Descrizione conto"
        Me.lbDescontoLabel.Tooltip = ""
        Me.lbDescontoLabel.UseMnemonic = False
        '
        'pnGriglia
        '
        Me.pnGriglia.AllowDrop = True
        Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglia.Appearance.Options.UseBackColor = True
        Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglia.Controls.Add(Me.grAvut)
        Me.pnGriglia.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGriglia.Location = New System.Drawing.Point(0, 30)
        Me.pnGriglia.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGriglia.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGriglia.Name = "pnGriglia"
        Me.pnGriglia.NTSActiveTrasparency = True
        Me.pnGriglia.Size = New System.Drawing.Size(719, 262)
        Me.pnGriglia.TabIndex = 7
        '
        'grAvut
        '
        Me.grAvut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grAvut.EmbeddedNavigator.Name = ""
        Me.grAvut.Location = New System.Drawing.Point(0, 0)
        Me.grAvut.MainView = Me.grvAvut
        Me.grAvut.Name = "grAvut"
        Me.grAvut.Size = New System.Drawing.Size(719, 262)
        Me.grAvut.TabIndex = 4
        Me.grAvut.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvAvut})
        '
        'grvAvut
        '
        Me.grvAvut.ActiveFilterEnabled = False
        Me.grvAvut.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.pa_progr, Me.pa_datreg, Me.pa_commeca, Me.pa_descomme, Me.pa_subcommeca, Me.pa_codlavo, Me.pa_unmis, Me.pa_pmtaskid, Me.pa_destask, Me.pa_pmqtares, Me.pa_tipore, Me.xx_dalle, Me.xx_alle, Me.xx_quant, Me.pa_quantda, Me.pa_darave, Me.xx_tempotask, Me.pa_pmsalcon, Me.pa_note, Me.pa_impolistda, Me.pa_controp, Me.pa_datdoc, Me.pa_numdoc, Me.pa_alfdoc, Me.pa_codart, Me.pa_desart, Me.pa_importo, Me.pa_impolist, Me.pa_impval, Me.pa_impvalda, Me.pa_codvalu, Me.pa_cambio, Me.pa_origine, Me.pa_numreg, Me.pa_riga, Me.pa_lotto, Me.pa_mastro, Me.pa_datini, Me.pa_datfin, Me.pa_integr, Me.pa_escomp, Me.pa_mmtipork, Me.pa_mmanno, Me.pa_mmserie, Me.pa_mmnumdoc, Me.pa_daore, Me.pa_aore, Me.pa_quant, Me.pa_contocg, Me.pa_descontocg, Me.pa_livrib, Me.pa_codcenaorig, Me.pa_descenaor, Me.pa_contoorig, Me.pa_descontoor, Me.pa_pmqtarim, Me.pa_pmvalres, Me.pa_importoda, Me.pa_pmvalrim, Me.pa_pmqtadis, Me.pa_pmvaldis, Me.instid, Me.pa_descena, Me.pa_descfam, Me.pa_descontrop, Me.pa_desvalu, Me.pa_deslavo, Me.pa_prevgrup, Me.pa_gestcost, Me.pa_codcope, Me.pa_descope, Me.pa_conto, Me.pa_descr1, Me.pa_codcena, Me.pa_codcfam, Me.pa_pmqtadisda, Me.pa_pmvaldisda, Me.codditt})
        Me.grvAvut.CustomizationFormBounds = New System.Drawing.Rectangle(592, 326, 208, 170)
        Me.grvAvut.Enabled = True
        Me.grvAvut.GridControl = Me.grAvut
        Me.grvAvut.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvAvut.MinRowHeight = 14
        Me.grvAvut.Name = "grvAvut"
        Me.grvAvut.NTSAllowDelete = True
        Me.grvAvut.NTSAllowInsert = True
        Me.grvAvut.NTSAllowUpdate = True
        Me.grvAvut.NTSMenuContext = Nothing
        Me.grvAvut.OptionsCustomization.AllowRowSizing = True
        Me.grvAvut.OptionsFilter.AllowFilterEditor = False
        Me.grvAvut.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvAvut.OptionsNavigation.UseTabKey = False
        Me.grvAvut.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvAvut.OptionsView.ColumnAutoWidth = False
        Me.grvAvut.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvAvut.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvAvut.OptionsView.ShowGroupPanel = False
        Me.grvAvut.RowHeight = 14
        '
        'pa_progr
        '
        Me.pa_progr.AppearanceCell.Options.UseBackColor = True
        Me.pa_progr.AppearanceCell.Options.UseTextOptions = True
        Me.pa_progr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_progr.Caption = "Progr."
        Me.pa_progr.Enabled = False
        Me.pa_progr.FieldName = "pa_progr"
        Me.pa_progr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_progr.Name = "pa_progr"
        Me.pa_progr.NTSRepositoryComboBox = Nothing
        Me.pa_progr.NTSRepositoryItemCheck = Nothing
        Me.pa_progr.NTSRepositoryItemMemo = Nothing
        Me.pa_progr.NTSRepositoryItemText = Nothing
        Me.pa_progr.OptionsColumn.AllowEdit = False
        Me.pa_progr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_progr.OptionsColumn.ReadOnly = True
        Me.pa_progr.OptionsFilter.AllowFilter = False
        Me.pa_progr.Visible = True
        Me.pa_progr.VisibleIndex = 0
        '
        'pa_datreg
        '
        Me.pa_datreg.AppearanceCell.Options.UseBackColor = True
        Me.pa_datreg.AppearanceCell.Options.UseTextOptions = True
        Me.pa_datreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_datreg.Caption = "Data reg."
        Me.pa_datreg.Enabled = True
        Me.pa_datreg.FieldName = "pa_datreg"
        Me.pa_datreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_datreg.Name = "pa_datreg"
        Me.pa_datreg.NTSRepositoryComboBox = Nothing
        Me.pa_datreg.NTSRepositoryItemCheck = Nothing
        Me.pa_datreg.NTSRepositoryItemMemo = Nothing
        Me.pa_datreg.NTSRepositoryItemText = Nothing
        Me.pa_datreg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_datreg.OptionsFilter.AllowFilter = False
        Me.pa_datreg.Visible = True
        Me.pa_datreg.VisibleIndex = 1
        '
        'pa_commeca
        '
        Me.pa_commeca.AppearanceCell.Options.UseBackColor = True
        Me.pa_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.pa_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_commeca.Caption = "Commessa"
        Me.pa_commeca.Enabled = False
        Me.pa_commeca.FieldName = "pa_commeca"
        Me.pa_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_commeca.Name = "pa_commeca"
        Me.pa_commeca.NTSRepositoryComboBox = Nothing
        Me.pa_commeca.NTSRepositoryItemCheck = Nothing
        Me.pa_commeca.NTSRepositoryItemMemo = Nothing
        Me.pa_commeca.NTSRepositoryItemText = Nothing
        Me.pa_commeca.OptionsColumn.AllowEdit = False
        Me.pa_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_commeca.OptionsColumn.ReadOnly = True
        Me.pa_commeca.OptionsFilter.AllowFilter = False
        Me.pa_commeca.Visible = True
        Me.pa_commeca.VisibleIndex = 2
        '
        'pa_descomme
        '
        Me.pa_descomme.AppearanceCell.Options.UseBackColor = True
        Me.pa_descomme.AppearanceCell.Options.UseTextOptions = True
        Me.pa_descomme.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_descomme.Caption = "Descr. commessa"
        Me.pa_descomme.Enabled = False
        Me.pa_descomme.FieldName = "pa_descomme"
        Me.pa_descomme.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_descomme.Name = "pa_descomme"
        Me.pa_descomme.NTSRepositoryComboBox = Nothing
        Me.pa_descomme.NTSRepositoryItemCheck = Nothing
        Me.pa_descomme.NTSRepositoryItemMemo = Nothing
        Me.pa_descomme.NTSRepositoryItemText = Nothing
        Me.pa_descomme.OptionsColumn.AllowEdit = False
        Me.pa_descomme.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_descomme.OptionsColumn.ReadOnly = True
        Me.pa_descomme.OptionsFilter.AllowFilter = False
        Me.pa_descomme.Visible = True
        Me.pa_descomme.VisibleIndex = 3
        '
        'pa_subcommeca
        '
        Me.pa_subcommeca.AppearanceCell.Options.UseBackColor = True
        Me.pa_subcommeca.AppearanceCell.Options.UseTextOptions = True
        Me.pa_subcommeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_subcommeca.Caption = "Sotto-commessa"
        Me.pa_subcommeca.Enabled = False
        Me.pa_subcommeca.FieldName = "pa_subcommeca"
        Me.pa_subcommeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_subcommeca.Name = "pa_subcommeca"
        Me.pa_subcommeca.NTSRepositoryComboBox = Nothing
        Me.pa_subcommeca.NTSRepositoryItemCheck = Nothing
        Me.pa_subcommeca.NTSRepositoryItemMemo = Nothing
        Me.pa_subcommeca.NTSRepositoryItemText = Nothing
        Me.pa_subcommeca.OptionsColumn.AllowEdit = False
        Me.pa_subcommeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_subcommeca.OptionsColumn.ReadOnly = True
        Me.pa_subcommeca.OptionsFilter.AllowFilter = False
        '
        'pa_codlavo
        '
        Me.pa_codlavo.AppearanceCell.Options.UseBackColor = True
        Me.pa_codlavo.AppearanceCell.Options.UseTextOptions = True
        Me.pa_codlavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_codlavo.Caption = "Lavorazione"
        Me.pa_codlavo.Enabled = True
        Me.pa_codlavo.FieldName = "pa_codlavo"
        Me.pa_codlavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_codlavo.Name = "pa_codlavo"
        Me.pa_codlavo.NTSRepositoryComboBox = Nothing
        Me.pa_codlavo.NTSRepositoryItemCheck = Nothing
        Me.pa_codlavo.NTSRepositoryItemMemo = Nothing
        Me.pa_codlavo.NTSRepositoryItemText = Nothing
        Me.pa_codlavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_codlavo.OptionsFilter.AllowFilter = False
        '
        'pa_unmis
        '
        Me.pa_unmis.AppearanceCell.Options.UseBackColor = True
        Me.pa_unmis.AppearanceCell.Options.UseTextOptions = True
        Me.pa_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_unmis.Caption = "U.M."
        Me.pa_unmis.Enabled = True
        Me.pa_unmis.FieldName = "pa_unmis"
        Me.pa_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_unmis.Name = "pa_unmis"
        Me.pa_unmis.NTSRepositoryComboBox = Nothing
        Me.pa_unmis.NTSRepositoryItemCheck = Nothing
        Me.pa_unmis.NTSRepositoryItemMemo = Nothing
        Me.pa_unmis.NTSRepositoryItemText = Nothing
        Me.pa_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_unmis.OptionsFilter.AllowFilter = False
        '
        'pa_pmtaskid
        '
        Me.pa_pmtaskid.AppearanceCell.Options.UseBackColor = True
        Me.pa_pmtaskid.AppearanceCell.Options.UseTextOptions = True
        Me.pa_pmtaskid.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_pmtaskid.Caption = "Task-Id"
        Me.pa_pmtaskid.Enabled = False
        Me.pa_pmtaskid.FieldName = "pa_pmtaskid"
        Me.pa_pmtaskid.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_pmtaskid.Name = "pa_pmtaskid"
        Me.pa_pmtaskid.NTSRepositoryComboBox = Nothing
        Me.pa_pmtaskid.NTSRepositoryItemCheck = Nothing
        Me.pa_pmtaskid.NTSRepositoryItemMemo = Nothing
        Me.pa_pmtaskid.NTSRepositoryItemText = Nothing
        Me.pa_pmtaskid.OptionsColumn.AllowEdit = False
        Me.pa_pmtaskid.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_pmtaskid.OptionsColumn.ReadOnly = True
        Me.pa_pmtaskid.OptionsFilter.AllowFilter = False
        Me.pa_pmtaskid.Visible = True
        Me.pa_pmtaskid.VisibleIndex = 4
        '
        'pa_destask
        '
        Me.pa_destask.AppearanceCell.Options.UseBackColor = True
        Me.pa_destask.AppearanceCell.Options.UseTextOptions = True
        Me.pa_destask.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_destask.Caption = "Descr. task"
        Me.pa_destask.Enabled = False
        Me.pa_destask.FieldName = "pa_destask"
        Me.pa_destask.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_destask.Name = "pa_destask"
        Me.pa_destask.NTSRepositoryComboBox = Nothing
        Me.pa_destask.NTSRepositoryItemCheck = Nothing
        Me.pa_destask.NTSRepositoryItemMemo = Nothing
        Me.pa_destask.NTSRepositoryItemText = Nothing
        Me.pa_destask.OptionsColumn.AllowEdit = False
        Me.pa_destask.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_destask.OptionsColumn.ReadOnly = True
        Me.pa_destask.OptionsFilter.AllowFilter = False
        Me.pa_destask.Visible = True
        Me.pa_destask.VisibleIndex = 5
        '
        'pa_pmqtares
        '
        Me.pa_pmqtares.AppearanceCell.Options.UseBackColor = True
        Me.pa_pmqtares.AppearanceCell.Options.UseTextOptions = True
        Me.pa_pmqtares.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_pmqtares.Caption = "Tempo residuo Task"
        Me.pa_pmqtares.Enabled = False
        Me.pa_pmqtares.FieldName = "pa_pmqtares"
        Me.pa_pmqtares.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_pmqtares.Name = "pa_pmqtares"
        Me.pa_pmqtares.NTSRepositoryComboBox = Nothing
        Me.pa_pmqtares.NTSRepositoryItemCheck = Nothing
        Me.pa_pmqtares.NTSRepositoryItemMemo = Nothing
        Me.pa_pmqtares.NTSRepositoryItemText = Nothing
        Me.pa_pmqtares.OptionsColumn.AllowEdit = False
        Me.pa_pmqtares.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_pmqtares.OptionsColumn.ReadOnly = True
        Me.pa_pmqtares.OptionsFilter.AllowFilter = False
        Me.pa_pmqtares.Visible = True
        Me.pa_pmqtares.VisibleIndex = 6
        '
        'pa_tipore
        '
        Me.pa_tipore.AppearanceCell.Options.UseBackColor = True
        Me.pa_tipore.AppearanceCell.Options.UseTextOptions = True
        Me.pa_tipore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_tipore.Caption = "Tipo ore"
        Me.pa_tipore.Enabled = True
        Me.pa_tipore.FieldName = "pa_tipore"
        Me.pa_tipore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_tipore.Name = "pa_tipore"
        Me.pa_tipore.NTSRepositoryComboBox = Nothing
        Me.pa_tipore.NTSRepositoryItemCheck = Nothing
        Me.pa_tipore.NTSRepositoryItemMemo = Nothing
        Me.pa_tipore.NTSRepositoryItemText = Nothing
        Me.pa_tipore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_tipore.OptionsFilter.AllowFilter = False
        Me.pa_tipore.Visible = True
        Me.pa_tipore.VisibleIndex = 7
        '
        'xx_dalle
        '
        Me.xx_dalle.AppearanceCell.Options.UseBackColor = True
        Me.xx_dalle.AppearanceCell.Options.UseTextOptions = True
        Me.xx_dalle.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_dalle.Caption = "Dalle"
        Me.xx_dalle.Enabled = True
        Me.xx_dalle.FieldName = "xx_dalle"
        Me.xx_dalle.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_dalle.Name = "xx_dalle"
        Me.xx_dalle.NTSRepositoryComboBox = Nothing
        Me.xx_dalle.NTSRepositoryItemCheck = Nothing
        Me.xx_dalle.NTSRepositoryItemMemo = Nothing
        Me.xx_dalle.NTSRepositoryItemText = Nothing
        Me.xx_dalle.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_dalle.OptionsFilter.AllowFilter = False
        Me.xx_dalle.Visible = True
        Me.xx_dalle.VisibleIndex = 8
        '
        'xx_alle
        '
        Me.xx_alle.AppearanceCell.Options.UseBackColor = True
        Me.xx_alle.AppearanceCell.Options.UseTextOptions = True
        Me.xx_alle.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_alle.Caption = "Alle"
        Me.xx_alle.Enabled = True
        Me.xx_alle.FieldName = "xx_alle"
        Me.xx_alle.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_alle.Name = "xx_alle"
        Me.xx_alle.NTSRepositoryComboBox = Nothing
        Me.xx_alle.NTSRepositoryItemCheck = Nothing
        Me.xx_alle.NTSRepositoryItemMemo = Nothing
        Me.xx_alle.NTSRepositoryItemText = Nothing
        Me.xx_alle.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_alle.OptionsFilter.AllowFilter = False
        Me.xx_alle.Visible = True
        Me.xx_alle.VisibleIndex = 9
        '
        'xx_quant
        '
        Me.xx_quant.AppearanceCell.Options.UseBackColor = True
        Me.xx_quant.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quant.Caption = "Quant."
        Me.xx_quant.Enabled = True
        Me.xx_quant.FieldName = "xx_quant"
        Me.xx_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quant.Name = "xx_quant"
        Me.xx_quant.NTSRepositoryComboBox = Nothing
        Me.xx_quant.NTSRepositoryItemCheck = Nothing
        Me.xx_quant.NTSRepositoryItemMemo = Nothing
        Me.xx_quant.NTSRepositoryItemText = Nothing
        Me.xx_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quant.OptionsFilter.AllowFilter = False
        Me.xx_quant.Visible = True
        Me.xx_quant.VisibleIndex = 10
        '
        'pa_quantda
        '
        Me.pa_quantda.AppearanceCell.Options.UseBackColor = True
        Me.pa_quantda.AppearanceCell.Options.UseTextOptions = True
        Me.pa_quantda.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_quantda.Caption = "Quantit" & Global.Microsoft.VisualBasic.ChrW(224)
        Me.pa_quantda.Enabled = False
        Me.pa_quantda.FieldName = "pa_quantda"
        Me.pa_quantda.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_quantda.Name = "pa_quantda"
        Me.pa_quantda.NTSRepositoryComboBox = Nothing
        Me.pa_quantda.NTSRepositoryItemCheck = Nothing
        Me.pa_quantda.NTSRepositoryItemMemo = Nothing
        Me.pa_quantda.NTSRepositoryItemText = Nothing
        Me.pa_quantda.OptionsColumn.AllowEdit = False
        Me.pa_quantda.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_quantda.OptionsColumn.ReadOnly = True
        Me.pa_quantda.OptionsFilter.AllowFilter = False
        '
        'pa_darave
        '
        Me.pa_darave.AppearanceCell.Options.UseBackColor = True
        Me.pa_darave.AppearanceCell.Options.UseTextOptions = True
        Me.pa_darave.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_darave.Caption = "Dare/Avere"
        Me.pa_darave.Enabled = False
        Me.pa_darave.FieldName = "pa_darave"
        Me.pa_darave.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_darave.Name = "pa_darave"
        Me.pa_darave.NTSRepositoryComboBox = Nothing
        Me.pa_darave.NTSRepositoryItemCheck = Nothing
        Me.pa_darave.NTSRepositoryItemMemo = Nothing
        Me.pa_darave.NTSRepositoryItemText = Nothing
        Me.pa_darave.OptionsColumn.AllowEdit = False
        Me.pa_darave.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_darave.OptionsColumn.ReadOnly = True
        Me.pa_darave.OptionsFilter.AllowFilter = False
        '
        'xx_tempotask
        '
        Me.xx_tempotask.AppearanceCell.Options.UseBackColor = True
        Me.xx_tempotask.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tempotask.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tempotask.Caption = "Tempo rimanente Task"
        Me.xx_tempotask.Enabled = True
        Me.xx_tempotask.FieldName = "xx_tempotask"
        Me.xx_tempotask.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tempotask.Name = "xx_tempotask"
        Me.xx_tempotask.NTSRepositoryComboBox = Nothing
        Me.xx_tempotask.NTSRepositoryItemCheck = Nothing
        Me.xx_tempotask.NTSRepositoryItemMemo = Nothing
        Me.xx_tempotask.NTSRepositoryItemText = Nothing
        Me.xx_tempotask.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tempotask.OptionsFilter.AllowFilter = False
        Me.xx_tempotask.Visible = True
        Me.xx_tempotask.VisibleIndex = 11
        '
        'pa_pmsalcon
        '
        Me.pa_pmsalcon.AppearanceCell.Options.UseBackColor = True
        Me.pa_pmsalcon.AppearanceCell.Options.UseTextOptions = True
        Me.pa_pmsalcon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_pmsalcon.Caption = "Saldo Task"
        Me.pa_pmsalcon.Enabled = True
        Me.pa_pmsalcon.FieldName = "pa_pmsalcon"
        Me.pa_pmsalcon.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_pmsalcon.Name = "pa_pmsalcon"
        Me.pa_pmsalcon.NTSRepositoryComboBox = Nothing
        Me.pa_pmsalcon.NTSRepositoryItemCheck = Nothing
        Me.pa_pmsalcon.NTSRepositoryItemMemo = Nothing
        Me.pa_pmsalcon.NTSRepositoryItemText = Nothing
        Me.pa_pmsalcon.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_pmsalcon.OptionsFilter.AllowFilter = False
        Me.pa_pmsalcon.Visible = True
        Me.pa_pmsalcon.VisibleIndex = 12
        '
        'pa_note
        '
        Me.pa_note.AppearanceCell.Options.UseBackColor = True
        Me.pa_note.AppearanceCell.Options.UseTextOptions = True
        Me.pa_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_note.Caption = "Note"
        Me.pa_note.Enabled = True
        Me.pa_note.FieldName = "pa_note"
        Me.pa_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_note.Name = "pa_note"
        Me.pa_note.NTSRepositoryComboBox = Nothing
        Me.pa_note.NTSRepositoryItemCheck = Nothing
        Me.pa_note.NTSRepositoryItemMemo = Nothing
        Me.pa_note.NTSRepositoryItemText = Nothing
        Me.pa_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_note.OptionsFilter.AllowFilter = False
        Me.pa_note.Visible = True
        Me.pa_note.VisibleIndex = 13
        '
        'pa_impolistda
        '
        Me.pa_impolistda.AppearanceCell.Options.UseBackColor = True
        Me.pa_impolistda.AppearanceCell.Options.UseTextOptions = True
        Me.pa_impolistda.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_impolistda.Caption = "Imp. Ricavo"
        Me.pa_impolistda.Enabled = True
        Me.pa_impolistda.FieldName = "pa_impolistda"
        Me.pa_impolistda.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_impolistda.Name = "pa_impolistda"
        Me.pa_impolistda.NTSRepositoryComboBox = Nothing
        Me.pa_impolistda.NTSRepositoryItemCheck = Nothing
        Me.pa_impolistda.NTSRepositoryItemMemo = Nothing
        Me.pa_impolistda.NTSRepositoryItemText = Nothing
        Me.pa_impolistda.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_impolistda.OptionsFilter.AllowFilter = False
        '
        'pa_controp
        '
        Me.pa_controp.AppearanceCell.Options.UseBackColor = True
        Me.pa_controp.AppearanceCell.Options.UseTextOptions = True
        Me.pa_controp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_controp.Caption = "Contropartita"
        Me.pa_controp.Enabled = True
        Me.pa_controp.FieldName = "pa_controp"
        Me.pa_controp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_controp.Name = "pa_controp"
        Me.pa_controp.NTSRepositoryComboBox = Nothing
        Me.pa_controp.NTSRepositoryItemCheck = Nothing
        Me.pa_controp.NTSRepositoryItemMemo = Nothing
        Me.pa_controp.NTSRepositoryItemText = Nothing
        Me.pa_controp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_controp.OptionsFilter.AllowFilter = False
        Me.pa_controp.Visible = True
        Me.pa_controp.VisibleIndex = 14
        '
        'pa_datdoc
        '
        Me.pa_datdoc.AppearanceCell.Options.UseBackColor = True
        Me.pa_datdoc.AppearanceCell.Options.UseTextOptions = True
        Me.pa_datdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_datdoc.Caption = "Data doc."
        Me.pa_datdoc.Enabled = True
        Me.pa_datdoc.FieldName = "pa_datdoc"
        Me.pa_datdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_datdoc.Name = "pa_datdoc"
        Me.pa_datdoc.NTSRepositoryComboBox = Nothing
        Me.pa_datdoc.NTSRepositoryItemCheck = Nothing
        Me.pa_datdoc.NTSRepositoryItemMemo = Nothing
        Me.pa_datdoc.NTSRepositoryItemText = Nothing
        Me.pa_datdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_datdoc.OptionsFilter.AllowFilter = False
        '
        'pa_numdoc
        '
        Me.pa_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.pa_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.pa_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_numdoc.Caption = "Num. doc."
        Me.pa_numdoc.Enabled = True
        Me.pa_numdoc.FieldName = "pa_numdoc"
        Me.pa_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_numdoc.Name = "pa_numdoc"
        Me.pa_numdoc.NTSRepositoryComboBox = Nothing
        Me.pa_numdoc.NTSRepositoryItemCheck = Nothing
        Me.pa_numdoc.NTSRepositoryItemMemo = Nothing
        Me.pa_numdoc.NTSRepositoryItemText = Nothing
        Me.pa_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_numdoc.OptionsFilter.AllowFilter = False
        '
        'pa_alfdoc
        '
        Me.pa_alfdoc.AppearanceCell.Options.UseBackColor = True
        Me.pa_alfdoc.AppearanceCell.Options.UseTextOptions = True
        Me.pa_alfdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_alfdoc.Caption = "Alfa doc."
        Me.pa_alfdoc.Enabled = True
        Me.pa_alfdoc.FieldName = "pa_alfdoc"
        Me.pa_alfdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_alfdoc.Name = "pa_alfdoc"
        Me.pa_alfdoc.NTSRepositoryComboBox = Nothing
        Me.pa_alfdoc.NTSRepositoryItemCheck = Nothing
        Me.pa_alfdoc.NTSRepositoryItemMemo = Nothing
        Me.pa_alfdoc.NTSRepositoryItemText = Nothing
        Me.pa_alfdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_alfdoc.OptionsFilter.AllowFilter = False
        '
        'pa_codart
        '
        Me.pa_codart.AppearanceCell.Options.UseBackColor = True
        Me.pa_codart.AppearanceCell.Options.UseTextOptions = True
        Me.pa_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_codart.Caption = "Cod. Articolo"
        Me.pa_codart.Enabled = True
        Me.pa_codart.FieldName = "pa_codart"
        Me.pa_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_codart.Name = "pa_codart"
        Me.pa_codart.NTSRepositoryComboBox = Nothing
        Me.pa_codart.NTSRepositoryItemCheck = Nothing
        Me.pa_codart.NTSRepositoryItemMemo = Nothing
        Me.pa_codart.NTSRepositoryItemText = Nothing
        Me.pa_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_codart.OptionsFilter.AllowFilter = False
        '
        'pa_desart
        '
        Me.pa_desart.AppearanceCell.Options.UseBackColor = True
        Me.pa_desart.AppearanceCell.Options.UseTextOptions = True
        Me.pa_desart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_desart.Caption = "Descr. Articolo"
        Me.pa_desart.Enabled = False
        Me.pa_desart.FieldName = "pa_desart"
        Me.pa_desart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_desart.Name = "pa_desart"
        Me.pa_desart.NTSRepositoryComboBox = Nothing
        Me.pa_desart.NTSRepositoryItemCheck = Nothing
        Me.pa_desart.NTSRepositoryItemMemo = Nothing
        Me.pa_desart.NTSRepositoryItemText = Nothing
        Me.pa_desart.OptionsColumn.AllowEdit = False
        Me.pa_desart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_desart.OptionsColumn.ReadOnly = True
        Me.pa_desart.OptionsFilter.AllowFilter = False
        '
        'pa_importo
        '
        Me.pa_importo.AppearanceCell.Options.UseBackColor = True
        Me.pa_importo.AppearanceCell.Options.UseTextOptions = True
        Me.pa_importo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_importo.Caption = "Imp"
        Me.pa_importo.Enabled = True
        Me.pa_importo.FieldName = "pa_importo"
        Me.pa_importo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_importo.Name = "pa_importo"
        Me.pa_importo.NTSRepositoryComboBox = Nothing
        Me.pa_importo.NTSRepositoryItemCheck = Nothing
        Me.pa_importo.NTSRepositoryItemMemo = Nothing
        Me.pa_importo.NTSRepositoryItemText = Nothing
        Me.pa_importo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_importo.OptionsFilter.AllowFilter = False
        Me.pa_importo.Visible = True
        Me.pa_importo.VisibleIndex = 15
        '
        'pa_impolist
        '
        Me.pa_impolist.AppearanceCell.Options.UseBackColor = True
        Me.pa_impolist.AppearanceCell.Options.UseTextOptions = True
        Me.pa_impolist.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_impolist.Caption = "Imp list"
        Me.pa_impolist.Enabled = False
        Me.pa_impolist.FieldName = "pa_impolist"
        Me.pa_impolist.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_impolist.Name = "pa_impolist"
        Me.pa_impolist.NTSRepositoryComboBox = Nothing
        Me.pa_impolist.NTSRepositoryItemCheck = Nothing
        Me.pa_impolist.NTSRepositoryItemMemo = Nothing
        Me.pa_impolist.NTSRepositoryItemText = Nothing
        Me.pa_impolist.OptionsColumn.AllowEdit = False
        Me.pa_impolist.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_impolist.OptionsColumn.ReadOnly = True
        Me.pa_impolist.OptionsFilter.AllowFilter = False
        '
        'pa_impval
        '
        Me.pa_impval.AppearanceCell.Options.UseBackColor = True
        Me.pa_impval.AppearanceCell.Options.UseTextOptions = True
        Me.pa_impval.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_impval.Caption = "Imp val"
        Me.pa_impval.Enabled = False
        Me.pa_impval.FieldName = "pa_impval"
        Me.pa_impval.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_impval.Name = "pa_impval"
        Me.pa_impval.NTSRepositoryComboBox = Nothing
        Me.pa_impval.NTSRepositoryItemCheck = Nothing
        Me.pa_impval.NTSRepositoryItemMemo = Nothing
        Me.pa_impval.NTSRepositoryItemText = Nothing
        Me.pa_impval.OptionsColumn.AllowEdit = False
        Me.pa_impval.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_impval.OptionsColumn.ReadOnly = True
        Me.pa_impval.OptionsFilter.AllowFilter = False
        '
        'pa_impvalda
        '
        Me.pa_impvalda.AppearanceCell.Options.UseBackColor = True
        Me.pa_impvalda.AppearanceCell.Options.UseTextOptions = True
        Me.pa_impvalda.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_impvalda.Caption = "Imp val da"
        Me.pa_impvalda.Enabled = False
        Me.pa_impvalda.FieldName = "pa_impvalda"
        Me.pa_impvalda.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_impvalda.Name = "pa_impvalda"
        Me.pa_impvalda.NTSRepositoryComboBox = Nothing
        Me.pa_impvalda.NTSRepositoryItemCheck = Nothing
        Me.pa_impvalda.NTSRepositoryItemMemo = Nothing
        Me.pa_impvalda.NTSRepositoryItemText = Nothing
        Me.pa_impvalda.OptionsColumn.AllowEdit = False
        Me.pa_impvalda.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_impvalda.OptionsColumn.ReadOnly = True
        Me.pa_impvalda.OptionsFilter.AllowFilter = False
        '
        'pa_codvalu
        '
        Me.pa_codvalu.AppearanceCell.Options.UseBackColor = True
        Me.pa_codvalu.AppearanceCell.Options.UseTextOptions = True
        Me.pa_codvalu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_codvalu.Caption = "Valu"
        Me.pa_codvalu.Enabled = True
        Me.pa_codvalu.FieldName = "pa_codvalu"
        Me.pa_codvalu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_codvalu.Name = "pa_codvalu"
        Me.pa_codvalu.NTSRepositoryComboBox = Nothing
        Me.pa_codvalu.NTSRepositoryItemCheck = Nothing
        Me.pa_codvalu.NTSRepositoryItemMemo = Nothing
        Me.pa_codvalu.NTSRepositoryItemText = Nothing
        Me.pa_codvalu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_codvalu.OptionsFilter.AllowFilter = False
        '
        'pa_cambio
        '
        Me.pa_cambio.AppearanceCell.Options.UseBackColor = True
        Me.pa_cambio.AppearanceCell.Options.UseTextOptions = True
        Me.pa_cambio.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_cambio.Caption = "Cambio"
        Me.pa_cambio.Enabled = True
        Me.pa_cambio.FieldName = "pa_cambio"
        Me.pa_cambio.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_cambio.Name = "pa_cambio"
        Me.pa_cambio.NTSRepositoryComboBox = Nothing
        Me.pa_cambio.NTSRepositoryItemCheck = Nothing
        Me.pa_cambio.NTSRepositoryItemMemo = Nothing
        Me.pa_cambio.NTSRepositoryItemText = Nothing
        Me.pa_cambio.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_cambio.OptionsFilter.AllowFilter = False
        '
        'pa_origine
        '
        Me.pa_origine.AppearanceCell.Options.UseBackColor = True
        Me.pa_origine.AppearanceCell.Options.UseTextOptions = True
        Me.pa_origine.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_origine.Caption = "Origine"
        Me.pa_origine.Enabled = False
        Me.pa_origine.FieldName = "pa_origine"
        Me.pa_origine.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_origine.Name = "pa_origine"
        Me.pa_origine.NTSRepositoryComboBox = Nothing
        Me.pa_origine.NTSRepositoryItemCheck = Nothing
        Me.pa_origine.NTSRepositoryItemMemo = Nothing
        Me.pa_origine.NTSRepositoryItemText = Nothing
        Me.pa_origine.OptionsColumn.AllowEdit = False
        Me.pa_origine.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_origine.OptionsColumn.ReadOnly = True
        Me.pa_origine.OptionsFilter.AllowFilter = False
        '
        'pa_numreg
        '
        Me.pa_numreg.AppearanceCell.Options.UseBackColor = True
        Me.pa_numreg.AppearanceCell.Options.UseTextOptions = True
        Me.pa_numreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_numreg.Caption = "Num reg"
        Me.pa_numreg.Enabled = True
        Me.pa_numreg.FieldName = "pa_numreg"
        Me.pa_numreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_numreg.Name = "pa_numreg"
        Me.pa_numreg.NTSRepositoryComboBox = Nothing
        Me.pa_numreg.NTSRepositoryItemCheck = Nothing
        Me.pa_numreg.NTSRepositoryItemMemo = Nothing
        Me.pa_numreg.NTSRepositoryItemText = Nothing
        Me.pa_numreg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_numreg.OptionsFilter.AllowFilter = False
        '
        'pa_riga
        '
        Me.pa_riga.AppearanceCell.Options.UseBackColor = True
        Me.pa_riga.AppearanceCell.Options.UseTextOptions = True
        Me.pa_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_riga.Caption = "Riga"
        Me.pa_riga.Enabled = True
        Me.pa_riga.FieldName = "pa_riga"
        Me.pa_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_riga.Name = "pa_riga"
        Me.pa_riga.NTSRepositoryComboBox = Nothing
        Me.pa_riga.NTSRepositoryItemCheck = Nothing
        Me.pa_riga.NTSRepositoryItemMemo = Nothing
        Me.pa_riga.NTSRepositoryItemText = Nothing
        Me.pa_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_riga.OptionsFilter.AllowFilter = False
        '
        'pa_lotto
        '
        Me.pa_lotto.AppearanceCell.Options.UseBackColor = True
        Me.pa_lotto.AppearanceCell.Options.UseTextOptions = True
        Me.pa_lotto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_lotto.Caption = "Lotto"
        Me.pa_lotto.Enabled = False
        Me.pa_lotto.FieldName = "pa_lotto"
        Me.pa_lotto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_lotto.Name = "pa_lotto"
        Me.pa_lotto.NTSRepositoryComboBox = Nothing
        Me.pa_lotto.NTSRepositoryItemCheck = Nothing
        Me.pa_lotto.NTSRepositoryItemMemo = Nothing
        Me.pa_lotto.NTSRepositoryItemText = Nothing
        Me.pa_lotto.OptionsColumn.AllowEdit = False
        Me.pa_lotto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_lotto.OptionsColumn.ReadOnly = True
        Me.pa_lotto.OptionsFilter.AllowFilter = False
        '
        'pa_mastro
        '
        Me.pa_mastro.AppearanceCell.Options.UseBackColor = True
        Me.pa_mastro.AppearanceCell.Options.UseTextOptions = True
        Me.pa_mastro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_mastro.Caption = "Mastro"
        Me.pa_mastro.Enabled = True
        Me.pa_mastro.FieldName = "pa_mastro"
        Me.pa_mastro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_mastro.Name = "pa_mastro"
        Me.pa_mastro.NTSRepositoryComboBox = Nothing
        Me.pa_mastro.NTSRepositoryItemCheck = Nothing
        Me.pa_mastro.NTSRepositoryItemMemo = Nothing
        Me.pa_mastro.NTSRepositoryItemText = Nothing
        Me.pa_mastro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_mastro.OptionsFilter.AllowFilter = False
        '
        'pa_datini
        '
        Me.pa_datini.AppearanceCell.Options.UseBackColor = True
        Me.pa_datini.AppearanceCell.Options.UseTextOptions = True
        Me.pa_datini.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_datini.Caption = "Data iniz. comp."
        Me.pa_datini.Enabled = True
        Me.pa_datini.FieldName = "pa_datini"
        Me.pa_datini.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_datini.Name = "pa_datini"
        Me.pa_datini.NTSRepositoryComboBox = Nothing
        Me.pa_datini.NTSRepositoryItemCheck = Nothing
        Me.pa_datini.NTSRepositoryItemMemo = Nothing
        Me.pa_datini.NTSRepositoryItemText = Nothing
        Me.pa_datini.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_datini.OptionsFilter.AllowFilter = False
        '
        'pa_datfin
        '
        Me.pa_datfin.AppearanceCell.Options.UseBackColor = True
        Me.pa_datfin.AppearanceCell.Options.UseTextOptions = True
        Me.pa_datfin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_datfin.Caption = "Data fine comp."
        Me.pa_datfin.Enabled = True
        Me.pa_datfin.FieldName = "pa_datfin"
        Me.pa_datfin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_datfin.Name = "pa_datfin"
        Me.pa_datfin.NTSRepositoryComboBox = Nothing
        Me.pa_datfin.NTSRepositoryItemCheck = Nothing
        Me.pa_datfin.NTSRepositoryItemMemo = Nothing
        Me.pa_datfin.NTSRepositoryItemText = Nothing
        Me.pa_datfin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_datfin.OptionsFilter.AllowFilter = False
        '
        'pa_integr
        '
        Me.pa_integr.AppearanceCell.Options.UseBackColor = True
        Me.pa_integr.AppearanceCell.Options.UseTextOptions = True
        Me.pa_integr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_integr.Caption = "Integr"
        Me.pa_integr.Enabled = False
        Me.pa_integr.FieldName = "pa_integr"
        Me.pa_integr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_integr.Name = "pa_integr"
        Me.pa_integr.NTSRepositoryComboBox = Nothing
        Me.pa_integr.NTSRepositoryItemCheck = Nothing
        Me.pa_integr.NTSRepositoryItemMemo = Nothing
        Me.pa_integr.NTSRepositoryItemText = Nothing
        Me.pa_integr.OptionsColumn.AllowEdit = False
        Me.pa_integr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_integr.OptionsColumn.ReadOnly = True
        Me.pa_integr.OptionsFilter.AllowFilter = False
        '
        'pa_escomp
        '
        Me.pa_escomp.AppearanceCell.Options.UseBackColor = True
        Me.pa_escomp.AppearanceCell.Options.UseTextOptions = True
        Me.pa_escomp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_escomp.Caption = "Escomp"
        Me.pa_escomp.Enabled = True
        Me.pa_escomp.FieldName = "pa_escomp"
        Me.pa_escomp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_escomp.Name = "pa_escomp"
        Me.pa_escomp.NTSRepositoryComboBox = Nothing
        Me.pa_escomp.NTSRepositoryItemCheck = Nothing
        Me.pa_escomp.NTSRepositoryItemMemo = Nothing
        Me.pa_escomp.NTSRepositoryItemText = Nothing
        Me.pa_escomp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_escomp.OptionsFilter.AllowFilter = False
        '
        'pa_mmtipork
        '
        Me.pa_mmtipork.AppearanceCell.Options.UseBackColor = True
        Me.pa_mmtipork.AppearanceCell.Options.UseTextOptions = True
        Me.pa_mmtipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_mmtipork.Caption = "Mm tipork"
        Me.pa_mmtipork.Enabled = True
        Me.pa_mmtipork.FieldName = "pa_mmtipork"
        Me.pa_mmtipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_mmtipork.Name = "pa_mmtipork"
        Me.pa_mmtipork.NTSRepositoryComboBox = Nothing
        Me.pa_mmtipork.NTSRepositoryItemCheck = Nothing
        Me.pa_mmtipork.NTSRepositoryItemMemo = Nothing
        Me.pa_mmtipork.NTSRepositoryItemText = Nothing
        Me.pa_mmtipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_mmtipork.OptionsFilter.AllowFilter = False
        '
        'pa_mmanno
        '
        Me.pa_mmanno.AppearanceCell.Options.UseBackColor = True
        Me.pa_mmanno.AppearanceCell.Options.UseTextOptions = True
        Me.pa_mmanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_mmanno.Caption = "Mm anno"
        Me.pa_mmanno.Enabled = True
        Me.pa_mmanno.FieldName = "pa_mmanno"
        Me.pa_mmanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_mmanno.Name = "pa_mmanno"
        Me.pa_mmanno.NTSRepositoryComboBox = Nothing
        Me.pa_mmanno.NTSRepositoryItemCheck = Nothing
        Me.pa_mmanno.NTSRepositoryItemMemo = Nothing
        Me.pa_mmanno.NTSRepositoryItemText = Nothing
        Me.pa_mmanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_mmanno.OptionsFilter.AllowFilter = False
        '
        'pa_mmserie
        '
        Me.pa_mmserie.AppearanceCell.Options.UseBackColor = True
        Me.pa_mmserie.AppearanceCell.Options.UseTextOptions = True
        Me.pa_mmserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_mmserie.Caption = "Mm serie"
        Me.pa_mmserie.Enabled = True
        Me.pa_mmserie.FieldName = "pa_mmserie"
        Me.pa_mmserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_mmserie.Name = "pa_mmserie"
        Me.pa_mmserie.NTSRepositoryComboBox = Nothing
        Me.pa_mmserie.NTSRepositoryItemCheck = Nothing
        Me.pa_mmserie.NTSRepositoryItemMemo = Nothing
        Me.pa_mmserie.NTSRepositoryItemText = Nothing
        Me.pa_mmserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_mmserie.OptionsFilter.AllowFilter = False
        '
        'pa_mmnumdoc
        '
        Me.pa_mmnumdoc.AppearanceCell.Options.UseBackColor = True
        Me.pa_mmnumdoc.AppearanceCell.Options.UseTextOptions = True
        Me.pa_mmnumdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_mmnumdoc.Caption = "Mm numdoc"
        Me.pa_mmnumdoc.Enabled = True
        Me.pa_mmnumdoc.FieldName = "pa_mmnumdoc"
        Me.pa_mmnumdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_mmnumdoc.Name = "pa_mmnumdoc"
        Me.pa_mmnumdoc.NTSRepositoryComboBox = Nothing
        Me.pa_mmnumdoc.NTSRepositoryItemCheck = Nothing
        Me.pa_mmnumdoc.NTSRepositoryItemMemo = Nothing
        Me.pa_mmnumdoc.NTSRepositoryItemText = Nothing
        Me.pa_mmnumdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_mmnumdoc.OptionsFilter.AllowFilter = False
        '
        'pa_daore
        '
        Me.pa_daore.AppearanceCell.Options.UseBackColor = True
        Me.pa_daore.AppearanceCell.Options.UseTextOptions = True
        Me.pa_daore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_daore.Caption = "Da ore"
        Me.pa_daore.Enabled = False
        Me.pa_daore.FieldName = "pa_daore"
        Me.pa_daore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_daore.Name = "pa_daore"
        Me.pa_daore.NTSRepositoryComboBox = Nothing
        Me.pa_daore.NTSRepositoryItemCheck = Nothing
        Me.pa_daore.NTSRepositoryItemMemo = Nothing
        Me.pa_daore.NTSRepositoryItemText = Nothing
        Me.pa_daore.OptionsColumn.AllowEdit = False
        Me.pa_daore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_daore.OptionsColumn.ReadOnly = True
        Me.pa_daore.OptionsFilter.AllowFilter = False
        '
        'pa_aore
        '
        Me.pa_aore.AppearanceCell.Options.UseBackColor = True
        Me.pa_aore.AppearanceCell.Options.UseTextOptions = True
        Me.pa_aore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_aore.Caption = "A ore"
        Me.pa_aore.Enabled = False
        Me.pa_aore.FieldName = "pa_aore"
        Me.pa_aore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_aore.Name = "pa_aore"
        Me.pa_aore.NTSRepositoryComboBox = Nothing
        Me.pa_aore.NTSRepositoryItemCheck = Nothing
        Me.pa_aore.NTSRepositoryItemMemo = Nothing
        Me.pa_aore.NTSRepositoryItemText = Nothing
        Me.pa_aore.OptionsColumn.AllowEdit = False
        Me.pa_aore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_aore.OptionsColumn.ReadOnly = True
        Me.pa_aore.OptionsFilter.AllowFilter = False
        '
        'pa_quant
        '
        Me.pa_quant.AppearanceCell.Options.UseBackColor = True
        Me.pa_quant.AppearanceCell.Options.UseTextOptions = True
        Me.pa_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_quant.Caption = "pa_quant"
        Me.pa_quant.Enabled = False
        Me.pa_quant.FieldName = "pa_quant"
        Me.pa_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_quant.Name = "pa_quant"
        Me.pa_quant.NTSRepositoryComboBox = Nothing
        Me.pa_quant.NTSRepositoryItemCheck = Nothing
        Me.pa_quant.NTSRepositoryItemMemo = Nothing
        Me.pa_quant.NTSRepositoryItemText = Nothing
        Me.pa_quant.OptionsColumn.AllowEdit = False
        Me.pa_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_quant.OptionsColumn.ReadOnly = True
        Me.pa_quant.OptionsFilter.AllowFilter = False
        '
        'pa_contocg
        '
        Me.pa_contocg.AppearanceCell.Options.UseBackColor = True
        Me.pa_contocg.AppearanceCell.Options.UseTextOptions = True
        Me.pa_contocg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_contocg.Caption = "Conto C.G."
        Me.pa_contocg.Enabled = True
        Me.pa_contocg.FieldName = "pa_contocg"
        Me.pa_contocg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_contocg.Name = "pa_contocg"
        Me.pa_contocg.NTSRepositoryComboBox = Nothing
        Me.pa_contocg.NTSRepositoryItemCheck = Nothing
        Me.pa_contocg.NTSRepositoryItemMemo = Nothing
        Me.pa_contocg.NTSRepositoryItemText = Nothing
        Me.pa_contocg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_contocg.OptionsFilter.AllowFilter = False
        '
        'pa_descontocg
        '
        Me.pa_descontocg.AppearanceCell.Options.UseBackColor = True
        Me.pa_descontocg.AppearanceCell.Options.UseTextOptions = True
        Me.pa_descontocg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_descontocg.Caption = "Descr. Conto C.G."
        Me.pa_descontocg.Enabled = False
        Me.pa_descontocg.FieldName = "pa_descontocg"
        Me.pa_descontocg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_descontocg.Name = "pa_descontocg"
        Me.pa_descontocg.NTSRepositoryComboBox = Nothing
        Me.pa_descontocg.NTSRepositoryItemCheck = Nothing
        Me.pa_descontocg.NTSRepositoryItemMemo = Nothing
        Me.pa_descontocg.NTSRepositoryItemText = Nothing
        Me.pa_descontocg.OptionsColumn.AllowEdit = False
        Me.pa_descontocg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_descontocg.OptionsColumn.ReadOnly = True
        Me.pa_descontocg.OptionsFilter.AllowFilter = False
        '
        'pa_livrib
        '
        Me.pa_livrib.AppearanceCell.Options.UseBackColor = True
        Me.pa_livrib.AppearanceCell.Options.UseTextOptions = True
        Me.pa_livrib.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_livrib.Caption = "Liv./Tipo Rib."
        Me.pa_livrib.Enabled = False
        Me.pa_livrib.FieldName = "pa_livrib"
        Me.pa_livrib.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_livrib.Name = "pa_livrib"
        Me.pa_livrib.NTSRepositoryComboBox = Nothing
        Me.pa_livrib.NTSRepositoryItemCheck = Nothing
        Me.pa_livrib.NTSRepositoryItemMemo = Nothing
        Me.pa_livrib.NTSRepositoryItemText = Nothing
        Me.pa_livrib.OptionsColumn.AllowEdit = False
        Me.pa_livrib.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_livrib.OptionsColumn.ReadOnly = True
        Me.pa_livrib.OptionsFilter.AllowFilter = False
        '
        'pa_codcenaorig
        '
        Me.pa_codcenaorig.AppearanceCell.Options.UseBackColor = True
        Me.pa_codcenaorig.AppearanceCell.Options.UseTextOptions = True
        Me.pa_codcenaorig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_codcenaorig.Caption = "Cod. Cen. Orig."
        Me.pa_codcenaorig.Enabled = False
        Me.pa_codcenaorig.FieldName = "pa_codcenaorig"
        Me.pa_codcenaorig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_codcenaorig.Name = "pa_codcenaorig"
        Me.pa_codcenaorig.NTSRepositoryComboBox = Nothing
        Me.pa_codcenaorig.NTSRepositoryItemCheck = Nothing
        Me.pa_codcenaorig.NTSRepositoryItemMemo = Nothing
        Me.pa_codcenaorig.NTSRepositoryItemText = Nothing
        Me.pa_codcenaorig.OptionsColumn.AllowEdit = False
        Me.pa_codcenaorig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_codcenaorig.OptionsColumn.ReadOnly = True
        Me.pa_codcenaorig.OptionsFilter.AllowFilter = False
        '
        'pa_descenaor
        '
        Me.pa_descenaor.AppearanceCell.Options.UseBackColor = True
        Me.pa_descenaor.AppearanceCell.Options.UseTextOptions = True
        Me.pa_descenaor.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_descenaor.Caption = "Descr. Centro orig."
        Me.pa_descenaor.Enabled = False
        Me.pa_descenaor.FieldName = "pa_descenaor"
        Me.pa_descenaor.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_descenaor.Name = "pa_descenaor"
        Me.pa_descenaor.NTSRepositoryComboBox = Nothing
        Me.pa_descenaor.NTSRepositoryItemCheck = Nothing
        Me.pa_descenaor.NTSRepositoryItemMemo = Nothing
        Me.pa_descenaor.NTSRepositoryItemText = Nothing
        Me.pa_descenaor.OptionsColumn.AllowEdit = False
        Me.pa_descenaor.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_descenaor.OptionsColumn.ReadOnly = True
        Me.pa_descenaor.OptionsFilter.AllowFilter = False
        '
        'pa_contoorig
        '
        Me.pa_contoorig.AppearanceCell.Options.UseBackColor = True
        Me.pa_contoorig.AppearanceCell.Options.UseTextOptions = True
        Me.pa_contoorig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_contoorig.Caption = "Conto Orig."
        Me.pa_contoorig.Enabled = False
        Me.pa_contoorig.FieldName = "pa_contoorig"
        Me.pa_contoorig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_contoorig.Name = "pa_contoorig"
        Me.pa_contoorig.NTSRepositoryComboBox = Nothing
        Me.pa_contoorig.NTSRepositoryItemCheck = Nothing
        Me.pa_contoorig.NTSRepositoryItemMemo = Nothing
        Me.pa_contoorig.NTSRepositoryItemText = Nothing
        Me.pa_contoorig.OptionsColumn.AllowEdit = False
        Me.pa_contoorig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_contoorig.OptionsColumn.ReadOnly = True
        Me.pa_contoorig.OptionsFilter.AllowFilter = False
        '
        'pa_descontoor
        '
        Me.pa_descontoor.AppearanceCell.Options.UseBackColor = True
        Me.pa_descontoor.AppearanceCell.Options.UseTextOptions = True
        Me.pa_descontoor.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_descontoor.Caption = "Descr. Conto Orig"
        Me.pa_descontoor.Enabled = False
        Me.pa_descontoor.FieldName = "pa_descontoor"
        Me.pa_descontoor.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_descontoor.Name = "pa_descontoor"
        Me.pa_descontoor.NTSRepositoryComboBox = Nothing
        Me.pa_descontoor.NTSRepositoryItemCheck = Nothing
        Me.pa_descontoor.NTSRepositoryItemMemo = Nothing
        Me.pa_descontoor.NTSRepositoryItemText = Nothing
        Me.pa_descontoor.OptionsColumn.AllowEdit = False
        Me.pa_descontoor.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_descontoor.OptionsColumn.ReadOnly = True
        Me.pa_descontoor.OptionsFilter.AllowFilter = False
        '
        'pa_pmqtarim
        '
        Me.pa_pmqtarim.AppearanceCell.Options.UseBackColor = True
        Me.pa_pmqtarim.AppearanceCell.Options.UseTextOptions = True
        Me.pa_pmqtarim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_pmqtarim.Caption = "Q.t" & Global.Microsoft.VisualBasic.ChrW(224) & " rimanente Task"
        Me.pa_pmqtarim.Enabled = False
        Me.pa_pmqtarim.FieldName = "pa_pmqtarim"
        Me.pa_pmqtarim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_pmqtarim.Name = "pa_pmqtarim"
        Me.pa_pmqtarim.NTSRepositoryComboBox = Nothing
        Me.pa_pmqtarim.NTSRepositoryItemCheck = Nothing
        Me.pa_pmqtarim.NTSRepositoryItemMemo = Nothing
        Me.pa_pmqtarim.NTSRepositoryItemText = Nothing
        Me.pa_pmqtarim.OptionsColumn.AllowEdit = False
        Me.pa_pmqtarim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_pmqtarim.OptionsColumn.ReadOnly = True
        Me.pa_pmqtarim.OptionsFilter.AllowFilter = False
        '
        'pa_pmvalres
        '
        Me.pa_pmvalres.AppearanceCell.Options.UseBackColor = True
        Me.pa_pmvalres.AppearanceCell.Options.UseTextOptions = True
        Me.pa_pmvalres.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_pmvalres.Caption = "Valore residuo Task"
        Me.pa_pmvalres.Enabled = False
        Me.pa_pmvalres.FieldName = "pa_pmvalres"
        Me.pa_pmvalres.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_pmvalres.Name = "pa_pmvalres"
        Me.pa_pmvalres.NTSRepositoryComboBox = Nothing
        Me.pa_pmvalres.NTSRepositoryItemCheck = Nothing
        Me.pa_pmvalres.NTSRepositoryItemMemo = Nothing
        Me.pa_pmvalres.NTSRepositoryItemText = Nothing
        Me.pa_pmvalres.OptionsColumn.AllowEdit = False
        Me.pa_pmvalres.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_pmvalres.OptionsColumn.ReadOnly = True
        Me.pa_pmvalres.OptionsFilter.AllowFilter = False
        Me.pa_pmvalres.Visible = True
        Me.pa_pmvalres.VisibleIndex = 16
        '
        'pa_importoda
        '
        Me.pa_importoda.AppearanceCell.Options.UseBackColor = True
        Me.pa_importoda.AppearanceCell.Options.UseTextOptions = True
        Me.pa_importoda.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_importoda.Caption = "Importo"
        Me.pa_importoda.Enabled = True
        Me.pa_importoda.FieldName = "pa_importoda"
        Me.pa_importoda.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_importoda.Name = "pa_importoda"
        Me.pa_importoda.NTSRepositoryComboBox = Nothing
        Me.pa_importoda.NTSRepositoryItemCheck = Nothing
        Me.pa_importoda.NTSRepositoryItemMemo = Nothing
        Me.pa_importoda.NTSRepositoryItemText = Nothing
        Me.pa_importoda.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_importoda.OptionsFilter.AllowFilter = False
        Me.pa_importoda.Visible = True
        Me.pa_importoda.VisibleIndex = 17
        '
        'pa_pmvalrim
        '
        Me.pa_pmvalrim.AppearanceCell.Options.UseBackColor = True
        Me.pa_pmvalrim.AppearanceCell.Options.UseTextOptions = True
        Me.pa_pmvalrim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_pmvalrim.Caption = "Valore rimanente Task"
        Me.pa_pmvalrim.Enabled = True
        Me.pa_pmvalrim.FieldName = "pa_pmvalrim"
        Me.pa_pmvalrim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_pmvalrim.Name = "pa_pmvalrim"
        Me.pa_pmvalrim.NTSRepositoryComboBox = Nothing
        Me.pa_pmvalrim.NTSRepositoryItemCheck = Nothing
        Me.pa_pmvalrim.NTSRepositoryItemMemo = Nothing
        Me.pa_pmvalrim.NTSRepositoryItemText = Nothing
        Me.pa_pmvalrim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_pmvalrim.OptionsFilter.AllowFilter = False
        Me.pa_pmvalrim.Visible = True
        Me.pa_pmvalrim.VisibleIndex = 18
        '
        'pa_pmqtadis
        '
        Me.pa_pmqtadis.AppearanceCell.Options.UseBackColor = True
        Me.pa_pmqtadis.AppearanceCell.Options.UseTextOptions = True
        Me.pa_pmqtadis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_pmqtadis.Caption = "pa_pmqtadis"
        Me.pa_pmqtadis.Enabled = False
        Me.pa_pmqtadis.FieldName = "pa_pmqtadis"
        Me.pa_pmqtadis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_pmqtadis.Name = "pa_pmqtadis"
        Me.pa_pmqtadis.NTSRepositoryComboBox = Nothing
        Me.pa_pmqtadis.NTSRepositoryItemCheck = Nothing
        Me.pa_pmqtadis.NTSRepositoryItemMemo = Nothing
        Me.pa_pmqtadis.NTSRepositoryItemText = Nothing
        Me.pa_pmqtadis.OptionsColumn.AllowEdit = False
        Me.pa_pmqtadis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_pmqtadis.OptionsColumn.ReadOnly = True
        Me.pa_pmqtadis.OptionsFilter.AllowFilter = False
        '
        'pa_pmvaldis
        '
        Me.pa_pmvaldis.AppearanceCell.Options.UseBackColor = True
        Me.pa_pmvaldis.AppearanceCell.Options.UseTextOptions = True
        Me.pa_pmvaldis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_pmvaldis.Caption = "pa_pmvaldis"
        Me.pa_pmvaldis.Enabled = False
        Me.pa_pmvaldis.FieldName = "pa_pmvaldis"
        Me.pa_pmvaldis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_pmvaldis.Name = "pa_pmvaldis"
        Me.pa_pmvaldis.NTSRepositoryComboBox = Nothing
        Me.pa_pmvaldis.NTSRepositoryItemCheck = Nothing
        Me.pa_pmvaldis.NTSRepositoryItemMemo = Nothing
        Me.pa_pmvaldis.NTSRepositoryItemText = Nothing
        Me.pa_pmvaldis.OptionsColumn.AllowEdit = False
        Me.pa_pmvaldis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_pmvaldis.OptionsColumn.ReadOnly = True
        Me.pa_pmvaldis.OptionsFilter.AllowFilter = False
        '
        'instid
        '
        Me.instid.AppearanceCell.Options.UseBackColor = True
        Me.instid.AppearanceCell.Options.UseTextOptions = True
        Me.instid.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.instid.Caption = "INSTID"
        Me.instid.Enabled = False
        Me.instid.FieldName = "instid"
        Me.instid.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.instid.Name = "instid"
        Me.instid.NTSRepositoryComboBox = Nothing
        Me.instid.NTSRepositoryItemCheck = Nothing
        Me.instid.NTSRepositoryItemMemo = Nothing
        Me.instid.NTSRepositoryItemText = Nothing
        Me.instid.OptionsColumn.AllowEdit = False
        Me.instid.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.instid.OptionsColumn.ReadOnly = True
        Me.instid.OptionsFilter.AllowFilter = False
        '
        'pa_descena
        '
        Me.pa_descena.AppearanceCell.Options.UseBackColor = True
        Me.pa_descena.AppearanceCell.Options.UseTextOptions = True
        Me.pa_descena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_descena.Caption = "PA_DESCENA"
        Me.pa_descena.Enabled = True
        Me.pa_descena.FieldName = "pa_descena"
        Me.pa_descena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_descena.Name = "pa_descena"
        Me.pa_descena.NTSRepositoryComboBox = Nothing
        Me.pa_descena.NTSRepositoryItemCheck = Nothing
        Me.pa_descena.NTSRepositoryItemMemo = Nothing
        Me.pa_descena.NTSRepositoryItemText = Nothing
        Me.pa_descena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_descena.OptionsFilter.AllowFilter = False
        Me.pa_descena.Visible = True
        Me.pa_descena.VisibleIndex = 19
        '
        'pa_descfam
        '
        Me.pa_descfam.AppearanceCell.Options.UseBackColor = True
        Me.pa_descfam.AppearanceCell.Options.UseTextOptions = True
        Me.pa_descfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_descfam.Caption = "PA_DESCFAM"
        Me.pa_descfam.Enabled = False
        Me.pa_descfam.FieldName = "pa_descfam"
        Me.pa_descfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_descfam.Name = "pa_descfam"
        Me.pa_descfam.NTSRepositoryComboBox = Nothing
        Me.pa_descfam.NTSRepositoryItemCheck = Nothing
        Me.pa_descfam.NTSRepositoryItemMemo = Nothing
        Me.pa_descfam.NTSRepositoryItemText = Nothing
        Me.pa_descfam.OptionsColumn.AllowEdit = False
        Me.pa_descfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_descfam.OptionsColumn.ReadOnly = True
        Me.pa_descfam.OptionsFilter.AllowFilter = False
        '
        'pa_descontrop
        '
        Me.pa_descontrop.AppearanceCell.Options.UseBackColor = True
        Me.pa_descontrop.AppearanceCell.Options.UseTextOptions = True
        Me.pa_descontrop.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_descontrop.Caption = "PA_DESCONTROP"
        Me.pa_descontrop.Enabled = False
        Me.pa_descontrop.FieldName = "pa_descontrop"
        Me.pa_descontrop.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_descontrop.Name = "pa_descontrop"
        Me.pa_descontrop.NTSRepositoryComboBox = Nothing
        Me.pa_descontrop.NTSRepositoryItemCheck = Nothing
        Me.pa_descontrop.NTSRepositoryItemMemo = Nothing
        Me.pa_descontrop.NTSRepositoryItemText = Nothing
        Me.pa_descontrop.OptionsColumn.AllowEdit = False
        Me.pa_descontrop.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_descontrop.OptionsColumn.ReadOnly = True
        Me.pa_descontrop.OptionsFilter.AllowFilter = False
        '
        'pa_desvalu
        '
        Me.pa_desvalu.AppearanceCell.Options.UseBackColor = True
        Me.pa_desvalu.AppearanceCell.Options.UseTextOptions = True
        Me.pa_desvalu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_desvalu.Caption = "PA_DESVALU"
        Me.pa_desvalu.Enabled = False
        Me.pa_desvalu.FieldName = "pa_desvalu"
        Me.pa_desvalu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_desvalu.Name = "pa_desvalu"
        Me.pa_desvalu.NTSRepositoryComboBox = Nothing
        Me.pa_desvalu.NTSRepositoryItemCheck = Nothing
        Me.pa_desvalu.NTSRepositoryItemMemo = Nothing
        Me.pa_desvalu.NTSRepositoryItemText = Nothing
        Me.pa_desvalu.OptionsColumn.AllowEdit = False
        Me.pa_desvalu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_desvalu.OptionsColumn.ReadOnly = True
        Me.pa_desvalu.OptionsFilter.AllowFilter = False
        '
        'pa_deslavo
        '
        Me.pa_deslavo.AppearanceCell.Options.UseBackColor = True
        Me.pa_deslavo.AppearanceCell.Options.UseTextOptions = True
        Me.pa_deslavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_deslavo.Caption = "PA_DESLAVO"
        Me.pa_deslavo.Enabled = False
        Me.pa_deslavo.FieldName = "pa_deslavo"
        Me.pa_deslavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_deslavo.Name = "pa_deslavo"
        Me.pa_deslavo.NTSRepositoryComboBox = Nothing
        Me.pa_deslavo.NTSRepositoryItemCheck = Nothing
        Me.pa_deslavo.NTSRepositoryItemMemo = Nothing
        Me.pa_deslavo.NTSRepositoryItemText = Nothing
        Me.pa_deslavo.OptionsColumn.AllowEdit = False
        Me.pa_deslavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_deslavo.OptionsColumn.ReadOnly = True
        Me.pa_deslavo.OptionsFilter.AllowFilter = False
        '
        'pa_prevgrup
        '
        Me.pa_prevgrup.AppearanceCell.Options.UseBackColor = True
        Me.pa_prevgrup.AppearanceCell.Options.UseTextOptions = True
        Me.pa_prevgrup.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_prevgrup.Caption = "PA_PREVGRUP"
        Me.pa_prevgrup.Enabled = False
        Me.pa_prevgrup.FieldName = "pa_prevgrup"
        Me.pa_prevgrup.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_prevgrup.Name = "pa_prevgrup"
        Me.pa_prevgrup.NTSRepositoryComboBox = Nothing
        Me.pa_prevgrup.NTSRepositoryItemCheck = Nothing
        Me.pa_prevgrup.NTSRepositoryItemMemo = Nothing
        Me.pa_prevgrup.NTSRepositoryItemText = Nothing
        Me.pa_prevgrup.OptionsColumn.AllowEdit = False
        Me.pa_prevgrup.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_prevgrup.OptionsColumn.ReadOnly = True
        Me.pa_prevgrup.OptionsFilter.AllowFilter = False
        '
        'pa_gestcost
        '
        Me.pa_gestcost.AppearanceCell.Options.UseBackColor = True
        Me.pa_gestcost.AppearanceCell.Options.UseTextOptions = True
        Me.pa_gestcost.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_gestcost.Caption = "PA_GESTCOST"
        Me.pa_gestcost.Enabled = False
        Me.pa_gestcost.FieldName = "pa_gestcost"
        Me.pa_gestcost.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_gestcost.Name = "pa_gestcost"
        Me.pa_gestcost.NTSRepositoryComboBox = Nothing
        Me.pa_gestcost.NTSRepositoryItemCheck = Nothing
        Me.pa_gestcost.NTSRepositoryItemMemo = Nothing
        Me.pa_gestcost.NTSRepositoryItemText = Nothing
        Me.pa_gestcost.OptionsColumn.AllowEdit = False
        Me.pa_gestcost.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_gestcost.OptionsColumn.ReadOnly = True
        Me.pa_gestcost.OptionsFilter.AllowFilter = False
        '
        'pa_codcope
        '
        Me.pa_codcope.AppearanceCell.Options.UseBackColor = True
        Me.pa_codcope.AppearanceCell.Options.UseTextOptions = True
        Me.pa_codcope.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_codcope.Caption = "Cod. Operaio"
        Me.pa_codcope.Enabled = True
        Me.pa_codcope.FieldName = "pa_codcope"
        Me.pa_codcope.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_codcope.Name = "pa_codcope"
        Me.pa_codcope.NTSRepositoryComboBox = Nothing
        Me.pa_codcope.NTSRepositoryItemCheck = Nothing
        Me.pa_codcope.NTSRepositoryItemMemo = Nothing
        Me.pa_codcope.NTSRepositoryItemText = Nothing
        Me.pa_codcope.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_codcope.OptionsFilter.AllowFilter = False
        Me.pa_codcope.Visible = True
        Me.pa_codcope.VisibleIndex = 20
        '
        'pa_descope
        '
        Me.pa_descope.AppearanceCell.Options.UseBackColor = True
        Me.pa_descope.AppearanceCell.Options.UseTextOptions = True
        Me.pa_descope.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_descope.Caption = "Descr. Operaio"
        Me.pa_descope.Enabled = False
        Me.pa_descope.FieldName = "pa_descope"
        Me.pa_descope.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_descope.Name = "pa_descope"
        Me.pa_descope.NTSRepositoryComboBox = Nothing
        Me.pa_descope.NTSRepositoryItemCheck = Nothing
        Me.pa_descope.NTSRepositoryItemMemo = Nothing
        Me.pa_descope.NTSRepositoryItemText = Nothing
        Me.pa_descope.OptionsColumn.AllowEdit = False
        Me.pa_descope.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_descope.OptionsColumn.ReadOnly = True
        Me.pa_descope.OptionsFilter.AllowFilter = False
        Me.pa_descope.Visible = True
        Me.pa_descope.VisibleIndex = 21
        '
        'pa_conto
        '
        Me.pa_conto.AppearanceCell.Options.UseBackColor = True
        Me.pa_conto.AppearanceCell.Options.UseTextOptions = True
        Me.pa_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_conto.Caption = "Conto"
        Me.pa_conto.Enabled = False
        Me.pa_conto.FieldName = "pa_conto"
        Me.pa_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_conto.Name = "pa_conto"
        Me.pa_conto.NTSRepositoryComboBox = Nothing
        Me.pa_conto.NTSRepositoryItemCheck = Nothing
        Me.pa_conto.NTSRepositoryItemMemo = Nothing
        Me.pa_conto.NTSRepositoryItemText = Nothing
        Me.pa_conto.OptionsColumn.AllowEdit = False
        Me.pa_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_conto.OptionsColumn.ReadOnly = True
        Me.pa_conto.OptionsFilter.AllowFilter = False
        Me.pa_conto.Visible = True
        Me.pa_conto.VisibleIndex = 22
        '
        'pa_descr1
        '
        Me.pa_descr1.AppearanceCell.Options.UseBackColor = True
        Me.pa_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.pa_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_descr1.Caption = "Descr. Conto"
        Me.pa_descr1.Enabled = False
        Me.pa_descr1.FieldName = "pa_descr1"
        Me.pa_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_descr1.Name = "pa_descr1"
        Me.pa_descr1.NTSRepositoryComboBox = Nothing
        Me.pa_descr1.NTSRepositoryItemCheck = Nothing
        Me.pa_descr1.NTSRepositoryItemMemo = Nothing
        Me.pa_descr1.NTSRepositoryItemText = Nothing
        Me.pa_descr1.OptionsColumn.AllowEdit = False
        Me.pa_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_descr1.OptionsColumn.ReadOnly = True
        Me.pa_descr1.OptionsFilter.AllowFilter = False
        '
        'pa_codcena
        '
        Me.pa_codcena.AppearanceCell.Options.UseBackColor = True
        Me.pa_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.pa_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_codcena.Caption = "Centro"
        Me.pa_codcena.Enabled = False
        Me.pa_codcena.FieldName = "pa_codcena"
        Me.pa_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_codcena.Name = "pa_codcena"
        Me.pa_codcena.NTSRepositoryComboBox = Nothing
        Me.pa_codcena.NTSRepositoryItemCheck = Nothing
        Me.pa_codcena.NTSRepositoryItemMemo = Nothing
        Me.pa_codcena.NTSRepositoryItemText = Nothing
        Me.pa_codcena.OptionsColumn.AllowEdit = False
        Me.pa_codcena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_codcena.OptionsColumn.ReadOnly = True
        Me.pa_codcena.OptionsFilter.AllowFilter = False
        Me.pa_codcena.Visible = True
        Me.pa_codcena.VisibleIndex = 23
        '
        'pa_codcfam
        '
        Me.pa_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.pa_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.pa_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_codcfam.Caption = "Linea"
        Me.pa_codcfam.Enabled = False
        Me.pa_codcfam.FieldName = "pa_codcfam"
        Me.pa_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_codcfam.Name = "pa_codcfam"
        Me.pa_codcfam.NTSRepositoryComboBox = Nothing
        Me.pa_codcfam.NTSRepositoryItemCheck = Nothing
        Me.pa_codcfam.NTSRepositoryItemMemo = Nothing
        Me.pa_codcfam.NTSRepositoryItemText = Nothing
        Me.pa_codcfam.OptionsColumn.AllowEdit = False
        Me.pa_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_codcfam.OptionsColumn.ReadOnly = True
        Me.pa_codcfam.OptionsFilter.AllowFilter = False
        Me.pa_codcfam.Visible = True
        Me.pa_codcfam.VisibleIndex = 24
        '
        'pa_pmqtadisda
        '
        Me.pa_pmqtadisda.AppearanceCell.Options.UseBackColor = True
        Me.pa_pmqtadisda.AppearanceCell.Options.UseTextOptions = True
        Me.pa_pmqtadisda.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_pmqtadisda.Caption = "Tempo disimp. Task"
        Me.pa_pmqtadisda.Enabled = False
        Me.pa_pmqtadisda.FieldName = "pa_pmqtadisda"
        Me.pa_pmqtadisda.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_pmqtadisda.Name = "pa_pmqtadisda"
        Me.pa_pmqtadisda.NTSRepositoryComboBox = Nothing
        Me.pa_pmqtadisda.NTSRepositoryItemCheck = Nothing
        Me.pa_pmqtadisda.NTSRepositoryItemMemo = Nothing
        Me.pa_pmqtadisda.NTSRepositoryItemText = Nothing
        Me.pa_pmqtadisda.OptionsColumn.AllowEdit = False
        Me.pa_pmqtadisda.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_pmqtadisda.OptionsColumn.ReadOnly = True
        Me.pa_pmqtadisda.OptionsFilter.AllowFilter = False
        '
        'pa_pmvaldisda
        '
        Me.pa_pmvaldisda.AppearanceCell.Options.UseBackColor = True
        Me.pa_pmvaldisda.AppearanceCell.Options.UseTextOptions = True
        Me.pa_pmvaldisda.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pa_pmvaldisda.Caption = "Valore disimp. Task"
        Me.pa_pmvaldisda.Enabled = False
        Me.pa_pmvaldisda.FieldName = "pa_pmvaldisda"
        Me.pa_pmvaldisda.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pa_pmvaldisda.Name = "pa_pmvaldisda"
        Me.pa_pmvaldisda.NTSRepositoryComboBox = Nothing
        Me.pa_pmvaldisda.NTSRepositoryItemCheck = Nothing
        Me.pa_pmvaldisda.NTSRepositoryItemMemo = Nothing
        Me.pa_pmvaldisda.NTSRepositoryItemText = Nothing
        Me.pa_pmvaldisda.OptionsColumn.AllowEdit = False
        Me.pa_pmvaldisda.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pa_pmvaldisda.OptionsColumn.ReadOnly = True
        Me.pa_pmvaldisda.OptionsFilter.AllowFilter = False
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.codditt.Caption = "codditt"
        Me.codditt.Enabled = False
        Me.codditt.FieldName = "codditt"
        Me.codditt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codditt.Name = "codditt"
        Me.codditt.NTSRepositoryComboBox = Nothing
        Me.codditt.NTSRepositoryItemCheck = Nothing
        Me.codditt.NTSRepositoryItemMemo = Nothing
        Me.codditt.NTSRepositoryItemText = Nothing
        Me.codditt.OptionsColumn.AllowEdit = False
        Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.codditt.OptionsColumn.ReadOnly = True
        Me.codditt.OptionsFilter.AllowFilter = False
        '
        'FRMPMAVUT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(719, 465)
        Me.Controls.Add(Me.pnGriglia)
        Me.Controls.Add(Me.pnDescrizioneArticolo)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMPMAVUT"
        Me.Text = "AVANZAMENTO ATTIVIT" & Global.Microsoft.VisualBasic.ChrW(192) & " RISORSA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDescrizioneArticolo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDescrizioneArticolo.ResumeLayout(False)
        Me.pnDescrizioneArticolo.PerformLayout()
        CType(Me.edDesgestione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDeslavo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDescfam.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDestask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDescommeca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDescontrop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDescena.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDesconto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGriglia.ResumeLayout(False)
        CType(Me.grAvut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvAvut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
