Partial Class FRMCSGRA1
  Inherits FRM__CHIL
  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.  
  'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCSGRA1))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnTop = New SytaVan.NTSPanel
        Me.cmdVisualizza = New SytaVan.NTSButton
        Me.fmLead = New SytaVan.NTSGroupBox
        Me.lbProv = New SytaVan.NTSLabel
        Me.lbCitta = New SytaVan.NTSLabel
        Me.lbDescr1 = New SytaVan.NTSLabel
        Me.cmdLead = New SytaVan.NTSButton
        Me.edProv = New SytaVan.NTSTextBoxStr
        Me.edCitta = New SytaVan.NTSTextBoxStr
        Me.lbCap = New SytaVan.NTSLabel
        Me.edCap = New SytaVan.NTSTextBoxStr
        Me.lbIndir = New SytaVan.NTSLabel
        Me.lbCodlead = New SytaVan.NTSLabel
        Me.edIndir = New SytaVan.NTSTextBoxStr
        Me.edDescr1 = New SytaVan.NTSTextBoxStr
        Me.edCodlead = New SytaVan.NTSTextBoxNum
        Me.lbData = New SytaVan.NTSLabel
        Me.edData = New SytaVan.NTSTextBoxData
        Me.lbTtitolo = New SytaVan.NTSLabel
        Me.edTitolo = New SytaVan.NTSTextBoxStr
        Me.grGraa = New SytaVan.NTSGrid
        Me.grvGraa = New SytaVan.NTSGridView
        Me.codditt = New SytaVan.NTSGridColumn
        Me.op_codlead = New SytaVan.NTSGridColumn
        Me.le_descr1 = New SytaVan.NTSGridColumn
        Me.op_codchia = New SytaVan.NTSGridColumn
        Me.op_datchia = New SytaVan.NTSGridColumn
        Me.xx_ora = New SytaVan.NTSGridColumn
        Me.op_orachia = New SytaVan.NTSGridColumn
        Me.op_oggetto = New SytaVan.NTSGridColumn
        Me.op_opricc = New SytaVan.NTSGridColumn
        Me.xx_opricc = New SytaVan.NTSGridColumn
        Me.op_codtchi = New SytaVan.NTSGridColumn
        Me.tb_destchi = New SytaVan.NTSGridColumn
        Me.op_codperv = New SytaVan.NTSGridColumn
        Me.tb_desperv = New SytaVan.NTSGridColumn
        Me.op_codart = New SytaVan.NTSGridColumn
        Me.ar_descr = New SytaVan.NTSGridColumn
        Me.op_matric1 = New SytaVan.NTSGridColumn
        Me.op_prior = New SytaVan.NTSGridColumn
        Me.op_status = New SytaVan.NTSGridColumn
        Me.op_datscad = New SytaVan.NTSGridColumn
        Me.xx_orascad = New SytaVan.NTSGridColumn
        Me.op_orascad = New SytaVan.NTSGridColumn
        Me.op_assegnato = New SytaVan.NTSGridColumn
        Me.op_opinc = New SytaVan.NTSGridColumn
        Me.xx_opinc = New SytaVan.NTSGridColumn
        Me.op_codprob = New SytaVan.NTSGridColumn
        Me.tb_desprob = New SytaVan.NTSGridColumn
        Me.op_apcomm = New SytaVan.NTSGridColumn
        Me.op_commeca = New SytaVan.NTSGridColumn
        Me.co_descr1 = New SytaVan.NTSGridColumn
        Me.op_numcontr = New SytaVan.NTSGridColumn
        Me.op_idprepag = New SytaVan.NTSGridColumn
        Me.op_respcl = New SytaVan.NTSGridColumn
        Me.xx_respcl = New SytaVan.NTSGridColumn
        Me.op_persona = New SytaVan.NTSGridColumn
        Me.op_opresp = New SytaVan.NTSGridColumn
        Me.xx_opresp = New SytaVan.NTSGridColumn
        Me.op_codmsos = New SytaVan.NTSGridColumn
        Me.tb_desmsos = New SytaVan.NTSGridColumn
        Me.op_datchiu = New SytaVan.NTSGridColumn
        Me.xx_orachiu = New SytaVan.NTSGridColumn
        Me.op_orachiu = New SytaVan.NTSGridColumn
        Me.op_contofat = New SytaVan.NTSGridColumn
        Me.xx_descontofat = New SytaVan.NTSGridColumn
        Me.op_contofatf = New SytaVan.NTSGridColumn
        Me.xx_descontofatf = New SytaVan.NTSGridColumn
        Me.op_codcena = New SytaVan.NTSGridColumn
        Me.tb_descena = New SytaVan.NTSGridColumn
        Me.op_codcfam = New SytaVan.NTSGridColumn
        Me.tb_descfam = New SytaVan.NTSGridColumn
        Me.op_rma = New SytaVan.NTSGridColumn
        Me.op_arrmat = New SytaVan.NTSGridColumn
        Me.op_restmat = New SytaVan.NTSGridColumn
        Me.op_note = New SytaVan.NTSGridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.fmLead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmLead.SuspendLayout()
        CType(Me.edProv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCitta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCap.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edIndir.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDescr1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodlead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTitolo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grGraa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvGraa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Image = CType(resources.GetObject("frmPopup.Appearance.Image"), System.Drawing.Image)
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        Me.frmPopup.ClientSize = New System.Drawing.Size(77, 21)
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbZoom, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti})
        Me.NtsBarManager1.MaxItemId = 16
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbZoom, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = False
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 14
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = False
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 9
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 10
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.cmdVisualizza)
        Me.pnTop.Controls.Add(Me.fmLead)
        Me.pnTop.Controls.Add(Me.lbData)
        Me.pnTop.Controls.Add(Me.edData)
        Me.pnTop.Controls.Add(Me.lbTtitolo)
        Me.pnTop.Controls.Add(Me.edTitolo)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 30)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(800, 163)
        Me.pnTop.TabIndex = 4
        Me.pnTop.Text = "NtsPanel1"
        '
        'cmdVisualizza
        '
        Me.cmdVisualizza.ImagePath = ""
        Me.cmdVisualizza.ImageText = ""
        Me.cmdVisualizza.Location = New System.Drawing.Point(604, 30)
        Me.cmdVisualizza.Name = "cmdVisualizza"
        Me.cmdVisualizza.NTSContextMenu = Nothing
        Me.cmdVisualizza.Size = New System.Drawing.Size(184, 23)
        Me.cmdVisualizza.TabIndex = 11
        Me.cmdVisualizza.Text = "&Visualizza dettaglio..."
        '
        'fmLead
        '
        Me.fmLead.AllowDrop = True
        Me.fmLead.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmLead.Appearance.Options.UseBackColor = True
        Me.fmLead.Controls.Add(Me.lbProv)
        Me.fmLead.Controls.Add(Me.lbCitta)
        Me.fmLead.Controls.Add(Me.lbDescr1)
        Me.fmLead.Controls.Add(Me.cmdLead)
        Me.fmLead.Controls.Add(Me.edProv)
        Me.fmLead.Controls.Add(Me.edCitta)
        Me.fmLead.Controls.Add(Me.lbCap)
        Me.fmLead.Controls.Add(Me.edCap)
        Me.fmLead.Controls.Add(Me.lbIndir)
        Me.fmLead.Controls.Add(Me.lbCodlead)
        Me.fmLead.Controls.Add(Me.edIndir)
        Me.fmLead.Controls.Add(Me.edDescr1)
        Me.fmLead.Controls.Add(Me.edCodlead)
        Me.fmLead.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmLead.Location = New System.Drawing.Point(12, 56)
        Me.fmLead.Name = "fmLead"
        Me.fmLead.Size = New System.Drawing.Size(776, 100)
        Me.fmLead.TabIndex = 4
        Me.fmLead.Text = " Dati Lead (riga corrente):"
        '
        'lbProv
        '
        Me.lbProv.AutoSize = True
        Me.lbProv.BackColor = System.Drawing.Color.Transparent
        Me.lbProv.Location = New System.Drawing.Point(572, 74)
        Me.lbProv.Name = "lbProv"
        Me.lbProv.NTSDbField = ""
        Me.lbProv.Size = New System.Drawing.Size(14, 13)
        Me.lbProv.TabIndex = 13
        Me.lbProv.Text = "/ "
        Me.lbProv.Tooltip = ""
        Me.lbProv.UseMnemonic = False
        '
        'lbCitta
        '
        Me.lbCitta.AutoSize = True
        Me.lbCitta.BackColor = System.Drawing.Color.Transparent
        Me.lbCitta.Location = New System.Drawing.Point(238, 74)
        Me.lbCitta.Name = "lbCitta"
        Me.lbCitta.NTSDbField = ""
        Me.lbCitta.Size = New System.Drawing.Size(14, 13)
        Me.lbCitta.TabIndex = 12
        Me.lbCitta.Text = "/ "
        Me.lbCitta.Tooltip = ""
        Me.lbCitta.UseMnemonic = False
        '
        'lbDescr1
        '
        Me.lbDescr1.AutoSize = True
        Me.lbDescr1.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr1.Location = New System.Drawing.Point(238, 26)
        Me.lbDescr1.Name = "lbDescr1"
        Me.lbDescr1.NTSDbField = ""
        Me.lbDescr1.Size = New System.Drawing.Size(14, 13)
        Me.lbDescr1.TabIndex = 11
        Me.lbDescr1.Text = "/ "
        Me.lbDescr1.Tooltip = ""
        Me.lbDescr1.UseMnemonic = False
        '
        'cmdLead
        '
        Me.cmdLead.ImagePath = ""
        Me.cmdLead.ImageText = ""
        Me.cmdLead.Location = New System.Drawing.Point(673, 68)
        Me.cmdLead.Name = "cmdLead"
        Me.cmdLead.NTSContextMenu = Nothing
        Me.cmdLead.Size = New System.Drawing.Size(98, 23)
        Me.cmdLead.TabIndex = 10
        Me.cmdLead.Text = "Dati &Lead..."
        '
        'edProv
        '
        Me.edProv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edProv.Location = New System.Drawing.Point(592, 71)
        Me.edProv.Name = "edProv"
        Me.edProv.NTSDbField = ""
        Me.edProv.NTSForzaVisZoom = False
        Me.edProv.NTSOldValue = ""
        Me.edProv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edProv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edProv.Properties.AutoHeight = False
        Me.edProv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edProv.Properties.MaxLength = 65536
        Me.edProv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edProv.Size = New System.Drawing.Size(75, 20)
        Me.edProv.TabIndex = 9
        '
        'edCitta
        '
        Me.edCitta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCitta.Location = New System.Drawing.Point(267, 71)
        Me.edCitta.Name = "edCitta"
        Me.edCitta.NTSDbField = ""
        Me.edCitta.NTSForzaVisZoom = False
        Me.edCitta.NTSOldValue = ""
        Me.edCitta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCitta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCitta.Properties.AutoHeight = False
        Me.edCitta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCitta.Properties.MaxLength = 65536
        Me.edCitta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCitta.Size = New System.Drawing.Size(288, 20)
        Me.edCitta.TabIndex = 8
        '
        'lbCap
        '
        Me.lbCap.AutoSize = True
        Me.lbCap.BackColor = System.Drawing.Color.Transparent
        Me.lbCap.Location = New System.Drawing.Point(5, 74)
        Me.lbCap.Name = "lbCap"
        Me.lbCap.NTSDbField = ""
        Me.lbCap.Size = New System.Drawing.Size(96, 13)
        Me.lbCap.TabIndex = 7
        Me.lbCap.Text = "CAP / Città / Prov."
        Me.lbCap.Tooltip = ""
        Me.lbCap.UseMnemonic = False
        '
        'edCap
        '
        Me.edCap.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCap.Location = New System.Drawing.Point(127, 71)
        Me.edCap.Name = "edCap"
        Me.edCap.NTSDbField = ""
        Me.edCap.NTSForzaVisZoom = False
        Me.edCap.NTSOldValue = ""
        Me.edCap.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCap.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCap.Properties.AutoHeight = False
        Me.edCap.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCap.Properties.MaxLength = 65536
        Me.edCap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCap.Size = New System.Drawing.Size(100, 20)
        Me.edCap.TabIndex = 6
        '
        'lbIndir
        '
        Me.lbIndir.AutoSize = True
        Me.lbIndir.BackColor = System.Drawing.Color.Transparent
        Me.lbIndir.Location = New System.Drawing.Point(5, 50)
        Me.lbIndir.Name = "lbIndir"
        Me.lbIndir.NTSDbField = ""
        Me.lbIndir.Size = New System.Drawing.Size(47, 13)
        Me.lbIndir.TabIndex = 5
        Me.lbIndir.Text = "Indirizzo"
        Me.lbIndir.Tooltip = ""
        Me.lbIndir.UseMnemonic = False
        '
        'lbCodlead
        '
        Me.lbCodlead.AutoSize = True
        Me.lbCodlead.BackColor = System.Drawing.Color.Transparent
        Me.lbCodlead.Location = New System.Drawing.Point(5, 26)
        Me.lbCodlead.Name = "lbCodlead"
        Me.lbCodlead.NTSDbField = ""
        Me.lbCodlead.Size = New System.Drawing.Size(102, 13)
        Me.lbCodlead.TabIndex = 4
        Me.lbCodlead.Text = "ID / Ragione sociale"
        Me.lbCodlead.Tooltip = ""
        Me.lbCodlead.UseMnemonic = False
        '
        'edIndir
        '
        Me.edIndir.Cursor = System.Windows.Forms.Cursors.Default
        Me.edIndir.Location = New System.Drawing.Point(127, 47)
        Me.edIndir.Name = "edIndir"
        Me.edIndir.NTSDbField = ""
        Me.edIndir.NTSForzaVisZoom = False
        Me.edIndir.NTSOldValue = ""
        Me.edIndir.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edIndir.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edIndir.Properties.AutoHeight = False
        Me.edIndir.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edIndir.Properties.MaxLength = 65536
        Me.edIndir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edIndir.Size = New System.Drawing.Size(644, 20)
        Me.edIndir.TabIndex = 2
        '
        'edDescr1
        '
        Me.edDescr1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDescr1.Location = New System.Drawing.Point(267, 23)
        Me.edDescr1.Name = "edDescr1"
        Me.edDescr1.NTSDbField = ""
        Me.edDescr1.NTSForzaVisZoom = False
        Me.edDescr1.NTSOldValue = ""
        Me.edDescr1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescr1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescr1.Properties.AutoHeight = False
        Me.edDescr1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDescr1.Properties.MaxLength = 65536
        Me.edDescr1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescr1.Size = New System.Drawing.Size(504, 20)
        Me.edDescr1.TabIndex = 1
        '
        'edCodlead
        '
        Me.edCodlead.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodlead.Location = New System.Drawing.Point(127, 23)
        Me.edCodlead.Name = "edCodlead"
        Me.edCodlead.NTSDbField = ""
        Me.edCodlead.NTSFormat = "0"
        Me.edCodlead.NTSForzaVisZoom = False
        Me.edCodlead.NTSOldValue = ""
        Me.edCodlead.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodlead.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodlead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodlead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodlead.Properties.AutoHeight = False
        Me.edCodlead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodlead.Properties.MaxLength = 65536
        Me.edCodlead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodlead.Size = New System.Drawing.Size(100, 20)
        Me.edCodlead.TabIndex = 0
        '
        'lbData
        '
        Me.lbData.AutoSize = True
        Me.lbData.BackColor = System.Drawing.Color.Transparent
        Me.lbData.Location = New System.Drawing.Point(12, 33)
        Me.lbData.Name = "lbData"
        Me.lbData.NTSDbField = ""
        Me.lbData.Size = New System.Drawing.Size(79, 13)
        Me.lbData.TabIndex = 3
        Me.lbData.Text = "Data di stampa"
        Me.lbData.Tooltip = ""
        Me.lbData.UseMnemonic = False
        '
        'edData
        '
        Me.edData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edData.Location = New System.Drawing.Point(97, 30)
        Me.edData.Name = "edData"
        Me.edData.NTSDbField = ""
        Me.edData.NTSForzaVisZoom = False
        Me.edData.NTSOldValue = ""
        Me.edData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edData.Properties.AutoHeight = False
        Me.edData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edData.Properties.MaxLength = 65536
        Me.edData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edData.Size = New System.Drawing.Size(100, 20)
        Me.edData.TabIndex = 2
        '
        'lbTtitolo
        '
        Me.lbTtitolo.AutoSize = True
        Me.lbTtitolo.BackColor = System.Drawing.Color.Transparent
        Me.lbTtitolo.Location = New System.Drawing.Point(12, 9)
        Me.lbTtitolo.Name = "lbTtitolo"
        Me.lbTtitolo.NTSDbField = ""
        Me.lbTtitolo.Size = New System.Drawing.Size(71, 13)
        Me.lbTtitolo.TabIndex = 1
        Me.lbTtitolo.Text = "Titolo stampa"
        Me.lbTtitolo.Tooltip = ""
        Me.lbTtitolo.UseMnemonic = False
        '
        'edTitolo
        '
        Me.edTitolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTitolo.Location = New System.Drawing.Point(97, 6)
        Me.edTitolo.Name = "edTitolo"
        Me.edTitolo.NTSDbField = ""
        Me.edTitolo.NTSForzaVisZoom = False
        Me.edTitolo.NTSOldValue = ""
        Me.edTitolo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTitolo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTitolo.Properties.AutoHeight = False
        Me.edTitolo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTitolo.Properties.MaxLength = 65536
        Me.edTitolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTitolo.Size = New System.Drawing.Size(691, 20)
        Me.edTitolo.TabIndex = 0
        '
        'grGraa
        '
        Me.grGraa.Dock = System.Windows.Forms.DockStyle.Fill
        '
        '
        '
        Me.grGraa.EmbeddedNavigator.Name = ""
        Me.grGraa.Location = New System.Drawing.Point(0, 193)
        Me.grGraa.MainView = Me.grvGraa
        Me.grGraa.Name = "grGraa"
        Me.grGraa.Size = New System.Drawing.Size(800, 379)
        Me.grGraa.TabIndex = 5
        Me.grGraa.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvGraa})
        '
        'grvGraa
        '
        Me.grvGraa.ActiveFilterEnabled = False
        Me.grvGraa.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.op_codlead, Me.le_descr1, Me.op_codchia, Me.op_datchia, Me.xx_ora, Me.op_orachia, Me.op_oggetto, Me.op_opricc, Me.xx_opricc, Me.op_codtchi, Me.tb_destchi, Me.op_codperv, Me.tb_desperv, Me.op_codart, Me.ar_descr, Me.op_matric1, Me.op_prior, Me.op_status, Me.op_datscad, Me.xx_orascad, Me.op_orascad, Me.op_assegnato, Me.op_opinc, Me.xx_opinc, Me.op_codprob, Me.tb_desprob, Me.op_apcomm, Me.op_commeca, Me.co_descr1, Me.op_numcontr, Me.op_idprepag, Me.op_respcl, Me.xx_respcl, Me.op_persona, Me.op_opresp, Me.xx_opresp, Me.op_codmsos, Me.tb_desmsos, Me.op_datchiu, Me.xx_orachiu, Me.op_orachiu, Me.op_contofat, Me.xx_descontofat, Me.op_contofatf, Me.xx_descontofatf, Me.op_codcena, Me.tb_descena, Me.op_codcfam, Me.tb_descfam, Me.op_rma, Me.op_arrmat, Me.op_restmat, Me.op_note})
        Me.grvGraa.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvGraa.Enabled = True
        Me.grvGraa.GridControl = Me.grGraa
        Me.grvGraa.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvGraa.MinRowHeight = 14
        Me.grvGraa.Name = "grvGraa"
        Me.grvGraa.NTSAllowDelete = True
        Me.grvGraa.NTSAllowInsert = True
        Me.grvGraa.NTSAllowUpdate = True
        Me.grvGraa.NTSMenuContext = Nothing
        Me.grvGraa.OptionsCustomization.AllowRowSizing = True
        Me.grvGraa.OptionsFilter.AllowFilterEditor = False
        Me.grvGraa.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvGraa.OptionsNavigation.UseTabKey = False
        Me.grvGraa.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvGraa.OptionsView.ColumnAutoWidth = False
        Me.grvGraa.OptionsView.EnableAppearanceEvenRow = True
        Me.grvGraa.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvGraa.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvGraa.OptionsView.ShowGroupPanel = False
        Me.grvGraa.RowHeight = 16
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.codditt.Caption = "codditt"
        Me.codditt.Enabled = True
        Me.codditt.FieldName = "codditt"
        Me.codditt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codditt.Name = "codditt"
        Me.codditt.NTSRepositoryComboBox = Nothing
        Me.codditt.NTSRepositoryItemCheck = Nothing
        Me.codditt.NTSRepositoryItemMemo = Nothing
        Me.codditt.NTSRepositoryItemText = Nothing
        Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.codditt.OptionsFilter.AllowFilter = False
        '
        'op_codlead
        '
        Me.op_codlead.AppearanceCell.Options.UseBackColor = True
        Me.op_codlead.AppearanceCell.Options.UseTextOptions = True
        Me.op_codlead.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_codlead.Caption = "op_codlead"
        Me.op_codlead.Enabled = True
        Me.op_codlead.FieldName = "op_codlead"
        Me.op_codlead.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_codlead.Name = "op_codlead"
        Me.op_codlead.NTSRepositoryComboBox = Nothing
        Me.op_codlead.NTSRepositoryItemCheck = Nothing
        Me.op_codlead.NTSRepositoryItemMemo = Nothing
        Me.op_codlead.NTSRepositoryItemText = Nothing
        Me.op_codlead.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_codlead.OptionsFilter.AllowFilter = False
        '
        'le_descr1
        '
        Me.le_descr1.AppearanceCell.Options.UseBackColor = True
        Me.le_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.le_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.le_descr1.Caption = "Lead"
        Me.le_descr1.Enabled = True
        Me.le_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.le_descr1.Name = "le_descr1"
        Me.le_descr1.NTSRepositoryComboBox = Nothing
        Me.le_descr1.NTSRepositoryItemCheck = Nothing
        Me.le_descr1.NTSRepositoryItemMemo = Nothing
        Me.le_descr1.NTSRepositoryItemText = Nothing
        Me.le_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.le_descr1.OptionsFilter.AllowFilter = False
        Me.le_descr1.ToolTip = "le_descr1"
        Me.le_descr1.Visible = True
        Me.le_descr1.VisibleIndex = 0
        '
        'op_codchia
        '
        Me.op_codchia.AppearanceCell.Options.UseBackColor = True
        Me.op_codchia.AppearanceCell.Options.UseTextOptions = True
        Me.op_codchia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_codchia.Caption = "ID Chiamata"
        Me.op_codchia.Enabled = True
        Me.op_codchia.FieldName = "op_codchia"
        Me.op_codchia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_codchia.Name = "op_codchia"
        Me.op_codchia.NTSRepositoryComboBox = Nothing
        Me.op_codchia.NTSRepositoryItemCheck = Nothing
        Me.op_codchia.NTSRepositoryItemMemo = Nothing
        Me.op_codchia.NTSRepositoryItemText = Nothing
        Me.op_codchia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_codchia.OptionsFilter.AllowFilter = False
        Me.op_codchia.Visible = True
        Me.op_codchia.VisibleIndex = 1
        '
        'op_datchia
        '
        Me.op_datchia.AppearanceCell.Options.UseBackColor = True
        Me.op_datchia.AppearanceCell.Options.UseTextOptions = True
        Me.op_datchia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_datchia.Caption = "Data apertura"
        Me.op_datchia.Enabled = True
        Me.op_datchia.FieldName = "op_datchia"
        Me.op_datchia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_datchia.Name = "op_datchia"
        Me.op_datchia.NTSRepositoryComboBox = Nothing
        Me.op_datchia.NTSRepositoryItemCheck = Nothing
        Me.op_datchia.NTSRepositoryItemMemo = Nothing
        Me.op_datchia.NTSRepositoryItemText = Nothing
        Me.op_datchia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_datchia.OptionsFilter.AllowFilter = False
        Me.op_datchia.Visible = True
        Me.op_datchia.VisibleIndex = 2
        '
        'xx_ora
        '
        Me.xx_ora.AppearanceCell.Options.UseBackColor = True
        Me.xx_ora.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ora.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_ora.Caption = "Ora apertura"
        Me.xx_ora.Enabled = True
        Me.xx_ora.FieldName = "xx_ora"
        Me.xx_ora.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ora.Name = "xx_ora"
        Me.xx_ora.NTSRepositoryComboBox = Nothing
        Me.xx_ora.NTSRepositoryItemCheck = Nothing
        Me.xx_ora.NTSRepositoryItemMemo = Nothing
        Me.xx_ora.NTSRepositoryItemText = Nothing
        Me.xx_ora.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_ora.OptionsFilter.AllowFilter = False
        Me.xx_ora.Visible = True
        Me.xx_ora.VisibleIndex = 3
        '
        'op_orachia
        '
        Me.op_orachia.AppearanceCell.Options.UseBackColor = True
        Me.op_orachia.AppearanceCell.Options.UseTextOptions = True
        Me.op_orachia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_orachia.Caption = "op_orachia"
        Me.op_orachia.Enabled = True
        Me.op_orachia.FieldName = "op_orachia"
        Me.op_orachia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_orachia.Name = "op_orachia"
        Me.op_orachia.NTSRepositoryComboBox = Nothing
        Me.op_orachia.NTSRepositoryItemCheck = Nothing
        Me.op_orachia.NTSRepositoryItemMemo = Nothing
        Me.op_orachia.NTSRepositoryItemText = Nothing
        Me.op_orachia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_orachia.OptionsFilter.AllowFilter = False
        '
        'op_oggetto
        '
        Me.op_oggetto.AppearanceCell.Options.UseBackColor = True
        Me.op_oggetto.AppearanceCell.Options.UseTextOptions = True
        Me.op_oggetto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_oggetto.Caption = "Oggetto"
        Me.op_oggetto.Enabled = True
        Me.op_oggetto.FieldName = "op_oggetto"
        Me.op_oggetto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_oggetto.Name = "op_oggetto"
        Me.op_oggetto.NTSRepositoryComboBox = Nothing
        Me.op_oggetto.NTSRepositoryItemCheck = Nothing
        Me.op_oggetto.NTSRepositoryItemMemo = Nothing
        Me.op_oggetto.NTSRepositoryItemText = Nothing
        Me.op_oggetto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_oggetto.OptionsFilter.AllowFilter = False
        Me.op_oggetto.Visible = True
        Me.op_oggetto.VisibleIndex = 4
        '
        'op_opricc
        '
        Me.op_opricc.AppearanceCell.Options.UseBackColor = True
        Me.op_opricc.AppearanceCell.Options.UseTextOptions = True
        Me.op_opricc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_opricc.Caption = "Op. chiam. ric."
        Me.op_opricc.Enabled = True
        Me.op_opricc.FieldName = "op_opricc"
        Me.op_opricc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_opricc.Name = "op_opricc"
        Me.op_opricc.NTSRepositoryComboBox = Nothing
        Me.op_opricc.NTSRepositoryItemCheck = Nothing
        Me.op_opricc.NTSRepositoryItemMemo = Nothing
        Me.op_opricc.NTSRepositoryItemText = Nothing
        Me.op_opricc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_opricc.OptionsFilter.AllowFilter = False
        Me.op_opricc.Visible = True
        Me.op_opricc.VisibleIndex = 5
        '
        'xx_opricc
        '
        Me.xx_opricc.AppearanceCell.Options.UseBackColor = True
        Me.xx_opricc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_opricc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_opricc.Caption = "Descr. op. chiam. ric."
        Me.xx_opricc.Enabled = True
        Me.xx_opricc.FieldName = "xx_opricc"
        Me.xx_opricc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_opricc.Name = "xx_opricc"
        Me.xx_opricc.NTSRepositoryComboBox = Nothing
        Me.xx_opricc.NTSRepositoryItemCheck = Nothing
        Me.xx_opricc.NTSRepositoryItemMemo = Nothing
        Me.xx_opricc.NTSRepositoryItemText = Nothing
        Me.xx_opricc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_opricc.OptionsFilter.AllowFilter = False
        Me.xx_opricc.Visible = True
        Me.xx_opricc.VisibleIndex = 6
        '
        'op_codtchi
        '
        Me.op_codtchi.AppearanceCell.Options.UseBackColor = True
        Me.op_codtchi.AppearanceCell.Options.UseTextOptions = True
        Me.op_codtchi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_codtchi.Caption = "Tipo chiamata"
        Me.op_codtchi.Enabled = True
        Me.op_codtchi.FieldName = "op_codtchi"
        Me.op_codtchi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_codtchi.Name = "op_codtchi"
        Me.op_codtchi.NTSRepositoryComboBox = Nothing
        Me.op_codtchi.NTSRepositoryItemCheck = Nothing
        Me.op_codtchi.NTSRepositoryItemMemo = Nothing
        Me.op_codtchi.NTSRepositoryItemText = Nothing
        Me.op_codtchi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_codtchi.OptionsFilter.AllowFilter = False
        Me.op_codtchi.Visible = True
        Me.op_codtchi.VisibleIndex = 7
        '
        'tb_destchi
        '
        Me.tb_destchi.AppearanceCell.Options.UseBackColor = True
        Me.tb_destchi.AppearanceCell.Options.UseTextOptions = True
        Me.tb_destchi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_destchi.Caption = "Descr. tipo chiamata"
        Me.tb_destchi.Enabled = True
        Me.tb_destchi.FieldName = "tb_destchi"
        Me.tb_destchi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_destchi.Name = "tb_destchi"
        Me.tb_destchi.NTSRepositoryComboBox = Nothing
        Me.tb_destchi.NTSRepositoryItemCheck = Nothing
        Me.tb_destchi.NTSRepositoryItemMemo = Nothing
        Me.tb_destchi.NTSRepositoryItemText = Nothing
        Me.tb_destchi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_destchi.OptionsFilter.AllowFilter = False
        Me.tb_destchi.Visible = True
        Me.tb_destchi.VisibleIndex = 8
        '
        'op_codperv
        '
        Me.op_codperv.AppearanceCell.Options.UseBackColor = True
        Me.op_codperv.AppearanceCell.Options.UseTextOptions = True
        Me.op_codperv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_codperv.Caption = "Mod. acq."
        Me.op_codperv.Enabled = True
        Me.op_codperv.FieldName = "op_codperv"
        Me.op_codperv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_codperv.Name = "op_codperv"
        Me.op_codperv.NTSRepositoryComboBox = Nothing
        Me.op_codperv.NTSRepositoryItemCheck = Nothing
        Me.op_codperv.NTSRepositoryItemMemo = Nothing
        Me.op_codperv.NTSRepositoryItemText = Nothing
        Me.op_codperv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_codperv.OptionsFilter.AllowFilter = False
        Me.op_codperv.Visible = True
        Me.op_codperv.VisibleIndex = 9
        '
        'tb_desperv
        '
        Me.tb_desperv.AppearanceCell.Options.UseBackColor = True
        Me.tb_desperv.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desperv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_desperv.Caption = "Descr. mod. acq."
        Me.tb_desperv.Enabled = True
        Me.tb_desperv.FieldName = "tb_desperv"
        Me.tb_desperv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desperv.Name = "tb_desperv"
        Me.tb_desperv.NTSRepositoryComboBox = Nothing
        Me.tb_desperv.NTSRepositoryItemCheck = Nothing
        Me.tb_desperv.NTSRepositoryItemMemo = Nothing
        Me.tb_desperv.NTSRepositoryItemText = Nothing
        Me.tb_desperv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_desperv.OptionsFilter.AllowFilter = False
        Me.tb_desperv.Visible = True
        Me.tb_desperv.VisibleIndex = 10
        '
        'op_codart
        '
        Me.op_codart.AppearanceCell.Options.UseBackColor = True
        Me.op_codart.AppearanceCell.Options.UseTextOptions = True
        Me.op_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_codart.Caption = "Articolo"
        Me.op_codart.Enabled = True
        Me.op_codart.FieldName = "op_codart"
        Me.op_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_codart.Name = "op_codart"
        Me.op_codart.NTSRepositoryComboBox = Nothing
        Me.op_codart.NTSRepositoryItemCheck = Nothing
        Me.op_codart.NTSRepositoryItemMemo = Nothing
        Me.op_codart.NTSRepositoryItemText = Nothing
        Me.op_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_codart.OptionsFilter.AllowFilter = False
        Me.op_codart.Visible = True
        Me.op_codart.VisibleIndex = 11
        '
        'ar_descr
        '
        Me.ar_descr.AppearanceCell.Options.UseBackColor = True
        Me.ar_descr.AppearanceCell.Options.UseTextOptions = True
        Me.ar_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ar_descr.Caption = "Descr. articolo"
        Me.ar_descr.Enabled = True
        Me.ar_descr.FieldName = "ar_descr"
        Me.ar_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_descr.Name = "ar_descr"
        Me.ar_descr.NTSRepositoryComboBox = Nothing
        Me.ar_descr.NTSRepositoryItemCheck = Nothing
        Me.ar_descr.NTSRepositoryItemMemo = Nothing
        Me.ar_descr.NTSRepositoryItemText = Nothing
        Me.ar_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ar_descr.OptionsFilter.AllowFilter = False
        Me.ar_descr.Visible = True
        Me.ar_descr.VisibleIndex = 12
        '
        'op_matric1
        '
        Me.op_matric1.AppearanceCell.Options.UseBackColor = True
        Me.op_matric1.AppearanceCell.Options.UseTextOptions = True
        Me.op_matric1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_matric1.Caption = "Matricola"
        Me.op_matric1.Enabled = True
        Me.op_matric1.FieldName = "op_matric1"
        Me.op_matric1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_matric1.Name = "op_matric1"
        Me.op_matric1.NTSRepositoryComboBox = Nothing
        Me.op_matric1.NTSRepositoryItemCheck = Nothing
        Me.op_matric1.NTSRepositoryItemMemo = Nothing
        Me.op_matric1.NTSRepositoryItemText = Nothing
        Me.op_matric1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_matric1.OptionsFilter.AllowFilter = False
        Me.op_matric1.Visible = True
        Me.op_matric1.VisibleIndex = 13
        '
        'op_prior
        '
        Me.op_prior.AppearanceCell.Options.UseBackColor = True
        Me.op_prior.AppearanceCell.Options.UseTextOptions = True
        Me.op_prior.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_prior.Caption = "Priorità"
        Me.op_prior.Enabled = True
        Me.op_prior.FieldName = "op_prior"
        Me.op_prior.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_prior.Name = "op_prior"
        Me.op_prior.NTSRepositoryComboBox = Nothing
        Me.op_prior.NTSRepositoryItemCheck = Nothing
        Me.op_prior.NTSRepositoryItemMemo = Nothing
        Me.op_prior.NTSRepositoryItemText = Nothing
        Me.op_prior.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_prior.OptionsFilter.AllowFilter = False
        Me.op_prior.Visible = True
        Me.op_prior.VisibleIndex = 14
        '
        'op_status
        '
        Me.op_status.AppearanceCell.Options.UseBackColor = True
        Me.op_status.AppearanceCell.Options.UseTextOptions = True
        Me.op_status.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_status.Caption = "Status"
        Me.op_status.Enabled = True
        Me.op_status.FieldName = "op_status"
        Me.op_status.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_status.Name = "op_status"
        Me.op_status.NTSRepositoryComboBox = Nothing
        Me.op_status.NTSRepositoryItemCheck = Nothing
        Me.op_status.NTSRepositoryItemMemo = Nothing
        Me.op_status.NTSRepositoryItemText = Nothing
        Me.op_status.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_status.OptionsFilter.AllowFilter = False
        Me.op_status.Visible = True
        Me.op_status.VisibleIndex = 15
        '
        'op_datscad
        '
        Me.op_datscad.AppearanceCell.Options.UseBackColor = True
        Me.op_datscad.AppearanceCell.Options.UseTextOptions = True
        Me.op_datscad.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_datscad.Caption = "Data scadenza"
        Me.op_datscad.Enabled = True
        Me.op_datscad.FieldName = "op_datscad"
        Me.op_datscad.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_datscad.Name = "op_datscad"
        Me.op_datscad.NTSRepositoryComboBox = Nothing
        Me.op_datscad.NTSRepositoryItemCheck = Nothing
        Me.op_datscad.NTSRepositoryItemMemo = Nothing
        Me.op_datscad.NTSRepositoryItemText = Nothing
        Me.op_datscad.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_datscad.OptionsFilter.AllowFilter = False
        Me.op_datscad.Visible = True
        Me.op_datscad.VisibleIndex = 16
        '
        'xx_orascad
        '
        Me.xx_orascad.AppearanceCell.Options.UseBackColor = True
        Me.xx_orascad.AppearanceCell.Options.UseTextOptions = True
        Me.xx_orascad.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_orascad.Caption = "Ora scadenza"
        Me.xx_orascad.Enabled = True
        Me.xx_orascad.FieldName = "xx_orascad"
        Me.xx_orascad.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_orascad.Name = "xx_orascad"
        Me.xx_orascad.NTSRepositoryComboBox = Nothing
        Me.xx_orascad.NTSRepositoryItemCheck = Nothing
        Me.xx_orascad.NTSRepositoryItemMemo = Nothing
        Me.xx_orascad.NTSRepositoryItemText = Nothing
        Me.xx_orascad.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_orascad.OptionsFilter.AllowFilter = False
        Me.xx_orascad.Visible = True
        Me.xx_orascad.VisibleIndex = 17
        '
        'op_orascad
        '
        Me.op_orascad.AppearanceCell.Options.UseBackColor = True
        Me.op_orascad.AppearanceCell.Options.UseTextOptions = True
        Me.op_orascad.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_orascad.Caption = "op_orascad"
        Me.op_orascad.Enabled = True
        Me.op_orascad.FieldName = "op_orascad"
        Me.op_orascad.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_orascad.Name = "op_orascad"
        Me.op_orascad.NTSRepositoryComboBox = Nothing
        Me.op_orascad.NTSRepositoryItemCheck = Nothing
        Me.op_orascad.NTSRepositoryItemMemo = Nothing
        Me.op_orascad.NTSRepositoryItemText = Nothing
        Me.op_orascad.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_orascad.OptionsFilter.AllowFilter = False
        '
        'op_assegnato
        '
        Me.op_assegnato.AppearanceCell.Options.UseBackColor = True
        Me.op_assegnato.AppearanceCell.Options.UseTextOptions = True
        Me.op_assegnato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_assegnato.Caption = "Assegnato"
        Me.op_assegnato.Enabled = True
        Me.op_assegnato.FieldName = "op_assegnato"
        Me.op_assegnato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_assegnato.Name = "op_assegnato"
        Me.op_assegnato.NTSRepositoryComboBox = Nothing
        Me.op_assegnato.NTSRepositoryItemCheck = Nothing
        Me.op_assegnato.NTSRepositoryItemMemo = Nothing
        Me.op_assegnato.NTSRepositoryItemText = Nothing
        Me.op_assegnato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_assegnato.OptionsFilter.AllowFilter = False
        Me.op_assegnato.Visible = True
        Me.op_assegnato.VisibleIndex = 18
        '
        'op_opinc
        '
        Me.op_opinc.AppearanceCell.Options.UseBackColor = True
        Me.op_opinc.AppearanceCell.Options.UseTextOptions = True
        Me.op_opinc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_opinc.Caption = "Operatore inc."
        Me.op_opinc.Enabled = True
        Me.op_opinc.FieldName = "op_opinc"
        Me.op_opinc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_opinc.Name = "op_opinc"
        Me.op_opinc.NTSRepositoryComboBox = Nothing
        Me.op_opinc.NTSRepositoryItemCheck = Nothing
        Me.op_opinc.NTSRepositoryItemMemo = Nothing
        Me.op_opinc.NTSRepositoryItemText = Nothing
        Me.op_opinc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_opinc.OptionsFilter.AllowFilter = False
        Me.op_opinc.Visible = True
        Me.op_opinc.VisibleIndex = 19
        '
        'xx_opinc
        '
        Me.xx_opinc.AppearanceCell.Options.UseBackColor = True
        Me.xx_opinc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_opinc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_opinc.Caption = "Descr. operatore inc."
        Me.xx_opinc.Enabled = True
        Me.xx_opinc.FieldName = "xx_opinc"
        Me.xx_opinc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_opinc.Name = "xx_opinc"
        Me.xx_opinc.NTSRepositoryComboBox = Nothing
        Me.xx_opinc.NTSRepositoryItemCheck = Nothing
        Me.xx_opinc.NTSRepositoryItemMemo = Nothing
        Me.xx_opinc.NTSRepositoryItemText = Nothing
        Me.xx_opinc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_opinc.OptionsFilter.AllowFilter = False
        Me.xx_opinc.Visible = True
        Me.xx_opinc.VisibleIndex = 20
        '
        'op_codprob
        '
        Me.op_codprob.AppearanceCell.Options.UseBackColor = True
        Me.op_codprob.AppearanceCell.Options.UseTextOptions = True
        Me.op_codprob.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_codprob.Caption = "Problema"
        Me.op_codprob.Enabled = True
        Me.op_codprob.FieldName = "op_codprob"
        Me.op_codprob.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_codprob.Name = "op_codprob"
        Me.op_codprob.NTSRepositoryComboBox = Nothing
        Me.op_codprob.NTSRepositoryItemCheck = Nothing
        Me.op_codprob.NTSRepositoryItemMemo = Nothing
        Me.op_codprob.NTSRepositoryItemText = Nothing
        Me.op_codprob.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_codprob.OptionsFilter.AllowFilter = False
        Me.op_codprob.Visible = True
        Me.op_codprob.VisibleIndex = 21
        '
        'tb_desprob
        '
        Me.tb_desprob.AppearanceCell.Options.UseBackColor = True
        Me.tb_desprob.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desprob.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_desprob.Caption = "Descr. problema"
        Me.tb_desprob.Enabled = True
        Me.tb_desprob.FieldName = "tb_desprob"
        Me.tb_desprob.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desprob.Name = "tb_desprob"
        Me.tb_desprob.NTSRepositoryComboBox = Nothing
        Me.tb_desprob.NTSRepositoryItemCheck = Nothing
        Me.tb_desprob.NTSRepositoryItemMemo = Nothing
        Me.tb_desprob.NTSRepositoryItemText = Nothing
        Me.tb_desprob.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_desprob.OptionsFilter.AllowFilter = False
        Me.tb_desprob.Visible = True
        Me.tb_desprob.VisibleIndex = 22
        '
        'op_apcomm
        '
        Me.op_apcomm.AppearanceCell.Options.UseBackColor = True
        Me.op_apcomm.AppearanceCell.Options.UseTextOptions = True
        Me.op_apcomm.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_apcomm.Caption = "Aperta commessa"
        Me.op_apcomm.Enabled = True
        Me.op_apcomm.FieldName = "op_apcomm"
        Me.op_apcomm.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_apcomm.Name = "op_apcomm"
        Me.op_apcomm.NTSRepositoryComboBox = Nothing
        Me.op_apcomm.NTSRepositoryItemCheck = Nothing
        Me.op_apcomm.NTSRepositoryItemMemo = Nothing
        Me.op_apcomm.NTSRepositoryItemText = Nothing
        Me.op_apcomm.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_apcomm.OptionsFilter.AllowFilter = False
        Me.op_apcomm.Visible = True
        Me.op_apcomm.VisibleIndex = 23
        '
        'op_commeca
        '
        Me.op_commeca.AppearanceCell.Options.UseBackColor = True
        Me.op_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.op_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_commeca.Caption = "Commessa"
        Me.op_commeca.Enabled = True
        Me.op_commeca.FieldName = "op_commeca"
        Me.op_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_commeca.Name = "op_commeca"
        Me.op_commeca.NTSRepositoryComboBox = Nothing
        Me.op_commeca.NTSRepositoryItemCheck = Nothing
        Me.op_commeca.NTSRepositoryItemMemo = Nothing
        Me.op_commeca.NTSRepositoryItemText = Nothing
        Me.op_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_commeca.OptionsFilter.AllowFilter = False
        Me.op_commeca.Visible = True
        Me.op_commeca.VisibleIndex = 24
        '
        'co_descr1
        '
        Me.co_descr1.AppearanceCell.Options.UseBackColor = True
        Me.co_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.co_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.co_descr1.Caption = "Descr. commessa"
        Me.co_descr1.Enabled = True
        Me.co_descr1.FieldName = "co_descr1"
        Me.co_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.co_descr1.Name = "co_descr1"
        Me.co_descr1.NTSRepositoryComboBox = Nothing
        Me.co_descr1.NTSRepositoryItemCheck = Nothing
        Me.co_descr1.NTSRepositoryItemMemo = Nothing
        Me.co_descr1.NTSRepositoryItemText = Nothing
        Me.co_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.co_descr1.OptionsFilter.AllowFilter = False
        Me.co_descr1.Visible = True
        Me.co_descr1.VisibleIndex = 25
        '
        'op_numcontr
        '
        Me.op_numcontr.AppearanceCell.Options.UseBackColor = True
        Me.op_numcontr.AppearanceCell.Options.UseTextOptions = True
        Me.op_numcontr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_numcontr.Caption = "N. contratto"
        Me.op_numcontr.Enabled = True
        Me.op_numcontr.FieldName = "op_numcontr"
        Me.op_numcontr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_numcontr.Name = "op_numcontr"
        Me.op_numcontr.NTSRepositoryComboBox = Nothing
        Me.op_numcontr.NTSRepositoryItemCheck = Nothing
        Me.op_numcontr.NTSRepositoryItemMemo = Nothing
        Me.op_numcontr.NTSRepositoryItemText = Nothing
        Me.op_numcontr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_numcontr.OptionsFilter.AllowFilter = False
        Me.op_numcontr.Visible = True
        Me.op_numcontr.VisibleIndex = 26
        '
        'op_idprepag
        '
        Me.op_idprepag.AppearanceCell.Options.UseBackColor = True
        Me.op_idprepag.AppearanceCell.Options.UseTextOptions = True
        Me.op_idprepag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_idprepag.Caption = "ID prepagato"
        Me.op_idprepag.Enabled = True
        Me.op_idprepag.FieldName = "op_idprepag"
        Me.op_idprepag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_idprepag.Name = "op_idprepag"
        Me.op_idprepag.NTSRepositoryComboBox = Nothing
        Me.op_idprepag.NTSRepositoryItemCheck = Nothing
        Me.op_idprepag.NTSRepositoryItemMemo = Nothing
        Me.op_idprepag.NTSRepositoryItemText = Nothing
        Me.op_idprepag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_idprepag.OptionsFilter.AllowFilter = False
        Me.op_idprepag.Visible = True
        Me.op_idprepag.VisibleIndex = 27
        '
        'op_respcl
        '
        Me.op_respcl.AppearanceCell.Options.UseBackColor = True
        Me.op_respcl.AppearanceCell.Options.UseTextOptions = True
        Me.op_respcl.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_respcl.Caption = "Resp. Lead"
        Me.op_respcl.Enabled = True
        Me.op_respcl.FieldName = "op_respcl"
        Me.op_respcl.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_respcl.Name = "op_respcl"
        Me.op_respcl.NTSRepositoryComboBox = Nothing
        Me.op_respcl.NTSRepositoryItemCheck = Nothing
        Me.op_respcl.NTSRepositoryItemMemo = Nothing
        Me.op_respcl.NTSRepositoryItemText = Nothing
        Me.op_respcl.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_respcl.OptionsFilter.AllowFilter = False
        Me.op_respcl.Visible = True
        Me.op_respcl.VisibleIndex = 28
        '
        'xx_respcl
        '
        Me.xx_respcl.AppearanceCell.Options.UseBackColor = True
        Me.xx_respcl.AppearanceCell.Options.UseTextOptions = True
        Me.xx_respcl.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_respcl.Caption = "Descr. resp. Lead"
        Me.xx_respcl.Enabled = True
        Me.xx_respcl.FieldName = "xx_respcl"
        Me.xx_respcl.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_respcl.Name = "xx_respcl"
        Me.xx_respcl.NTSRepositoryComboBox = Nothing
        Me.xx_respcl.NTSRepositoryItemCheck = Nothing
        Me.xx_respcl.NTSRepositoryItemMemo = Nothing
        Me.xx_respcl.NTSRepositoryItemText = Nothing
        Me.xx_respcl.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_respcl.OptionsFilter.AllowFilter = False
        Me.xx_respcl.Visible = True
        Me.xx_respcl.VisibleIndex = 29
        '
        'op_persona
        '
        Me.op_persona.AppearanceCell.Options.UseBackColor = True
        Me.op_persona.AppearanceCell.Options.UseTextOptions = True
        Me.op_persona.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_persona.Caption = "Persona"
        Me.op_persona.Enabled = True
        Me.op_persona.FieldName = "op_persona"
        Me.op_persona.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_persona.Name = "op_persona"
        Me.op_persona.NTSRepositoryComboBox = Nothing
        Me.op_persona.NTSRepositoryItemCheck = Nothing
        Me.op_persona.NTSRepositoryItemMemo = Nothing
        Me.op_persona.NTSRepositoryItemText = Nothing
        Me.op_persona.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_persona.OptionsFilter.AllowFilter = False
        Me.op_persona.Visible = True
        Me.op_persona.VisibleIndex = 30
        '
        'op_opresp
        '
        Me.op_opresp.AppearanceCell.Options.UseBackColor = True
        Me.op_opresp.AppearanceCell.Options.UseTextOptions = True
        Me.op_opresp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_opresp.Caption = "Responsabile"
        Me.op_opresp.Enabled = True
        Me.op_opresp.FieldName = "op_opresp"
        Me.op_opresp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_opresp.Name = "op_opresp"
        Me.op_opresp.NTSRepositoryComboBox = Nothing
        Me.op_opresp.NTSRepositoryItemCheck = Nothing
        Me.op_opresp.NTSRepositoryItemMemo = Nothing
        Me.op_opresp.NTSRepositoryItemText = Nothing
        Me.op_opresp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_opresp.OptionsFilter.AllowFilter = False
        Me.op_opresp.Visible = True
        Me.op_opresp.VisibleIndex = 31
        '
        'xx_opresp
        '
        Me.xx_opresp.AppearanceCell.Options.UseBackColor = True
        Me.xx_opresp.AppearanceCell.Options.UseTextOptions = True
        Me.xx_opresp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_opresp.Caption = "Descr. responsabile"
        Me.xx_opresp.Enabled = True
        Me.xx_opresp.FieldName = "xx_opresp"
        Me.xx_opresp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_opresp.Name = "xx_opresp"
        Me.xx_opresp.NTSRepositoryComboBox = Nothing
        Me.xx_opresp.NTSRepositoryItemCheck = Nothing
        Me.xx_opresp.NTSRepositoryItemMemo = Nothing
        Me.xx_opresp.NTSRepositoryItemText = Nothing
        Me.xx_opresp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_opresp.OptionsFilter.AllowFilter = False
        Me.xx_opresp.Visible = True
        Me.xx_opresp.VisibleIndex = 32
        '
        'op_codmsos
        '
        Me.op_codmsos.AppearanceCell.Options.UseBackColor = True
        Me.op_codmsos.AppearanceCell.Options.UseTextOptions = True
        Me.op_codmsos.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_codmsos.Caption = "Chius/sosp."
        Me.op_codmsos.Enabled = True
        Me.op_codmsos.FieldName = "op_codmsos"
        Me.op_codmsos.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_codmsos.Name = "op_codmsos"
        Me.op_codmsos.NTSRepositoryComboBox = Nothing
        Me.op_codmsos.NTSRepositoryItemCheck = Nothing
        Me.op_codmsos.NTSRepositoryItemMemo = Nothing
        Me.op_codmsos.NTSRepositoryItemText = Nothing
        Me.op_codmsos.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_codmsos.OptionsFilter.AllowFilter = False
        Me.op_codmsos.Visible = True
        Me.op_codmsos.VisibleIndex = 33
        '
        'tb_desmsos
        '
        Me.tb_desmsos.AppearanceCell.Options.UseBackColor = True
        Me.tb_desmsos.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desmsos.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_desmsos.Caption = "Descr. chius/sosp."
        Me.tb_desmsos.Enabled = True
        Me.tb_desmsos.FieldName = "tb_desmsos"
        Me.tb_desmsos.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desmsos.Name = "tb_desmsos"
        Me.tb_desmsos.NTSRepositoryComboBox = Nothing
        Me.tb_desmsos.NTSRepositoryItemCheck = Nothing
        Me.tb_desmsos.NTSRepositoryItemMemo = Nothing
        Me.tb_desmsos.NTSRepositoryItemText = Nothing
        Me.tb_desmsos.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_desmsos.OptionsFilter.AllowFilter = False
        Me.tb_desmsos.Visible = True
        Me.tb_desmsos.VisibleIndex = 34
        '
        'op_datchiu
        '
        Me.op_datchiu.AppearanceCell.Options.UseBackColor = True
        Me.op_datchiu.AppearanceCell.Options.UseTextOptions = True
        Me.op_datchiu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_datchiu.Caption = "Data chiusura"
        Me.op_datchiu.Enabled = True
        Me.op_datchiu.FieldName = "op_datchiu"
        Me.op_datchiu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_datchiu.Name = "op_datchiu"
        Me.op_datchiu.NTSRepositoryComboBox = Nothing
        Me.op_datchiu.NTSRepositoryItemCheck = Nothing
        Me.op_datchiu.NTSRepositoryItemMemo = Nothing
        Me.op_datchiu.NTSRepositoryItemText = Nothing
        Me.op_datchiu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_datchiu.OptionsFilter.AllowFilter = False
        Me.op_datchiu.Visible = True
        Me.op_datchiu.VisibleIndex = 35
        '
        'xx_orachiu
        '
        Me.xx_orachiu.AppearanceCell.Options.UseBackColor = True
        Me.xx_orachiu.AppearanceCell.Options.UseTextOptions = True
        Me.xx_orachiu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_orachiu.Caption = "Ora chiusura"
        Me.xx_orachiu.Enabled = True
        Me.xx_orachiu.FieldName = "xx_orachiu"
        Me.xx_orachiu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_orachiu.Name = "xx_orachiu"
        Me.xx_orachiu.NTSRepositoryComboBox = Nothing
        Me.xx_orachiu.NTSRepositoryItemCheck = Nothing
        Me.xx_orachiu.NTSRepositoryItemMemo = Nothing
        Me.xx_orachiu.NTSRepositoryItemText = Nothing
        Me.xx_orachiu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_orachiu.OptionsFilter.AllowFilter = False
        Me.xx_orachiu.Visible = True
        Me.xx_orachiu.VisibleIndex = 36
        '
        'op_orachiu
        '
        Me.op_orachiu.AppearanceCell.Options.UseBackColor = True
        Me.op_orachiu.AppearanceCell.Options.UseTextOptions = True
        Me.op_orachiu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_orachiu.Caption = "op_orachiu"
        Me.op_orachiu.Enabled = True
        Me.op_orachiu.FieldName = "op_orachiu"
        Me.op_orachiu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_orachiu.Name = "op_orachiu"
        Me.op_orachiu.NTSRepositoryComboBox = Nothing
        Me.op_orachiu.NTSRepositoryItemCheck = Nothing
        Me.op_orachiu.NTSRepositoryItemMemo = Nothing
        Me.op_orachiu.NTSRepositoryItemText = Nothing
        Me.op_orachiu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_orachiu.OptionsFilter.AllowFilter = False
        '
        'op_contofat
        '
        Me.op_contofat.AppearanceCell.Options.UseBackColor = True
        Me.op_contofat.AppearanceCell.Options.UseTextOptions = True
        Me.op_contofat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_contofat.Caption = "C/fatt. cliente"
        Me.op_contofat.Enabled = True
        Me.op_contofat.FieldName = "op_contofat"
        Me.op_contofat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_contofat.Name = "op_contofat"
        Me.op_contofat.NTSRepositoryComboBox = Nothing
        Me.op_contofat.NTSRepositoryItemCheck = Nothing
        Me.op_contofat.NTSRepositoryItemMemo = Nothing
        Me.op_contofat.NTSRepositoryItemText = Nothing
        Me.op_contofat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_contofat.OptionsFilter.AllowFilter = False
        Me.op_contofat.Visible = True
        Me.op_contofat.VisibleIndex = 37
        '
        'xx_descontofat
        '
        Me.xx_descontofat.AppearanceCell.Options.UseBackColor = True
        Me.xx_descontofat.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descontofat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descontofat.Caption = "Descr. conto fatt. cliente"
        Me.xx_descontofat.Enabled = True
        Me.xx_descontofat.FieldName = "xx_descontofat"
        Me.xx_descontofat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descontofat.Name = "xx_descontofat"
        Me.xx_descontofat.NTSRepositoryComboBox = Nothing
        Me.xx_descontofat.NTSRepositoryItemCheck = Nothing
        Me.xx_descontofat.NTSRepositoryItemMemo = Nothing
        Me.xx_descontofat.NTSRepositoryItemText = Nothing
        Me.xx_descontofat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_descontofat.OptionsFilter.AllowFilter = False
        Me.xx_descontofat.Visible = True
        Me.xx_descontofat.VisibleIndex = 38
        '
        'op_contofatf
        '
        Me.op_contofatf.AppearanceCell.Options.UseBackColor = True
        Me.op_contofatf.AppearanceCell.Options.UseTextOptions = True
        Me.op_contofatf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_contofatf.Caption = "C/fatt. forn."
        Me.op_contofatf.Enabled = True
        Me.op_contofatf.FieldName = "op_contofatf"
        Me.op_contofatf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_contofatf.Name = "op_contofatf"
        Me.op_contofatf.NTSRepositoryComboBox = Nothing
        Me.op_contofatf.NTSRepositoryItemCheck = Nothing
        Me.op_contofatf.NTSRepositoryItemMemo = Nothing
        Me.op_contofatf.NTSRepositoryItemText = Nothing
        Me.op_contofatf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_contofatf.OptionsFilter.AllowFilter = False
        Me.op_contofatf.Visible = True
        Me.op_contofatf.VisibleIndex = 39
        '
        'xx_descontofatf
        '
        Me.xx_descontofatf.AppearanceCell.Options.UseBackColor = True
        Me.xx_descontofatf.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descontofatf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descontofatf.Caption = "Descr. conto fatt. forn."
        Me.xx_descontofatf.Enabled = True
        Me.xx_descontofatf.FieldName = "xx_descontofatf"
        Me.xx_descontofatf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descontofatf.Name = "xx_descontofatf"
        Me.xx_descontofatf.NTSRepositoryComboBox = Nothing
        Me.xx_descontofatf.NTSRepositoryItemCheck = Nothing
        Me.xx_descontofatf.NTSRepositoryItemMemo = Nothing
        Me.xx_descontofatf.NTSRepositoryItemText = Nothing
        Me.xx_descontofatf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_descontofatf.OptionsFilter.AllowFilter = False
        Me.xx_descontofatf.Visible = True
        Me.xx_descontofatf.VisibleIndex = 40
        '
        'op_codcena
        '
        Me.op_codcena.AppearanceCell.Options.UseBackColor = True
        Me.op_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.op_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_codcena.Caption = "Centro CA"
        Me.op_codcena.Enabled = True
        Me.op_codcena.FieldName = "op_codcena"
        Me.op_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_codcena.Name = "op_codcena"
        Me.op_codcena.NTSRepositoryComboBox = Nothing
        Me.op_codcena.NTSRepositoryItemCheck = Nothing
        Me.op_codcena.NTSRepositoryItemMemo = Nothing
        Me.op_codcena.NTSRepositoryItemText = Nothing
        Me.op_codcena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_codcena.OptionsFilter.AllowFilter = False
        Me.op_codcena.Visible = True
        Me.op_codcena.VisibleIndex = 41
        '
        'tb_descena
        '
        Me.tb_descena.AppearanceCell.Options.UseBackColor = True
        Me.tb_descena.AppearanceCell.Options.UseTextOptions = True
        Me.tb_descena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_descena.Caption = "Descr. centro CA"
        Me.tb_descena.Enabled = True
        Me.tb_descena.FieldName = "tb_descena"
        Me.tb_descena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_descena.Name = "tb_descena"
        Me.tb_descena.NTSRepositoryComboBox = Nothing
        Me.tb_descena.NTSRepositoryItemCheck = Nothing
        Me.tb_descena.NTSRepositoryItemMemo = Nothing
        Me.tb_descena.NTSRepositoryItemText = Nothing
        Me.tb_descena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_descena.OptionsFilter.AllowFilter = False
        Me.tb_descena.Visible = True
        Me.tb_descena.VisibleIndex = 42
        '
        'op_codcfam
        '
        Me.op_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.op_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.op_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_codcfam.Caption = "Linea/famiglia"
        Me.op_codcfam.Enabled = True
        Me.op_codcfam.FieldName = "op_codcfam"
        Me.op_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_codcfam.Name = "op_codcfam"
        Me.op_codcfam.NTSRepositoryComboBox = Nothing
        Me.op_codcfam.NTSRepositoryItemCheck = Nothing
        Me.op_codcfam.NTSRepositoryItemMemo = Nothing
        Me.op_codcfam.NTSRepositoryItemText = Nothing
        Me.op_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_codcfam.OptionsFilter.AllowFilter = False
        Me.op_codcfam.Visible = True
        Me.op_codcfam.VisibleIndex = 43
        '
        'tb_descfam
        '
        Me.tb_descfam.AppearanceCell.Options.UseBackColor = True
        Me.tb_descfam.AppearanceCell.Options.UseTextOptions = True
        Me.tb_descfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_descfam.Caption = "Descr. linea/famiglia"
        Me.tb_descfam.Enabled = True
        Me.tb_descfam.FieldName = "tb_descfam"
        Me.tb_descfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_descfam.Name = "tb_descfam"
        Me.tb_descfam.NTSRepositoryComboBox = Nothing
        Me.tb_descfam.NTSRepositoryItemCheck = Nothing
        Me.tb_descfam.NTSRepositoryItemMemo = Nothing
        Me.tb_descfam.NTSRepositoryItemText = Nothing
        Me.tb_descfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_descfam.OptionsFilter.AllowFilter = False
        Me.tb_descfam.ToolTip = "Descr. linea/famiglia"
        Me.tb_descfam.Visible = True
        Me.tb_descfam.VisibleIndex = 44
        '
        'op_rma
        '
        Me.op_rma.AppearanceCell.Options.UseBackColor = True
        Me.op_rma.AppearanceCell.Options.UseTextOptions = True
        Me.op_rma.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_rma.Caption = "Reso merce aut."
        Me.op_rma.Enabled = True
        Me.op_rma.FieldName = "op_rma"
        Me.op_rma.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_rma.Name = "op_rma"
        Me.op_rma.NTSRepositoryComboBox = Nothing
        Me.op_rma.NTSRepositoryItemCheck = Nothing
        Me.op_rma.NTSRepositoryItemMemo = Nothing
        Me.op_rma.NTSRepositoryItemText = Nothing
        Me.op_rma.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_rma.OptionsFilter.AllowFilter = False
        Me.op_rma.Visible = True
        Me.op_rma.VisibleIndex = 45
        '
        'op_arrmat
        '
        Me.op_arrmat.AppearanceCell.Options.UseBackColor = True
        Me.op_arrmat.AppearanceCell.Options.UseTextOptions = True
        Me.op_arrmat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_arrmat.Caption = "Arr.mat.c/l."
        Me.op_arrmat.Enabled = True
        Me.op_arrmat.FieldName = "op_arrmat"
        Me.op_arrmat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_arrmat.Name = "op_arrmat"
        Me.op_arrmat.NTSRepositoryComboBox = Nothing
        Me.op_arrmat.NTSRepositoryItemCheck = Nothing
        Me.op_arrmat.NTSRepositoryItemMemo = Nothing
        Me.op_arrmat.NTSRepositoryItemText = Nothing
        Me.op_arrmat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_arrmat.OptionsFilter.AllowFilter = False
        Me.op_arrmat.Visible = True
        Me.op_arrmat.VisibleIndex = 46
        '
        'op_restmat
        '
        Me.op_restmat.AppearanceCell.Options.UseBackColor = True
        Me.op_restmat.AppearanceCell.Options.UseTextOptions = True
        Me.op_restmat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_restmat.Caption = "Rest.mat.c/l."
        Me.op_restmat.Enabled = True
        Me.op_restmat.FieldName = "op_restmat"
        Me.op_restmat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_restmat.Name = "op_restmat"
        Me.op_restmat.NTSRepositoryComboBox = Nothing
        Me.op_restmat.NTSRepositoryItemCheck = Nothing
        Me.op_restmat.NTSRepositoryItemMemo = Nothing
        Me.op_restmat.NTSRepositoryItemText = Nothing
        Me.op_restmat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_restmat.OptionsFilter.AllowFilter = False
        Me.op_restmat.Visible = True
        Me.op_restmat.VisibleIndex = 47
        '
        'op_note
        '
        Me.op_note.AppearanceCell.Options.UseBackColor = True
        Me.op_note.AppearanceCell.Options.UseTextOptions = True
        Me.op_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_note.Caption = "Note"
        Me.op_note.Enabled = True
        Me.op_note.FieldName = "op_note"
        Me.op_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_note.Name = "op_note"
        Me.op_note.NTSRepositoryComboBox = Nothing
        Me.op_note.NTSRepositoryItemCheck = Nothing
        Me.op_note.NTSRepositoryItemMemo = Nothing
        Me.op_note.NTSRepositoryItemText = Nothing
        Me.op_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.op_note.OptionsFilter.AllowFilter = False
        Me.op_note.Visible = True
        Me.op_note.VisibleIndex = 48
        '
        'FRMCSGRA1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 572)
        Me.Controls.Add(Me.grGraa)
        Me.Controls.Add(Me.pnTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMCSGRA1"
        Me.Text = "STAMPA CHIAMATE/RICAMBI/ATTIVITÀ DA SVOLGERE/ATTIVITÀ ESEGUITE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.fmLead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmLead.ResumeLayout(False)
        Me.fmLead.PerformLayout()
        CType(Me.edProv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCitta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCap.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edIndir.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDescr1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodlead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTitolo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grGraa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvGraa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
