Partial Public Class FRMECCRDB
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMECCRDB))
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbCrea = New SytaVan.NTSBarButtonItem()
        Me.tlbElimina = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbSelezionaViste = New SytaVan.NTSBarButtonItem()
        Me.tlbDeselViste = New SytaVan.NTSBarButtonItem()
        Me.tlbAggiornaDBTransito = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.tlbImposta = New SytaVan.NTSBarMenuItem()
        Me.ntsMain = New SytaVan.NTSBarManager()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tsCrdb = New SytaVan.NTSTabControl()
        Me.tpConnessione = New SytaVan.NTSTabPage()
        Me.pnMainConn = New SytaVan.NTSPanel()
        Me.pnCrea = New SytaVan.NTSPanel()
        Me.cmdCrea = New SytaVan.NTSButton()
        Me.pnDBBus = New SytaVan.NTSPanel()
        Me.fmDBBus = New SytaVan.NTSGroupBox()
        Me.pnBusLogin = New SytaVan.NTSPanel()
        Me.lbNoteUtente = New SytaVan.NTSLabel()
        Me.edBusPassword = New SytaVan.NTSTextBoxStr()
        Me.edBusLogin = New SytaVan.NTSTextBoxStr()
        Me.lbBusPassword = New SytaVan.NTSLabel()
        Me.lbBusLogin = New SytaVan.NTSLabel()
        Me.pnDbTransito = New SytaVan.NTSPanel()
        Me.fmDBTransito = New SytaVan.NTSGroupBox()
        Me.pnConnetti = New SytaVan.NTSPanel()
        Me.pnConnetiDisconnetti = New SytaVan.NTSPanel()
        Me.cmdDisconetti = New SytaVan.NTSButton()
        Me.cmdConnetti = New SytaVan.NTSButton()
        Me.pnPlaceHolder = New SytaVan.NTSPanel()
        Me.pnFilesDF = New SytaVan.NTSPanel()
        Me.edLDF = New SytaVan.NTSTextBoxStr()
        Me.lbLDF = New SytaVan.NTSLabel()
        Me.edMDF = New SytaVan.NTSTextBoxStr()
        Me.lbMDF = New SytaVan.NTSLabel()
        Me.pnConnettiDatabase = New SytaVan.NTSPanel()
        Me.pnParamsCreaViewsTabels = New SytaVan.NTSPanel()
        Me.lbSoloDittaDescr = New SytaVan.NTSLabel()
        Me.ckSoloArticoliVisibiliDaECommerce = New SytaVan.NTSCheckBox()
        Me.edSoloDitta = New SytaVan.NTSTextBoxStr()
        Me.lbSoloDitta = New SytaVan.NTSLabel()
        Me.pnEstremiConnessione = New SytaVan.NTSPanel()
        Me.lbServerIstanza = New SytaVan.NTSLabel()
        Me.lbLogin = New SytaVan.NTSLabel()
        Me.opAutenticazioneIDPassword = New SytaVan.NTSRadioButton()
        Me.opAutenticazioneWindows = New SytaVan.NTSRadioButton()
        Me.edServerIstanza = New SytaVan.NTSTextBoxStr()
        Me.lbPassword = New SytaVan.NTSLabel()
        Me.edPassword = New SytaVan.NTSTextBoxStr()
        Me.lbDatabase = New SytaVan.NTSLabel()
        Me.edDatabase = New SytaVan.NTSTextBoxStr()
        Me.edLogin = New SytaVan.NTSTextBoxStr()
        Me.tpGrigliaTabelle = New SytaVan.NTSTabPage()
        Me.pnScriptError = New SytaVan.NTSPanel()
        Me.edScript = New SytaVan.NTSMemoBox()
        Me.spSplitterHorizontal = New SytaVan.NTSSplitter()
        Me.edError = New SytaVan.NTSMemoBox()
        Me.fmLegendaColori = New SytaVan.NTSGroupBox()
        Me.lbQtaNonZeroDescr = New SytaVan.NTSLabel()
        Me.lbQtaNonZeroColor = New SytaVan.NTSLabel()
        Me.lbCreateDescr = New SytaVan.NTSLabel()
        Me.lbCreateColor = New SytaVan.NTSLabel()
        Me.lbAttenzioneDescr = New SytaVan.NTSLabel()
        Me.lbAttenzioneColor = New SytaVan.NTSLabel()
        Me.lbNoCreateDescr = New SytaVan.NTSLabel()
        Me.lbNoCreateColor = New SytaVan.NTSLabel()
        Me.spSplitterVertical = New SytaVan.NTSSplitter()
        Me.pnGrid = New SytaVan.NTSPanel()
        Me.grCrdb = New SytaVan.NTSGrid()
        Me.grvCrdb = New SytaVan.NTSGridView()
        Me.xx_sel = New SytaVan.NTSGridColumn()
        Me.xx_tabella = New SytaVan.NTSGridColumn()
        Me.xx_descr = New SytaVan.NTSGridColumn()
        Me.xx_script = New SytaVan.NTSGridColumn()
        Me.xx_exist = New SytaVan.NTSGridColumn()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ntsMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsCrdb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsCrdb.SuspendLayout()
        Me.tpConnessione.SuspendLayout()
        CType(Me.pnMainConn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMainConn.SuspendLayout()
        CType(Me.pnCrea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCrea.SuspendLayout()
        CType(Me.pnDBBus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDBBus.SuspendLayout()
        CType(Me.fmDBBus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDBBus.SuspendLayout()
        CType(Me.pnBusLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBusLogin.SuspendLayout()
        CType(Me.edBusPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edBusLogin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDbTransito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDbTransito.SuspendLayout()
        CType(Me.fmDBTransito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDBTransito.SuspendLayout()
        CType(Me.pnConnetti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnConnetti.SuspendLayout()
        CType(Me.pnConnetiDisconnetti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnConnetiDisconnetti.SuspendLayout()
        CType(Me.pnPlaceHolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFilesDF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFilesDF.SuspendLayout()
        CType(Me.edLDF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMDF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnConnettiDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnConnettiDatabase.SuspendLayout()
        CType(Me.pnParamsCreaViewsTabels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnParamsCreaViewsTabels.SuspendLayout()
        CType(Me.ckSoloArticoliVisibiliDaECommerce.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSoloDitta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnEstremiConnessione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnEstremiConnessione.SuspendLayout()
        CType(Me.opAutenticazioneIDPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAutenticazioneWindows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edServerIstanza.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatabase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLogin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpGrigliaTabelle.SuspendLayout()
        CType(Me.pnScriptError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnScriptError.SuspendLayout()
        CType(Me.edScript.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edError.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmLegendaColori, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmLegendaColori.SuspendLayout()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
        CType(Me.grCrdb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCrdb, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCrea, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbElimina, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbCrea
        '
        Me.tlbCrea.Caption = "Crea"
        Me.tlbCrea.Enabled = False
        Me.tlbCrea.Glyph = CType(resources.GetObject("tlbCrea.Glyph"), System.Drawing.Image)
        Me.tlbCrea.GlyphPath = ""
        Me.tlbCrea.Id = 14
        Me.tlbCrea.Name = "tlbCrea"
        Me.tlbCrea.Visible = True
        '
        'tlbElimina
        '
        Me.tlbElimina.Caption = "Elimina"
        Me.tlbElimina.Enabled = False
        Me.tlbElimina.Glyph = CType(resources.GetObject("tlbElimina.Glyph"), System.Drawing.Image)
        Me.tlbElimina.GlyphPath = ""
        Me.tlbElimina.Id = 15
        Me.tlbElimina.Name = "tlbElimina"
        Me.tlbElimina.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 16
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezionaViste), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDeselViste), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAggiornaDBTransito, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbSelezionaViste
        '
        Me.tlbSelezionaViste.Caption = "Seleziona tutte viste"
        Me.tlbSelezionaViste.GlyphPath = ""
        Me.tlbSelezionaViste.Id = 20
        Me.tlbSelezionaViste.Name = "tlbSelezionaViste"
        Me.tlbSelezionaViste.Visible = True
        '
        'tlbDeselViste
        '
        Me.tlbDeselViste.Caption = "Deseleziona tutte viste"
        Me.tlbDeselViste.GlyphPath = ""
        Me.tlbDeselViste.Id = 21
        Me.tlbDeselViste.Name = "tlbDeselViste"
        Me.tlbDeselViste.Visible = True
        '
        'tlbAggiornaDBTransito
        '
        Me.tlbAggiornaDBTransito.Caption = "Aggiorna DB di transito (solo tabelle, no viste) all'ultima versione"
        Me.tlbAggiornaDBTransito.GlyphPath = ""
        Me.tlbAggiornaDBTransito.Id = 17
        Me.tlbAggiornaDBTransito.Name = "tlbAggiornaDBTransito"
        Me.tlbAggiornaDBTransito.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 13
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 14
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'tlbImposta
        '
        Me.tlbImposta.Caption = "Imposta Stampante"
        Me.tlbImposta.GlyphPath = ""
        Me.tlbImposta.Id = 10
        Me.tlbImposta.Name = "tlbImposta"
        Me.tlbImposta.NTSIsCheckBox = False
        Me.tlbImposta.Visible = True
        '
        'ntsMain
        '
        Me.ntsMain.AllowCustomization = False
        Me.ntsMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.ntsMain.DockControls.Add(Me.barDockControlTop)
        Me.ntsMain.DockControls.Add(Me.barDockControlBottom)
        Me.ntsMain.DockControls.Add(Me.barDockControlLeft)
        Me.ntsMain.DockControls.Add(Me.barDockControlRight)
        Me.ntsMain.Form = Me
        Me.ntsMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbImposta, Me.tlbGuida, Me.tlbEsci, Me.tlbCrea, Me.tlbElimina, Me.tlbStrumenti, Me.tlbAggiornaDBTransito, Me.tlbSelezionaViste, Me.tlbDeselViste})
        Me.ntsMain.MaxItemId = 22
        '
        'tsCrdb
        '
        Me.tsCrdb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsCrdb.Location = New System.Drawing.Point(0, 30)
        Me.tsCrdb.Name = "tsCrdb"
        Me.tsCrdb.SelectedTabPage = Me.tpConnessione
        Me.tsCrdb.Size = New System.Drawing.Size(844, 495)
        Me.tsCrdb.TabIndex = 4
        Me.tsCrdb.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpConnessione, Me.tpGrigliaTabelle})
        '
        'tpConnessione
        '
        Me.tpConnessione.AllowDrop = True
        Me.tpConnessione.Controls.Add(Me.pnMainConn)
        Me.tpConnessione.Enable = True
        Me.tpConnessione.Name = "tpConnessione"
        Me.tpConnessione.Size = New System.Drawing.Size(835, 465)
        Me.tpConnessione.Text = "Connessione al database di transito"
        '
        'pnMainConn
        '
        Me.pnMainConn.AllowDrop = True
        Me.pnMainConn.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMainConn.Appearance.Options.UseBackColor = True
        Me.pnMainConn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMainConn.Controls.Add(Me.pnCrea)
        Me.pnMainConn.Controls.Add(Me.pnDBBus)
        Me.pnMainConn.Controls.Add(Me.pnDbTransito)
        Me.pnMainConn.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMainConn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnMainConn.Location = New System.Drawing.Point(0, 0)
        Me.pnMainConn.Name = "pnMainConn"
        Me.pnMainConn.NTSActiveTrasparency = True
        Me.pnMainConn.Size = New System.Drawing.Size(835, 465)
        Me.pnMainConn.TabIndex = 1
        '
        'pnCrea
        '
        Me.pnCrea.AllowDrop = True
        Me.pnCrea.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCrea.Appearance.Options.UseBackColor = True
        Me.pnCrea.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCrea.Controls.Add(Me.cmdCrea)
        Me.pnCrea.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnCrea.Location = New System.Drawing.Point(0, 351)
        Me.pnCrea.Name = "pnCrea"
        Me.pnCrea.NTSActiveTrasparency = True
        Me.pnCrea.Size = New System.Drawing.Size(835, 34)
        Me.pnCrea.TabIndex = 127
        Me.pnCrea.Visible = False
        '
        'cmdCrea
        '
        Me.cmdCrea.ImagePath = ""
        Me.cmdCrea.ImageText = ""
        Me.cmdCrea.Location = New System.Drawing.Point(443, 4)
        Me.cmdCrea.Name = "cmdCrea"
        Me.cmdCrea.NTSContextMenu = Nothing
        Me.cmdCrea.Size = New System.Drawing.Size(110, 29)
        Me.cmdCrea.TabIndex = 123
        Me.cmdCrea.Text = "Crea"
        '
        'pnDBBus
        '
        Me.pnDBBus.AllowDrop = True
        Me.pnDBBus.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDBBus.Appearance.Options.UseBackColor = True
        Me.pnDBBus.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDBBus.Controls.Add(Me.fmDBBus)
        Me.pnDBBus.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDBBus.Location = New System.Drawing.Point(0, 263)
        Me.pnDBBus.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnDBBus.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnDBBus.Name = "pnDBBus"
        Me.pnDBBus.NTSActiveTrasparency = True
        Me.pnDBBus.Size = New System.Drawing.Size(835, 88)
        Me.pnDBBus.TabIndex = 128
        Me.pnDBBus.Visible = False
        '
        'fmDBBus
        '
        Me.fmDBBus.AllowDrop = True
        Me.fmDBBus.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDBBus.Appearance.Options.UseBackColor = True
        Me.fmDBBus.Controls.Add(Me.pnBusLogin)
        Me.fmDBBus.Location = New System.Drawing.Point(0, 0)
        Me.fmDBBus.Name = "fmDBBus"
        Me.fmDBBus.Size = New System.Drawing.Size(832, 90)
        Me.fmDBBus.TabIndex = 127
        Me.fmDBBus.Text = "Link Database di Busines"
        '
        'pnBusLogin
        '
        Me.pnBusLogin.AllowDrop = True
        Me.pnBusLogin.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBusLogin.Appearance.Options.UseBackColor = True
        Me.pnBusLogin.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBusLogin.Controls.Add(Me.lbNoteUtente)
        Me.pnBusLogin.Controls.Add(Me.edBusPassword)
        Me.pnBusLogin.Controls.Add(Me.edBusLogin)
        Me.pnBusLogin.Controls.Add(Me.lbBusPassword)
        Me.pnBusLogin.Controls.Add(Me.lbBusLogin)
        Me.pnBusLogin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnBusLogin.Location = New System.Drawing.Point(2, 20)
        Me.pnBusLogin.Name = "pnBusLogin"
        Me.pnBusLogin.NTSActiveTrasparency = True
        Me.pnBusLogin.Size = New System.Drawing.Size(828, 68)
        Me.pnBusLogin.TabIndex = 124
        '
        'lbNoteUtente
        '
        Me.lbNoteUtente.AutoSize = True
        Me.lbNoteUtente.BackColor = System.Drawing.Color.Transparent
        Me.lbNoteUtente.Font = New System.Drawing.Font("Tahoma", 6.25!)
        Me.lbNoteUtente.Location = New System.Drawing.Point(349, 6)
        Me.lbNoteUtente.Name = "lbNoteUtente"
        Me.lbNoteUtente.NTSDbField = ""
        Me.lbNoteUtente.Size = New System.Drawing.Size(140, 11)
        Me.lbNoteUtente.TabIndex = 120
        Me.lbNoteUtente.Text = "(utente consigliato in sola lettura)"
        Me.lbNoteUtente.Tooltip = ""
        Me.lbNoteUtente.UseMnemonic = False
        '
        'edBusPassword
        '
        Me.edBusPassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.edBusPassword.Location = New System.Drawing.Point(90, 29)
        Me.edBusPassword.Name = "edBusPassword"
        Me.edBusPassword.NTSDbField = ""
        Me.edBusPassword.NTSForzaVisZoom = False
        Me.edBusPassword.NTSOldValue = ""
        Me.edBusPassword.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edBusPassword.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edBusPassword.Properties.AutoHeight = False
        Me.edBusPassword.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edBusPassword.Properties.MaxLength = 65536
        Me.edBusPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.edBusPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edBusPassword.Size = New System.Drawing.Size(217, 20)
        Me.edBusPassword.TabIndex = 118
        '
        'edBusLogin
        '
        Me.edBusLogin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edBusLogin.Location = New System.Drawing.Point(90, 3)
        Me.edBusLogin.Name = "edBusLogin"
        Me.edBusLogin.NTSDbField = ""
        Me.edBusLogin.NTSForzaVisZoom = False
        Me.edBusLogin.NTSOldValue = ""
        Me.edBusLogin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edBusLogin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edBusLogin.Properties.AutoHeight = False
        Me.edBusLogin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edBusLogin.Properties.MaxLength = 65536
        Me.edBusLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edBusLogin.Size = New System.Drawing.Size(217, 20)
        Me.edBusLogin.TabIndex = 119
        '
        'lbBusPassword
        '
        Me.lbBusPassword.AutoSize = True
        Me.lbBusPassword.BackColor = System.Drawing.Color.Transparent
        Me.lbBusPassword.Location = New System.Drawing.Point(9, 32)
        Me.lbBusPassword.Name = "lbBusPassword"
        Me.lbBusPassword.NTSDbField = ""
        Me.lbBusPassword.Size = New System.Drawing.Size(53, 13)
        Me.lbBusPassword.TabIndex = 117
        Me.lbBusPassword.Text = "Password"
        Me.lbBusPassword.Tooltip = ""
        Me.lbBusPassword.UseMnemonic = False
        '
        'lbBusLogin
        '
        Me.lbBusLogin.AutoSize = True
        Me.lbBusLogin.BackColor = System.Drawing.Color.Transparent
        Me.lbBusLogin.Location = New System.Drawing.Point(9, 6)
        Me.lbBusLogin.Name = "lbBusLogin"
        Me.lbBusLogin.NTSDbField = ""
        Me.lbBusLogin.Size = New System.Drawing.Size(46, 13)
        Me.lbBusLogin.TabIndex = 116
        Me.lbBusLogin.Text = "Login ID"
        Me.lbBusLogin.Tooltip = ""
        Me.lbBusLogin.UseMnemonic = False
        '
        'pnDbTransito
        '
        Me.pnDbTransito.AllowDrop = True
        Me.pnDbTransito.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDbTransito.Appearance.Options.UseBackColor = True
        Me.pnDbTransito.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDbTransito.Controls.Add(Me.fmDBTransito)
        Me.pnDbTransito.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDbTransito.Location = New System.Drawing.Point(0, 0)
        Me.pnDbTransito.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnDbTransito.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnDbTransito.Name = "pnDbTransito"
        Me.pnDbTransito.NTSActiveTrasparency = True
        Me.pnDbTransito.Size = New System.Drawing.Size(835, 263)
        Me.pnDbTransito.TabIndex = 126
        '
        'fmDBTransito
        '
        Me.fmDBTransito.AllowDrop = True
        Me.fmDBTransito.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDBTransito.Appearance.Options.UseBackColor = True
        Me.fmDBTransito.Controls.Add(Me.pnConnetti)
        Me.fmDBTransito.Controls.Add(Me.pnFilesDF)
        Me.fmDBTransito.Controls.Add(Me.pnConnettiDatabase)
        Me.fmDBTransito.Location = New System.Drawing.Point(0, 0)
        Me.fmDBTransito.Name = "fmDBTransito"
        Me.fmDBTransito.Size = New System.Drawing.Size(832, 264)
        Me.fmDBTransito.TabIndex = 0
        Me.fmDBTransito.Text = "Database di Transito"
        '
        'pnConnetti
        '
        Me.pnConnetti.AllowDrop = True
        Me.pnConnetti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnConnetti.Appearance.Options.UseBackColor = True
        Me.pnConnetti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnConnetti.Controls.Add(Me.pnConnetiDisconnetti)
        Me.pnConnetti.Controls.Add(Me.pnPlaceHolder)
        Me.pnConnetti.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnConnetti.Location = New System.Drawing.Point(2, 232)
        Me.pnConnetti.Name = "pnConnetti"
        Me.pnConnetti.NTSActiveTrasparency = True
        Me.pnConnetti.Size = New System.Drawing.Size(828, 29)
        Me.pnConnetti.TabIndex = 125
        '
        'pnConnetiDisconnetti
        '
        Me.pnConnetiDisconnetti.AllowDrop = True
        Me.pnConnetiDisconnetti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnConnetiDisconnetti.Appearance.Options.UseBackColor = True
        Me.pnConnetiDisconnetti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnConnetiDisconnetti.Controls.Add(Me.cmdDisconetti)
        Me.pnConnetiDisconnetti.Controls.Add(Me.cmdConnetti)
        Me.pnConnetiDisconnetti.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnConnetiDisconnetti.Location = New System.Drawing.Point(443, 0)
        Me.pnConnetiDisconnetti.Name = "pnConnetiDisconnetti"
        Me.pnConnetiDisconnetti.NTSActiveTrasparency = True
        Me.pnConnetiDisconnetti.Size = New System.Drawing.Size(382, 29)
        Me.pnConnetiDisconnetti.TabIndex = 121
        '
        'cmdDisconetti
        '
        Me.cmdDisconetti.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmdDisconetti.ImagePath = ""
        Me.cmdDisconetti.ImageText = ""
        Me.cmdDisconetti.Location = New System.Drawing.Point(110, 0)
        Me.cmdDisconetti.Name = "cmdDisconetti"
        Me.cmdDisconetti.NTSContextMenu = Nothing
        Me.cmdDisconetti.Size = New System.Drawing.Size(110, 29)
        Me.cmdDisconetti.TabIndex = 120
        Me.cmdDisconetti.Text = "Disconnetti"
        Me.cmdDisconetti.Visible = False
        '
        'cmdConnetti
        '
        Me.cmdConnetti.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmdConnetti.ImagePath = ""
        Me.cmdConnetti.ImageText = ""
        Me.cmdConnetti.Location = New System.Drawing.Point(0, 0)
        Me.cmdConnetti.Name = "cmdConnetti"
        Me.cmdConnetti.NTSContextMenu = Nothing
        Me.cmdConnetti.Size = New System.Drawing.Size(110, 29)
        Me.cmdConnetti.TabIndex = 119
        Me.cmdConnetti.Text = "Connetti"
        '
        'pnPlaceHolder
        '
        Me.pnPlaceHolder.AllowDrop = True
        Me.pnPlaceHolder.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPlaceHolder.Appearance.Options.UseBackColor = True
        Me.pnPlaceHolder.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPlaceHolder.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnPlaceHolder.Location = New System.Drawing.Point(0, 0)
        Me.pnPlaceHolder.Name = "pnPlaceHolder"
        Me.pnPlaceHolder.NTSActiveTrasparency = False
        Me.pnPlaceHolder.Size = New System.Drawing.Size(443, 29)
        Me.pnPlaceHolder.TabIndex = 120
        '
        'pnFilesDF
        '
        Me.pnFilesDF.AllowDrop = True
        Me.pnFilesDF.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFilesDF.Appearance.Options.UseBackColor = True
        Me.pnFilesDF.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFilesDF.Controls.Add(Me.edLDF)
        Me.pnFilesDF.Controls.Add(Me.lbLDF)
        Me.pnFilesDF.Controls.Add(Me.edMDF)
        Me.pnFilesDF.Controls.Add(Me.lbMDF)
        Me.pnFilesDF.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFilesDF.Location = New System.Drawing.Point(2, 176)
        Me.pnFilesDF.Name = "pnFilesDF"
        Me.pnFilesDF.NTSActiveTrasparency = True
        Me.pnFilesDF.Size = New System.Drawing.Size(828, 56)
        Me.pnFilesDF.TabIndex = 123
        '
        'edLDF
        '
        Me.edLDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLDF.Location = New System.Drawing.Point(90, 30)
        Me.edLDF.Name = "edLDF"
        Me.edLDF.NTSDbField = ""
        Me.edLDF.NTSForzaVisZoom = False
        Me.edLDF.NTSOldValue = ""
        Me.edLDF.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLDF.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLDF.Properties.AutoHeight = False
        Me.edLDF.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLDF.Properties.MaxLength = 65536
        Me.edLDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLDF.Size = New System.Drawing.Size(355, 20)
        Me.edLDF.TabIndex = 127
        '
        'lbLDF
        '
        Me.lbLDF.AutoSize = True
        Me.lbLDF.BackColor = System.Drawing.Color.Transparent
        Me.lbLDF.Location = New System.Drawing.Point(10, 33)
        Me.lbLDF.Name = "lbLDF"
        Me.lbLDF.NTSDbField = ""
        Me.lbLDF.Size = New System.Drawing.Size(44, 13)
        Me.lbLDF.TabIndex = 126
        Me.lbLDF.Text = "File LDF"
        Me.lbLDF.Tooltip = ""
        Me.lbLDF.UseMnemonic = False
        '
        'edMDF
        '
        Me.edMDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMDF.Location = New System.Drawing.Point(90, 4)
        Me.edMDF.Name = "edMDF"
        Me.edMDF.NTSDbField = ""
        Me.edMDF.NTSForzaVisZoom = False
        Me.edMDF.NTSOldValue = ""
        Me.edMDF.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMDF.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMDF.Properties.AutoHeight = False
        Me.edMDF.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edMDF.Properties.MaxLength = 65536
        Me.edMDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMDF.Size = New System.Drawing.Size(355, 20)
        Me.edMDF.TabIndex = 125
        '
        'lbMDF
        '
        Me.lbMDF.AutoSize = True
        Me.lbMDF.BackColor = System.Drawing.Color.Transparent
        Me.lbMDF.Location = New System.Drawing.Point(10, 7)
        Me.lbMDF.Name = "lbMDF"
        Me.lbMDF.NTSDbField = ""
        Me.lbMDF.Size = New System.Drawing.Size(47, 13)
        Me.lbMDF.TabIndex = 124
        Me.lbMDF.Text = "File MDF"
        Me.lbMDF.Tooltip = ""
        Me.lbMDF.UseMnemonic = False
        '
        'pnConnettiDatabase
        '
        Me.pnConnettiDatabase.AllowDrop = True
        Me.pnConnettiDatabase.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnConnettiDatabase.Appearance.Options.UseBackColor = True
        Me.pnConnettiDatabase.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnConnettiDatabase.Controls.Add(Me.pnParamsCreaViewsTabels)
        Me.pnConnettiDatabase.Controls.Add(Me.pnEstremiConnessione)
        Me.pnConnettiDatabase.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnConnettiDatabase.Location = New System.Drawing.Point(2, 20)
        Me.pnConnettiDatabase.Name = "pnConnettiDatabase"
        Me.pnConnettiDatabase.NTSActiveTrasparency = True
        Me.pnConnettiDatabase.Size = New System.Drawing.Size(828, 156)
        Me.pnConnettiDatabase.TabIndex = 122
        '
        'pnParamsCreaViewsTabels
        '
        Me.pnParamsCreaViewsTabels.AllowDrop = True
        Me.pnParamsCreaViewsTabels.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnParamsCreaViewsTabels.Appearance.Options.UseBackColor = True
        Me.pnParamsCreaViewsTabels.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnParamsCreaViewsTabels.Controls.Add(Me.lbSoloDittaDescr)
        Me.pnParamsCreaViewsTabels.Controls.Add(Me.ckSoloArticoliVisibiliDaECommerce)
        Me.pnParamsCreaViewsTabels.Controls.Add(Me.edSoloDitta)
        Me.pnParamsCreaViewsTabels.Controls.Add(Me.lbSoloDitta)
        Me.pnParamsCreaViewsTabels.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnParamsCreaViewsTabels.Enabled = False
        Me.pnParamsCreaViewsTabels.Location = New System.Drawing.Point(321, 0)
        Me.pnParamsCreaViewsTabels.Name = "pnParamsCreaViewsTabels"
        Me.pnParamsCreaViewsTabels.NTSActiveTrasparency = True
        Me.pnParamsCreaViewsTabels.Size = New System.Drawing.Size(523, 156)
        Me.pnParamsCreaViewsTabels.TabIndex = 122
        Me.pnParamsCreaViewsTabels.Visible = False
        '
        'lbSoloDittaDescr
        '
        Me.lbSoloDittaDescr.AutoSize = True
        Me.lbSoloDittaDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbSoloDittaDescr.Location = New System.Drawing.Point(186, 31)
        Me.lbSoloDittaDescr.Name = "lbSoloDittaDescr"
        Me.lbSoloDittaDescr.NTSDbField = ""
        Me.lbSoloDittaDescr.Size = New System.Drawing.Size(313, 13)
        Me.lbSoloDittaDescr.TabIndex = 131
        Me.lbSoloDittaDescr.Text = "(se popolato aggiungerà a tutte le viste il filtro sulla ditta scelta)"
        Me.lbSoloDittaDescr.Tooltip = ""
        Me.lbSoloDittaDescr.UseMnemonic = False
        '
        'ckSoloArticoliVisibiliDaECommerce
        '
        Me.ckSoloArticoliVisibiliDaECommerce.EditValue = True
        Me.ckSoloArticoliVisibiliDaECommerce.Location = New System.Drawing.Point(3, -1)
        Me.ckSoloArticoliVisibiliDaECommerce.Name = "ckSoloArticoliVisibiliDaECommerce"
        Me.ckSoloArticoliVisibiliDaECommerce.NTSCheckValue = "S"
        Me.ckSoloArticoliVisibiliDaECommerce.NTSUnCheckValue = "N"
        Me.ckSoloArticoliVisibiliDaECommerce.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckSoloArticoliVisibiliDaECommerce.Properties.Appearance.Options.UseBackColor = True
        Me.ckSoloArticoliVisibiliDaECommerce.Properties.AutoHeight = False
        Me.ckSoloArticoliVisibiliDaECommerce.Properties.Caption = "Mostra nelle viste solo gli articoli visibili da E-Commerce"
        Me.ckSoloArticoliVisibiliDaECommerce.Size = New System.Drawing.Size(300, 21)
        Me.ckSoloArticoliVisibiliDaECommerce.TabIndex = 128
        '
        'edSoloDitta
        '
        Me.edSoloDitta.Location = New System.Drawing.Point(80, 28)
        Me.edSoloDitta.Name = "edSoloDitta"
        Me.edSoloDitta.NTSDbField = ""
        Me.edSoloDitta.NTSForzaVisZoom = False
        Me.edSoloDitta.NTSOldValue = ""
        Me.edSoloDitta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSoloDitta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSoloDitta.Properties.AutoHeight = False
        Me.edSoloDitta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSoloDitta.Properties.MaxLength = 65536
        Me.edSoloDitta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSoloDitta.Size = New System.Drawing.Size(100, 20)
        Me.edSoloDitta.TabIndex = 130
        '
        'lbSoloDitta
        '
        Me.lbSoloDitta.AutoSize = True
        Me.lbSoloDitta.BackColor = System.Drawing.Color.Transparent
        Me.lbSoloDitta.Location = New System.Drawing.Point(3, 31)
        Me.lbSoloDitta.Name = "lbSoloDitta"
        Me.lbSoloDitta.NTSDbField = ""
        Me.lbSoloDitta.Size = New System.Drawing.Size(52, 13)
        Me.lbSoloDitta.TabIndex = 129
        Me.lbSoloDitta.Text = "Solo ditta"
        Me.lbSoloDitta.Tooltip = ""
        Me.lbSoloDitta.UseMnemonic = False
        '
        'pnEstremiConnessione
        '
        Me.pnEstremiConnessione.AllowDrop = True
        Me.pnEstremiConnessione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnEstremiConnessione.Appearance.Options.UseBackColor = True
        Me.pnEstremiConnessione.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnEstremiConnessione.Controls.Add(Me.lbServerIstanza)
        Me.pnEstremiConnessione.Controls.Add(Me.lbLogin)
        Me.pnEstremiConnessione.Controls.Add(Me.opAutenticazioneIDPassword)
        Me.pnEstremiConnessione.Controls.Add(Me.opAutenticazioneWindows)
        Me.pnEstremiConnessione.Controls.Add(Me.edServerIstanza)
        Me.pnEstremiConnessione.Controls.Add(Me.lbPassword)
        Me.pnEstremiConnessione.Controls.Add(Me.edPassword)
        Me.pnEstremiConnessione.Controls.Add(Me.lbDatabase)
        Me.pnEstremiConnessione.Controls.Add(Me.edDatabase)
        Me.pnEstremiConnessione.Controls.Add(Me.edLogin)
        Me.pnEstremiConnessione.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnEstremiConnessione.Location = New System.Drawing.Point(0, 0)
        Me.pnEstremiConnessione.Name = "pnEstremiConnessione"
        Me.pnEstremiConnessione.NTSActiveTrasparency = True
        Me.pnEstremiConnessione.Size = New System.Drawing.Size(321, 156)
        Me.pnEstremiConnessione.TabIndex = 123
        '
        'lbServerIstanza
        '
        Me.lbServerIstanza.AutoSize = True
        Me.lbServerIstanza.BackColor = System.Drawing.Color.Transparent
        Me.lbServerIstanza.Location = New System.Drawing.Point(10, 4)
        Me.lbServerIstanza.Name = "lbServerIstanza"
        Me.lbServerIstanza.NTSDbField = ""
        Me.lbServerIstanza.Size = New System.Drawing.Size(79, 13)
        Me.lbServerIstanza.TabIndex = 92
        Me.lbServerIstanza.Text = "Server/Istanza"
        Me.lbServerIstanza.Tooltip = ""
        Me.lbServerIstanza.UseMnemonic = False
        '
        'lbLogin
        '
        Me.lbLogin.AutoSize = True
        Me.lbLogin.BackColor = System.Drawing.Color.Transparent
        Me.lbLogin.Location = New System.Drawing.Point(10, 79)
        Me.lbLogin.Name = "lbLogin"
        Me.lbLogin.NTSDbField = ""
        Me.lbLogin.Size = New System.Drawing.Size(46, 13)
        Me.lbLogin.TabIndex = 98
        Me.lbLogin.Text = "Login ID"
        Me.lbLogin.Tooltip = ""
        Me.lbLogin.UseMnemonic = False
        '
        'opAutenticazioneIDPassword
        '
        Me.opAutenticazioneIDPassword.EditValue = True
        Me.opAutenticazioneIDPassword.Location = New System.Drawing.Point(10, 52)
        Me.opAutenticazioneIDPassword.Name = "opAutenticazioneIDPassword"
        Me.opAutenticazioneIDPassword.NTSCheckValue = "S"
        Me.opAutenticazioneIDPassword.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAutenticazioneIDPassword.Properties.Appearance.Options.UseBackColor = True
        Me.opAutenticazioneIDPassword.Properties.AutoHeight = False
        Me.opAutenticazioneIDPassword.Properties.Caption = "Utilizza &autenticazione SQL Server tramite ID e password"
        Me.opAutenticazioneIDPassword.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAutenticazioneIDPassword.Size = New System.Drawing.Size(297, 19)
        Me.opAutenticazioneIDPassword.TabIndex = 121
        '
        'opAutenticazioneWindows
        '
        Me.opAutenticazioneWindows.Location = New System.Drawing.Point(10, 27)
        Me.opAutenticazioneWindows.Name = "opAutenticazioneWindows"
        Me.opAutenticazioneWindows.NTSCheckValue = "S"
        Me.opAutenticazioneWindows.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAutenticazioneWindows.Properties.Appearance.Options.UseBackColor = True
        Me.opAutenticazioneWindows.Properties.AutoHeight = False
        Me.opAutenticazioneWindows.Properties.Caption = "Utilizza autenticazione &Windows integrata"
        Me.opAutenticazioneWindows.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAutenticazioneWindows.Size = New System.Drawing.Size(297, 19)
        Me.opAutenticazioneWindows.TabIndex = 120
        '
        'edServerIstanza
        '
        Me.edServerIstanza.Cursor = System.Windows.Forms.Cursors.Default
        Me.edServerIstanza.Location = New System.Drawing.Point(90, 1)
        Me.edServerIstanza.Name = "edServerIstanza"
        Me.edServerIstanza.NTSDbField = ""
        Me.edServerIstanza.NTSForzaVisZoom = False
        Me.edServerIstanza.NTSOldValue = ""
        Me.edServerIstanza.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edServerIstanza.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edServerIstanza.Properties.AutoHeight = False
        Me.edServerIstanza.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edServerIstanza.Properties.MaxLength = 65536
        Me.edServerIstanza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edServerIstanza.Size = New System.Drawing.Size(217, 20)
        Me.edServerIstanza.TabIndex = 117
        '
        'lbPassword
        '
        Me.lbPassword.AutoSize = True
        Me.lbPassword.BackColor = System.Drawing.Color.Transparent
        Me.lbPassword.Location = New System.Drawing.Point(10, 105)
        Me.lbPassword.Name = "lbPassword"
        Me.lbPassword.NTSDbField = ""
        Me.lbPassword.Size = New System.Drawing.Size(53, 13)
        Me.lbPassword.TabIndex = 101
        Me.lbPassword.Text = "Password"
        Me.lbPassword.Tooltip = ""
        Me.lbPassword.UseMnemonic = False
        '
        'edPassword
        '
        Me.edPassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPassword.Location = New System.Drawing.Point(90, 102)
        Me.edPassword.Name = "edPassword"
        Me.edPassword.NTSDbField = ""
        Me.edPassword.NTSForzaVisZoom = False
        Me.edPassword.NTSOldValue = ""
        Me.edPassword.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPassword.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPassword.Properties.AutoHeight = False
        Me.edPassword.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPassword.Properties.MaxLength = 65536
        Me.edPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.edPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPassword.Size = New System.Drawing.Size(217, 20)
        Me.edPassword.TabIndex = 114
        '
        'lbDatabase
        '
        Me.lbDatabase.AutoSize = True
        Me.lbDatabase.BackColor = System.Drawing.Color.Transparent
        Me.lbDatabase.Location = New System.Drawing.Point(10, 129)
        Me.lbDatabase.Name = "lbDatabase"
        Me.lbDatabase.NTSDbField = ""
        Me.lbDatabase.Size = New System.Drawing.Size(62, 13)
        Me.lbDatabase.TabIndex = 104
        Me.lbDatabase.Text = "DB Transito"
        Me.lbDatabase.Tooltip = ""
        Me.lbDatabase.UseMnemonic = False
        '
        'edDatabase
        '
        Me.edDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatabase.Location = New System.Drawing.Point(90, 126)
        Me.edDatabase.Name = "edDatabase"
        Me.edDatabase.NTSDbField = ""
        Me.edDatabase.NTSForzaVisZoom = False
        Me.edDatabase.NTSOldValue = ""
        Me.edDatabase.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatabase.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatabase.Properties.AutoHeight = False
        Me.edDatabase.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatabase.Properties.MaxLength = 65536
        Me.edDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatabase.Size = New System.Drawing.Size(217, 20)
        Me.edDatabase.TabIndex = 113
        '
        'edLogin
        '
        Me.edLogin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLogin.Location = New System.Drawing.Point(90, 76)
        Me.edLogin.Name = "edLogin"
        Me.edLogin.NTSDbField = ""
        Me.edLogin.NTSForzaVisZoom = False
        Me.edLogin.NTSOldValue = ""
        Me.edLogin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLogin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLogin.Properties.AutoHeight = False
        Me.edLogin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLogin.Properties.MaxLength = 65536
        Me.edLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLogin.Size = New System.Drawing.Size(217, 20)
        Me.edLogin.TabIndex = 115
        '
        'tpGrigliaTabelle
        '
        Me.tpGrigliaTabelle.AllowDrop = True
        Me.tpGrigliaTabelle.Controls.Add(Me.pnScriptError)
        Me.tpGrigliaTabelle.Controls.Add(Me.spSplitterVertical)
        Me.tpGrigliaTabelle.Controls.Add(Me.pnGrid)
        Me.tpGrigliaTabelle.Enable = True
        Me.tpGrigliaTabelle.Name = "tpGrigliaTabelle"
        Me.tpGrigliaTabelle.Size = New System.Drawing.Size(835, 465)
        Me.tpGrigliaTabelle.Text = "Viste/Tabelle"
        '
        'pnScriptError
        '
        Me.pnScriptError.AllowDrop = True
        Me.pnScriptError.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnScriptError.Appearance.Options.UseBackColor = True
        Me.pnScriptError.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnScriptError.Controls.Add(Me.edScript)
        Me.pnScriptError.Controls.Add(Me.spSplitterHorizontal)
        Me.pnScriptError.Controls.Add(Me.edError)
        Me.pnScriptError.Controls.Add(Me.fmLegendaColori)
        Me.pnScriptError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnScriptError.Location = New System.Drawing.Point(376, 0)
        Me.pnScriptError.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnScriptError.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnScriptError.Name = "pnScriptError"
        Me.pnScriptError.NTSActiveTrasparency = True
        Me.pnScriptError.Size = New System.Drawing.Size(459, 465)
        Me.pnScriptError.TabIndex = 3
        Me.pnScriptError.Text = "NtsPanel1"
        '
        'edScript
        '
        Me.edScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edScript.Location = New System.Drawing.Point(0, 68)
        Me.edScript.Name = "edScript"
        Me.edScript.NTSDbField = ""
        Me.edScript.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edScript.Size = New System.Drawing.Size(459, 243)
        Me.edScript.TabIndex = 1
        '
        'spSplitterHorizontal
        '
        Me.spSplitterHorizontal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.spSplitterHorizontal.Location = New System.Drawing.Point(0, 311)
        Me.spSplitterHorizontal.Name = "spSplitterHorizontal"
        Me.spSplitterHorizontal.Size = New System.Drawing.Size(459, 5)
        Me.spSplitterHorizontal.TabIndex = 3
        Me.spSplitterHorizontal.TabStop = False
        '
        'edError
        '
        Me.edError.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.edError.Enabled = False
        Me.edError.Location = New System.Drawing.Point(0, 316)
        Me.edError.Name = "edError"
        Me.edError.NTSDbField = ""
        Me.edError.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edError.Size = New System.Drawing.Size(459, 149)
        Me.edError.TabIndex = 2
        '
        'fmLegendaColori
        '
        Me.fmLegendaColori.AllowDrop = True
        Me.fmLegendaColori.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmLegendaColori.Appearance.Options.UseBackColor = True
        Me.fmLegendaColori.Controls.Add(Me.lbQtaNonZeroDescr)
        Me.fmLegendaColori.Controls.Add(Me.lbQtaNonZeroColor)
        Me.fmLegendaColori.Controls.Add(Me.lbCreateDescr)
        Me.fmLegendaColori.Controls.Add(Me.lbCreateColor)
        Me.fmLegendaColori.Controls.Add(Me.lbAttenzioneDescr)
        Me.fmLegendaColori.Controls.Add(Me.lbAttenzioneColor)
        Me.fmLegendaColori.Controls.Add(Me.lbNoCreateDescr)
        Me.fmLegendaColori.Controls.Add(Me.lbNoCreateColor)
        Me.fmLegendaColori.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmLegendaColori.Dock = System.Windows.Forms.DockStyle.Top
        Me.fmLegendaColori.Location = New System.Drawing.Point(0, 0)
        Me.fmLegendaColori.Name = "fmLegendaColori"
        Me.fmLegendaColori.Size = New System.Drawing.Size(459, 68)
        Me.fmLegendaColori.TabIndex = 97
        Me.fmLegendaColori.Text = "Legenda colori griglie"
        '
        'lbQtaNonZeroDescr
        '
        Me.lbQtaNonZeroDescr.AutoSize = True
        Me.lbQtaNonZeroDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbQtaNonZeroDescr.Location = New System.Drawing.Point(217, 43)
        Me.lbQtaNonZeroDescr.Name = "lbQtaNonZeroDescr"
        Me.lbQtaNonZeroDescr.NTSDbField = ""
        Me.lbQtaNonZeroDescr.Size = New System.Drawing.Size(193, 13)
        Me.lbQtaNonZeroDescr.TabIndex = 7
        Me.lbQtaNonZeroDescr.Text = "View esiste con lo script pers./obsoleto"
        Me.lbQtaNonZeroDescr.Tooltip = ""
        Me.lbQtaNonZeroDescr.UseMnemonic = False
        '
        'lbQtaNonZeroColor
        '
        Me.lbQtaNonZeroColor.BackColor = System.Drawing.Color.LightSeaGreen
        Me.lbQtaNonZeroColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbQtaNonZeroColor.ForeColor = System.Drawing.Color.Black
        Me.lbQtaNonZeroColor.Location = New System.Drawing.Point(184, 41)
        Me.lbQtaNonZeroColor.Name = "lbQtaNonZeroColor"
        Me.lbQtaNonZeroColor.NTSDbField = ""
        Me.lbQtaNonZeroColor.Size = New System.Drawing.Size(31, 17)
        Me.lbQtaNonZeroColor.TabIndex = 6
        Me.lbQtaNonZeroColor.Tooltip = ""
        Me.lbQtaNonZeroColor.UseMnemonic = False
        '
        'lbCreateDescr
        '
        Me.lbCreateDescr.AutoSize = True
        Me.lbCreateDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbCreateDescr.Location = New System.Drawing.Point(217, 23)
        Me.lbCreateDescr.Name = "lbCreateDescr"
        Me.lbCreateDescr.NTSDbField = ""
        Me.lbCreateDescr.Size = New System.Drawing.Size(204, 13)
        Me.lbCreateDescr.TabIndex = 5
        Me.lbCreateDescr.Text = "Tabella/View esiste con lo script standard"
        Me.lbCreateDescr.Tooltip = ""
        Me.lbCreateDescr.UseMnemonic = False
        '
        'lbCreateColor
        '
        Me.lbCreateColor.BackColor = System.Drawing.Color.LimeGreen
        Me.lbCreateColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbCreateColor.ForeColor = System.Drawing.Color.Black
        Me.lbCreateColor.Location = New System.Drawing.Point(184, 21)
        Me.lbCreateColor.Name = "lbCreateColor"
        Me.lbCreateColor.NTSDbField = ""
        Me.lbCreateColor.Size = New System.Drawing.Size(31, 17)
        Me.lbCreateColor.TabIndex = 4
        Me.lbCreateColor.Tooltip = ""
        Me.lbCreateColor.UseMnemonic = False
        '
        'lbAttenzioneDescr
        '
        Me.lbAttenzioneDescr.AutoSize = True
        Me.lbAttenzioneDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbAttenzioneDescr.Location = New System.Drawing.Point(39, 43)
        Me.lbAttenzioneDescr.Name = "lbAttenzioneDescr"
        Me.lbAttenzioneDescr.NTSDbField = ""
        Me.lbAttenzioneDescr.Size = New System.Drawing.Size(138, 13)
        Me.lbAttenzioneDescr.TabIndex = 3
        Me.lbAttenzioneDescr.Text = "Errore durante la creazione"
        Me.lbAttenzioneDescr.Tooltip = ""
        Me.lbAttenzioneDescr.UseMnemonic = False
        '
        'lbAttenzioneColor
        '
        Me.lbAttenzioneColor.BackColor = System.Drawing.Color.Coral
        Me.lbAttenzioneColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbAttenzioneColor.ForeColor = System.Drawing.Color.Black
        Me.lbAttenzioneColor.Location = New System.Drawing.Point(6, 41)
        Me.lbAttenzioneColor.Name = "lbAttenzioneColor"
        Me.lbAttenzioneColor.NTSDbField = ""
        Me.lbAttenzioneColor.Size = New System.Drawing.Size(31, 17)
        Me.lbAttenzioneColor.TabIndex = 2
        Me.lbAttenzioneColor.Tooltip = ""
        Me.lbAttenzioneColor.UseMnemonic = False
        '
        'lbNoCreateDescr
        '
        Me.lbNoCreateDescr.AutoSize = True
        Me.lbNoCreateDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbNoCreateDescr.Location = New System.Drawing.Point(39, 23)
        Me.lbNoCreateDescr.Name = "lbNoCreateDescr"
        Me.lbNoCreateDescr.NTSDbField = ""
        Me.lbNoCreateDescr.Size = New System.Drawing.Size(128, 13)
        Me.lbNoCreateDescr.TabIndex = 1
        Me.lbNoCreateDescr.Text = "Tabella/View non è esiste"
        Me.lbNoCreateDescr.Tooltip = ""
        Me.lbNoCreateDescr.UseMnemonic = False
        '
        'lbNoCreateColor
        '
        Me.lbNoCreateColor.BackColor = System.Drawing.Color.White
        Me.lbNoCreateColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbNoCreateColor.ForeColor = System.Drawing.Color.Black
        Me.lbNoCreateColor.Location = New System.Drawing.Point(6, 21)
        Me.lbNoCreateColor.Name = "lbNoCreateColor"
        Me.lbNoCreateColor.NTSDbField = ""
        Me.lbNoCreateColor.Size = New System.Drawing.Size(31, 17)
        Me.lbNoCreateColor.TabIndex = 0
        Me.lbNoCreateColor.Tooltip = ""
        Me.lbNoCreateColor.UseMnemonic = False
        '
        'spSplitterVertical
        '
        Me.spSplitterVertical.Location = New System.Drawing.Point(371, 0)
        Me.spSplitterVertical.Name = "spSplitterVertical"
        Me.spSplitterVertical.Size = New System.Drawing.Size(5, 465)
        Me.spSplitterVertical.TabIndex = 4
        Me.spSplitterVertical.TabStop = False
        '
        'pnGrid
        '
        Me.pnGrid.AllowDrop = True
        Me.pnGrid.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGrid.Appearance.Options.UseBackColor = True
        Me.pnGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGrid.Controls.Add(Me.grCrdb)
        Me.pnGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnGrid.Location = New System.Drawing.Point(0, 0)
        Me.pnGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGrid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.NTSActiveTrasparency = True
        Me.pnGrid.Size = New System.Drawing.Size(371, 465)
        Me.pnGrid.TabIndex = 2
        '
        'grCrdb
        '
        Me.grCrdb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grCrdb.EmbeddedNavigator.Name = ""
        Me.grCrdb.Location = New System.Drawing.Point(0, 0)
        Me.grCrdb.MainView = Me.grvCrdb
        Me.grCrdb.Name = "grCrdb"
        Me.grCrdb.Size = New System.Drawing.Size(371, 465)
        Me.grCrdb.TabIndex = 0
        Me.grCrdb.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCrdb})
        '
        'grvCrdb
        '
        Me.grvCrdb.ActiveFilterEnabled = False
        Me.grvCrdb.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_sel, Me.xx_tabella, Me.xx_descr, Me.xx_script, Me.xx_exist})
        Me.grvCrdb.Enabled = True
        Me.grvCrdb.GridControl = Me.grCrdb
        Me.grvCrdb.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvCrdb.MinRowHeight = 14
        Me.grvCrdb.Name = "grvCrdb"
        Me.grvCrdb.NTSAllowDelete = True
        Me.grvCrdb.NTSAllowInsert = True
        Me.grvCrdb.NTSAllowUpdate = True
        Me.grvCrdb.NTSMenuContext = Nothing
        Me.grvCrdb.OptionsCustomization.AllowRowSizing = True
        Me.grvCrdb.OptionsFilter.AllowFilterEditor = False
        Me.grvCrdb.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCrdb.OptionsNavigation.UseTabKey = False
        Me.grvCrdb.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCrdb.OptionsView.ColumnAutoWidth = False
        Me.grvCrdb.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCrdb.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvCrdb.OptionsView.ShowGroupPanel = False
        Me.grvCrdb.RowHeight = 14
        '
        'xx_sel
        '
        Me.xx_sel.AppearanceCell.Options.UseBackColor = True
        Me.xx_sel.AppearanceCell.Options.UseTextOptions = True
        Me.xx_sel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_sel.Caption = "Sel."
        Me.xx_sel.Enabled = True
        Me.xx_sel.FieldName = "xx_sel"
        Me.xx_sel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_sel.Name = "xx_sel"
        Me.xx_sel.NTSRepositoryComboBox = Nothing
        Me.xx_sel.NTSRepositoryItemCheck = Nothing
        Me.xx_sel.NTSRepositoryItemMemo = Nothing
        Me.xx_sel.NTSRepositoryItemText = Nothing
        Me.xx_sel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_sel.OptionsFilter.AllowFilter = False
        Me.xx_sel.Visible = True
        Me.xx_sel.VisibleIndex = 0
        '
        'xx_tabella
        '
        Me.xx_tabella.AppearanceCell.Options.UseBackColor = True
        Me.xx_tabella.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tabella.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tabella.Caption = "Nome tabella"
        Me.xx_tabella.Enabled = False
        Me.xx_tabella.FieldName = "xx_tabella"
        Me.xx_tabella.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tabella.Name = "xx_tabella"
        Me.xx_tabella.NTSRepositoryComboBox = Nothing
        Me.xx_tabella.NTSRepositoryItemCheck = Nothing
        Me.xx_tabella.NTSRepositoryItemMemo = Nothing
        Me.xx_tabella.NTSRepositoryItemText = Nothing
        Me.xx_tabella.OptionsColumn.AllowEdit = False
        Me.xx_tabella.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tabella.OptionsColumn.ReadOnly = True
        Me.xx_tabella.OptionsFilter.AllowFilter = False
        Me.xx_tabella.Visible = True
        Me.xx_tabella.VisibleIndex = 1
        '
        'xx_descr
        '
        Me.xx_descr.AppearanceCell.Options.UseBackColor = True
        Me.xx_descr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descr.Caption = "Descrizione"
        Me.xx_descr.Enabled = False
        Me.xx_descr.FieldName = "xx_descr"
        Me.xx_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descr.Name = "xx_descr"
        Me.xx_descr.NTSRepositoryComboBox = Nothing
        Me.xx_descr.NTSRepositoryItemCheck = Nothing
        Me.xx_descr.NTSRepositoryItemMemo = Nothing
        Me.xx_descr.NTSRepositoryItemText = Nothing
        Me.xx_descr.OptionsColumn.AllowEdit = False
        Me.xx_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_descr.OptionsColumn.ReadOnly = True
        Me.xx_descr.OptionsFilter.AllowFilter = False
        Me.xx_descr.Visible = True
        Me.xx_descr.VisibleIndex = 2
        Me.xx_descr.Width = 200
        '
        'xx_script
        '
        Me.xx_script.AppearanceCell.Options.UseBackColor = True
        Me.xx_script.AppearanceCell.Options.UseTextOptions = True
        Me.xx_script.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_script.Caption = "Script"
        Me.xx_script.Enabled = False
        Me.xx_script.FieldName = "xx_script"
        Me.xx_script.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_script.Name = "xx_script"
        Me.xx_script.NTSRepositoryComboBox = Nothing
        Me.xx_script.NTSRepositoryItemCheck = Nothing
        Me.xx_script.NTSRepositoryItemMemo = Nothing
        Me.xx_script.NTSRepositoryItemText = Nothing
        Me.xx_script.OptionsColumn.AllowEdit = False
        Me.xx_script.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_script.OptionsColumn.ReadOnly = True
        Me.xx_script.OptionsFilter.AllowFilter = False
        '
        'xx_exist
        '
        Me.xx_exist.AppearanceCell.Options.UseBackColor = True
        Me.xx_exist.AppearanceCell.Options.UseTextOptions = True
        Me.xx_exist.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_exist.Caption = "Esiste"
        Me.xx_exist.Enabled = False
        Me.xx_exist.FieldName = "xx_exist"
        Me.xx_exist.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_exist.Name = "xx_exist"
        Me.xx_exist.NTSRepositoryComboBox = Nothing
        Me.xx_exist.NTSRepositoryItemCheck = Nothing
        Me.xx_exist.NTSRepositoryItemMemo = Nothing
        Me.xx_exist.NTSRepositoryItemText = Nothing
        Me.xx_exist.OptionsColumn.AllowEdit = False
        Me.xx_exist.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_exist.OptionsColumn.ReadOnly = True
        Me.xx_exist.OptionsFilter.AllowFilter = False
        '
        'FRMECCRDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(844, 525)
        Me.Controls.Add(Me.tsCrdb)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMECCRDB"
        Me.Text = "GESTIONE DATABASE DI TRANSITO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ntsMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsCrdb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsCrdb.ResumeLayout(False)
        Me.tpConnessione.ResumeLayout(False)
        CType(Me.pnMainConn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMainConn.ResumeLayout(False)
        CType(Me.pnCrea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCrea.ResumeLayout(False)
        CType(Me.pnDBBus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDBBus.ResumeLayout(False)
        CType(Me.fmDBBus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDBBus.ResumeLayout(False)
        CType(Me.pnBusLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBusLogin.ResumeLayout(False)
        Me.pnBusLogin.PerformLayout()
        CType(Me.edBusPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edBusLogin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDbTransito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDbTransito.ResumeLayout(False)
        CType(Me.fmDBTransito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDBTransito.ResumeLayout(False)
        CType(Me.pnConnetti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnConnetti.ResumeLayout(False)
        CType(Me.pnConnetiDisconnetti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnConnetiDisconnetti.ResumeLayout(False)
        CType(Me.pnPlaceHolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFilesDF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFilesDF.ResumeLayout(False)
        Me.pnFilesDF.PerformLayout()
        CType(Me.edLDF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMDF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnConnettiDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnConnettiDatabase.ResumeLayout(False)
        CType(Me.pnParamsCreaViewsTabels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnParamsCreaViewsTabels.ResumeLayout(False)
        Me.pnParamsCreaViewsTabels.PerformLayout()
        CType(Me.ckSoloArticoliVisibiliDaECommerce.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSoloDitta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnEstremiConnessione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnEstremiConnessione.ResumeLayout(False)
        Me.pnEstremiConnessione.PerformLayout()
        CType(Me.opAutenticazioneIDPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAutenticazioneWindows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edServerIstanza.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatabase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLogin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpGrigliaTabelle.ResumeLayout(False)
        CType(Me.pnScriptError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnScriptError.ResumeLayout(False)
        CType(Me.edScript.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edError.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmLegendaColori, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmLegendaColori.ResumeLayout(False)
        Me.fmLegendaColori.PerformLayout()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        CType(Me.grCrdb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCrdb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
