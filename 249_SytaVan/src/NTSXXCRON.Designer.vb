Partial Class NTSXXCRON
    Inherits SytaVan.NTSUserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents pnAll As SytaVan.NTSPanel
    Public WithEvents pnBarManager As SytaVan.NTSPanel
    Public WithEvents pnAgenda As SytaVan.NTSPanel
    Public WithEvents tvAgenda As SytaVan.NTSTreeView
    Public WithEvents pnFiltri As SytaVan.NTSPanel
    Public WithEvents tlbDiario As SytaVan.NTSBarButtonItem
    Public WithEvents tlbAttivita As SytaVan.NTSBarButtonItem
    Public WithEvents tlbOrdinamento As SytaVan.NTSBarButtonItem
    Public WithEvents ckOfferte As SytaVan.NTSCheckBox
    Public WithEvents lbMostra As SytaVan.NTSLabel
    Public WithEvents edAData As SytaVan.NTSTextBoxData
    Public WithEvents edDaData As SytaVan.NTSTextBoxData
    Public WithEvents NtsLabel1 As SytaVan.NTSLabel
    Public WithEvents lbDaData As SytaVan.NTSLabel
    Public WithEvents ckNote As SytaVan.NTSCheckBox
    Public WithEvents ckTelefonate As SytaVan.NTSCheckBox
    Public WithEvents ckOpportun As SytaVan.NTSCheckBox
    Public WithEvents ckFax As SytaVan.NTSCheckBox
    Public WithEvents ckStatusComm As SytaVan.NTSCheckBox
    Public WithEvents ckEmail As SytaVan.NTSCheckBox
    Public WithEvents ckOrganig As SytaVan.NTSCheckBox
    Public WithEvents ckAppuntamenti As SytaVan.NTSCheckBox
    Public WithEvents ckAltro As SytaVan.NTSCheckBox
    Public WithEvents ckPosta As SytaVan.NTSCheckBox
    Public WithEvents tlbCerca As SytaVan.NTSBarButtonItem
    Public WithEvents tlbDettSez As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbApriCract As SytaVan.NTSBarButtonItem
    Public WithEvents tlbApriCollegamento As SytaVan.NTSBarButtonItem
    Public WithEvents pnFiltroLead As SytaVan.NTSPanel
    Public WithEvents edOrganig As SytaVan.NTSTextBoxNum
    Public WithEvents lbDesOrganig As SytaVan.NTSLabel
    Public WithEvents lbOrganig As SytaVan.NTSLabel
    Public WithEvents edLead As SytaVan.NTSTextBoxNum
    Public WithEvents lbDesLead As SytaVan.NTSLabel
    Public WithEvents lbLead As SytaVan.NTSLabel
    Public WithEvents opLead As SytaVan.NTSRadioButton
    Public WithEvents lbRicerca As SytaVan.NTSLabel
    Public WithEvents opEntrambi As SytaVan.NTSRadioButton
    Public WithEvents opPersona As SytaVan.NTSRadioButton
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NTSXXCRON))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbCerca = New SytaVan.NTSBarButtonItem()
        Me.tlbOrdinamento = New SytaVan.NTSBarButtonItem()
        Me.tlbDiario = New SytaVan.NTSBarButtonItem()
        Me.tlbAttivita = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbApriCract = New SytaVan.NTSBarButtonItem()
        Me.tlbDettSez = New SytaVan.NTSBarButtonItem()
        Me.tlbApriCollegamento = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnBarManager = New SytaVan.NTSPanel()
        Me.tvAgenda = New SytaVan.NTSTreeView()
        Me.pnAll = New SytaVan.NTSPanel()
        Me.pnAgenda = New SytaVan.NTSPanel()
        Me.pnFiltri = New SytaVan.NTSPanel()
        Me.ckAltro = New SytaVan.NTSCheckBox()
        Me.ckNote = New SytaVan.NTSCheckBox()
        Me.ckTelefonate = New SytaVan.NTSCheckBox()
        Me.ckOpportun = New SytaVan.NTSCheckBox()
        Me.ckPosta = New SytaVan.NTSCheckBox()
        Me.ckFax = New SytaVan.NTSCheckBox()
        Me.ckStatusComm = New SytaVan.NTSCheckBox()
        Me.ckEmail = New SytaVan.NTSCheckBox()
        Me.ckOrganig = New SytaVan.NTSCheckBox()
        Me.ckAppuntamenti = New SytaVan.NTSCheckBox()
        Me.ckOfferte = New SytaVan.NTSCheckBox()
        Me.lbMostra = New SytaVan.NTSLabel()
        Me.edAData = New SytaVan.NTSTextBoxData()
        Me.edDaData = New SytaVan.NTSTextBoxData()
        Me.NtsLabel1 = New SytaVan.NTSLabel()
        Me.lbDaData = New SytaVan.NTSLabel()
        Me.pnFiltroLead = New SytaVan.NTSPanel()
        Me.lbRicerca = New SytaVan.NTSLabel()
        Me.opEntrambi = New SytaVan.NTSRadioButton()
        Me.opPersona = New SytaVan.NTSRadioButton()
        Me.opLead = New SytaVan.NTSRadioButton()
        Me.edOrganig = New SytaVan.NTSTextBoxNum()
        Me.lbDesOrganig = New SytaVan.NTSLabel()
        Me.lbOrganig = New SytaVan.NTSLabel()
        Me.edLead = New SytaVan.NTSTextBoxNum()
        Me.lbDesLead = New SytaVan.NTSLabel()
        Me.lbLead = New SytaVan.NTSLabel()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.pnAgenda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAgenda.SuspendLayout()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri.SuspendLayout()
        CType(Me.ckAltro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckTelefonate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOpportun.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPosta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckStatusComm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOrganig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAppuntamenti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOfferte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFiltroLead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltroLead.SuspendLayout()
        CType(Me.opEntrambi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opPersona.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opLead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOrganig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me.pnBarManager
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbDiario, Me.tlbAttivita, Me.tlbOrdinamento, Me.tlbCerca, Me.tlbGuida, Me.tlbEsci, Me.tlbDettSez, Me.tlbApriCract, Me.tlbApriCollegamento, Me.tlbZoom})
        Me.NtsBarManager1.MaxItemId = 10
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCerca), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinamento), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDiario, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAttivita), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriCract), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDettSez), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriCollegamento), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbCerca
        '
        Me.tlbCerca.Caption = "Cerca"
        Me.tlbCerca.Glyph = CType(resources.GetObject("tlbCerca.Glyph"), System.Drawing.Image)
        Me.tlbCerca.GlyphPath = ""
        Me.tlbCerca.Id = 3
        Me.tlbCerca.Name = "tlbCerca"
        Me.tlbCerca.Visible = True
        '
        'tlbOrdinamento
        '
        Me.tlbOrdinamento.Caption = "Ordinamento"
        Me.tlbOrdinamento.Glyph = CType(resources.GetObject("tlbOrdinamento.Glyph"), System.Drawing.Image)
        Me.tlbOrdinamento.GlyphPath = ""
        Me.tlbOrdinamento.Id = 2
        Me.tlbOrdinamento.Name = "tlbOrdinamento"
        Me.tlbOrdinamento.Visible = True
        '
        'tlbDiario
        '
        Me.tlbDiario.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbDiario.Caption = "Diario"
        Me.tlbDiario.Down = True
        Me.tlbDiario.Glyph = CType(resources.GetObject("tlbDiario.Glyph"), System.Drawing.Image)
        Me.tlbDiario.GlyphPath = ""
        Me.tlbDiario.Id = 0
        Me.tlbDiario.Name = "tlbDiario"
        Me.tlbDiario.Visible = True
        '
        'tlbAttivita
        '
        Me.tlbAttivita.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbAttivita.Caption = "Lista Attività"
        Me.tlbAttivita.Glyph = CType(resources.GetObject("tlbAttivita.Glyph"), System.Drawing.Image)
        Me.tlbAttivita.GlyphPath = ""
        Me.tlbAttivita.Id = 1
        Me.tlbAttivita.Name = "tlbAttivita"
        Me.tlbAttivita.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 9
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbApriCract
        '
        Me.tlbApriCract.Caption = "Apri Attività"
        Me.tlbApriCract.Glyph = CType(resources.GetObject("tlbApriCract.Glyph"), System.Drawing.Image)
        Me.tlbApriCract.GlyphPath = ""
        Me.tlbApriCract.Id = 7
        Me.tlbApriCract.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApriCract.Name = "tlbApriCract"
        Me.tlbApriCract.Visible = True
        '
        'tlbDettSez
        '
        Me.tlbDettSez.Caption = "Dettaglio Sezione"
        Me.tlbDettSez.Glyph = CType(resources.GetObject("tlbDettSez.Glyph"), System.Drawing.Image)
        Me.tlbDettSez.GlyphPath = ""
        Me.tlbDettSez.Id = 6
        Me.tlbDettSez.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbDettSez.Name = "tlbDettSez"
        Me.tlbDettSez.Visible = True
        '
        'tlbApriCollegamento
        '
        Me.tlbApriCollegamento.Caption = "Apri Offerta\Opportunità\Email collegata"
        Me.tlbApriCollegamento.Glyph = CType(resources.GetObject("tlbApriCollegamento.Glyph"), System.Drawing.Image)
        Me.tlbApriCollegamento.GlyphPath = ""
        Me.tlbApriCollegamento.Id = 8
        Me.tlbApriCollegamento.Name = "tlbApriCollegamento"
        Me.tlbApriCollegamento.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Aiuto"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 4
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 5
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnBarManager
        '
        Me.pnBarManager.AllowDrop = True
        Me.pnBarManager.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBarManager.Appearance.Options.UseBackColor = True
        Me.pnBarManager.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBarManager.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnBarManager.Location = New System.Drawing.Point(0, 0)
        Me.pnBarManager.Name = "pnBarManager"
        Me.pnBarManager.NTSActiveTrasparency = True
        Me.pnBarManager.Size = New System.Drawing.Size(621, 30)
        Me.pnBarManager.TabIndex = 1
        Me.pnBarManager.Text = "NtsPanel0"
        '
        'tvAgenda
        '
        Me.tvAgenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvAgenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvAgenda.Location = New System.Drawing.Point(0, 0)
        Me.tvAgenda.Name = "tvAgenda"
        Me.tvAgenda.Size = New System.Drawing.Size(621, 106)
        Me.tvAgenda.TabIndex = 0
        '
        'pnAll
        '
        Me.pnAll.AllowDrop = True
        Me.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAll.Appearance.Options.UseBackColor = True
        Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAll.Controls.Add(Me.pnAgenda)
        Me.pnAll.Controls.Add(Me.pnFiltri)
        Me.pnAll.Controls.Add(Me.pnFiltroLead)
        Me.pnAll.Controls.Add(Me.pnBarManager)
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 30)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(621, 277)
        Me.pnAll.TabIndex = 0
        Me.pnAll.Text = "NtsPanel1"
        '
        'pnAgenda
        '
        Me.pnAgenda.AllowDrop = True
        Me.pnAgenda.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAgenda.Appearance.Options.UseBackColor = True
        Me.pnAgenda.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAgenda.Controls.Add(Me.tvAgenda)
        Me.pnAgenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAgenda.Location = New System.Drawing.Point(0, 171)
        Me.pnAgenda.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnAgenda.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnAgenda.Name = "pnAgenda"
        Me.pnAgenda.NTSActiveTrasparency = True
        Me.pnAgenda.Size = New System.Drawing.Size(621, 106)
        Me.pnAgenda.TabIndex = 1
        Me.pnAgenda.Text = "NtsPanel1"
        '
        'pnFiltri
        '
        Me.pnFiltri.AllowDrop = True
        Me.pnFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltri.Appearance.Options.UseBackColor = True
        Me.pnFiltri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltri.Controls.Add(Me.ckAltro)
        Me.pnFiltri.Controls.Add(Me.ckNote)
        Me.pnFiltri.Controls.Add(Me.ckTelefonate)
        Me.pnFiltri.Controls.Add(Me.ckOpportun)
        Me.pnFiltri.Controls.Add(Me.ckPosta)
        Me.pnFiltri.Controls.Add(Me.ckFax)
        Me.pnFiltri.Controls.Add(Me.ckStatusComm)
        Me.pnFiltri.Controls.Add(Me.ckEmail)
        Me.pnFiltri.Controls.Add(Me.ckOrganig)
        Me.pnFiltri.Controls.Add(Me.ckAppuntamenti)
        Me.pnFiltri.Controls.Add(Me.ckOfferte)
        Me.pnFiltri.Controls.Add(Me.lbMostra)
        Me.pnFiltri.Controls.Add(Me.edAData)
        Me.pnFiltri.Controls.Add(Me.edDaData)
        Me.pnFiltri.Controls.Add(Me.NtsLabel1)
        Me.pnFiltri.Controls.Add(Me.lbDaData)
        Me.pnFiltri.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFiltri.Location = New System.Drawing.Point(0, 79)
        Me.pnFiltri.Name = "pnFiltri"
        Me.pnFiltri.NTSActiveTrasparency = True
        Me.pnFiltri.Size = New System.Drawing.Size(621, 92)
        Me.pnFiltri.TabIndex = 2
        Me.pnFiltri.Text = "NtsPanel1"
        '
        'ckAltro
        '
        Me.ckAltro.EditValue = True
        Me.ckAltro.Location = New System.Drawing.Point(298, 45)
        Me.ckAltro.Name = "ckAltro"
        Me.ckAltro.NTSCheckValue = "S"
        Me.ckAltro.NTSUnCheckValue = "N"
        Me.ckAltro.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAltro.Properties.Appearance.Options.UseBackColor = True
        Me.ckAltro.Properties.AutoHeight = False
        Me.ckAltro.Properties.Caption = "Altro"
        Me.ckAltro.Size = New System.Drawing.Size(52, 18)
        Me.ckAltro.TabIndex = 3
        '
        'ckNote
        '
        Me.ckNote.EditValue = True
        Me.ckNote.Location = New System.Drawing.Point(173, 46)
        Me.ckNote.Name = "ckNote"
        Me.ckNote.NTSCheckValue = "S"
        Me.ckNote.NTSUnCheckValue = "N"
        Me.ckNote.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNote.Properties.Appearance.Options.UseBackColor = True
        Me.ckNote.Properties.AutoHeight = False
        Me.ckNote.Properties.Caption = "Note"
        Me.ckNote.Size = New System.Drawing.Size(52, 18)
        Me.ckNote.TabIndex = 3
        '
        'ckTelefonate
        '
        Me.ckTelefonate.EditValue = True
        Me.ckTelefonate.Location = New System.Drawing.Point(53, 5)
        Me.ckTelefonate.Name = "ckTelefonate"
        Me.ckTelefonate.NTSCheckValue = "S"
        Me.ckTelefonate.NTSUnCheckValue = "N"
        Me.ckTelefonate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTelefonate.Properties.Appearance.Options.UseBackColor = True
        Me.ckTelefonate.Properties.AutoHeight = False
        Me.ckTelefonate.Properties.Caption = "Telefonate"
        Me.ckTelefonate.Size = New System.Drawing.Size(119, 18)
        Me.ckTelefonate.TabIndex = 3
        '
        'ckOpportun
        '
        Me.ckOpportun.EditValue = True
        Me.ckOpportun.Location = New System.Drawing.Point(173, 25)
        Me.ckOpportun.Name = "ckOpportun"
        Me.ckOpportun.NTSCheckValue = "S"
        Me.ckOpportun.NTSUnCheckValue = "N"
        Me.ckOpportun.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOpportun.Properties.Appearance.Options.UseBackColor = True
        Me.ckOpportun.Properties.AutoHeight = False
        Me.ckOpportun.Properties.Caption = "Opportunità Aperte"
        Me.ckOpportun.Size = New System.Drawing.Size(119, 18)
        Me.ckOpportun.TabIndex = 3
        '
        'ckPosta
        '
        Me.ckPosta.EditValue = True
        Me.ckPosta.Location = New System.Drawing.Point(440, 5)
        Me.ckPosta.Name = "ckPosta"
        Me.ckPosta.NTSCheckValue = "S"
        Me.ckPosta.NTSUnCheckValue = "N"
        Me.ckPosta.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPosta.Properties.Appearance.Options.UseBackColor = True
        Me.ckPosta.Properties.AutoHeight = False
        Me.ckPosta.Properties.Caption = "Invii per Posta"
        Me.ckPosta.Size = New System.Drawing.Size(136, 18)
        Me.ckPosta.TabIndex = 3
        '
        'ckFax
        '
        Me.ckFax.EditValue = True
        Me.ckFax.Location = New System.Drawing.Point(298, 5)
        Me.ckFax.Name = "ckFax"
        Me.ckFax.NTSCheckValue = "S"
        Me.ckFax.NTSUnCheckValue = "N"
        Me.ckFax.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckFax.Properties.Appearance.Options.UseBackColor = True
        Me.ckFax.Properties.AutoHeight = False
        Me.ckFax.Properties.Caption = "Invii FAX"
        Me.ckFax.Size = New System.Drawing.Size(136, 18)
        Me.ckFax.TabIndex = 3
        '
        'ckStatusComm
        '
        Me.ckStatusComm.EditValue = True
        Me.ckStatusComm.Location = New System.Drawing.Point(440, 25)
        Me.ckStatusComm.Name = "ckStatusComm"
        Me.ckStatusComm.NTSCheckValue = "S"
        Me.ckStatusComm.NTSUnCheckValue = "N"
        Me.ckStatusComm.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckStatusComm.Properties.Appearance.Options.UseBackColor = True
        Me.ckStatusComm.Properties.AutoHeight = False
        Me.ckStatusComm.Properties.Caption = "Cambi Status Commerciale"
        Me.ckStatusComm.Size = New System.Drawing.Size(155, 18)
        Me.ckStatusComm.TabIndex = 3
        '
        'ckEmail
        '
        Me.ckEmail.EditValue = True
        Me.ckEmail.Location = New System.Drawing.Point(173, 5)
        Me.ckEmail.Name = "ckEmail"
        Me.ckEmail.NTSCheckValue = "S"
        Me.ckEmail.NTSUnCheckValue = "N"
        Me.ckEmail.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEmail.Properties.Appearance.Options.UseBackColor = True
        Me.ckEmail.Properties.AutoHeight = False
        Me.ckEmail.Properties.Caption = "Invii Email"
        Me.ckEmail.Size = New System.Drawing.Size(119, 18)
        Me.ckEmail.TabIndex = 3
        '
        'ckOrganig
        '
        Me.ckOrganig.EditValue = True
        Me.ckOrganig.Location = New System.Drawing.Point(298, 25)
        Me.ckOrganig.Name = "ckOrganig"
        Me.ckOrganig.NTSCheckValue = "S"
        Me.ckOrganig.NTSUnCheckValue = "N"
        Me.ckOrganig.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOrganig.Properties.Appearance.Options.UseBackColor = True
        Me.ckOrganig.Properties.AutoHeight = False
        Me.ckOrganig.Properties.Caption = "Cambi Organizzazione"
        Me.ckOrganig.Size = New System.Drawing.Size(136, 18)
        Me.ckOrganig.TabIndex = 3
        '
        'ckAppuntamenti
        '
        Me.ckAppuntamenti.EditValue = True
        Me.ckAppuntamenti.Location = New System.Drawing.Point(53, 45)
        Me.ckAppuntamenti.Name = "ckAppuntamenti"
        Me.ckAppuntamenti.NTSCheckValue = "S"
        Me.ckAppuntamenti.NTSUnCheckValue = "N"
        Me.ckAppuntamenti.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAppuntamenti.Properties.Appearance.Options.UseBackColor = True
        Me.ckAppuntamenti.Properties.AutoHeight = False
        Me.ckAppuntamenti.Properties.Caption = "Appuntamenti"
        Me.ckAppuntamenti.Size = New System.Drawing.Size(98, 18)
        Me.ckAppuntamenti.TabIndex = 3
        '
        'ckOfferte
        '
        Me.ckOfferte.EditValue = True
        Me.ckOfferte.Location = New System.Drawing.Point(53, 25)
        Me.ckOfferte.Name = "ckOfferte"
        Me.ckOfferte.NTSCheckValue = "S"
        Me.ckOfferte.NTSUnCheckValue = "N"
        Me.ckOfferte.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOfferte.Properties.Appearance.Options.UseBackColor = True
        Me.ckOfferte.Properties.AutoHeight = False
        Me.ckOfferte.Properties.Caption = "Emissione Offerte"
        Me.ckOfferte.Size = New System.Drawing.Size(114, 18)
        Me.ckOfferte.TabIndex = 3
        '
        'lbMostra
        '
        Me.lbMostra.AutoSize = True
        Me.lbMostra.BackColor = System.Drawing.Color.Transparent
        Me.lbMostra.Location = New System.Drawing.Point(6, 7)
        Me.lbMostra.Name = "lbMostra"
        Me.lbMostra.NTSDbField = ""
        Me.lbMostra.Size = New System.Drawing.Size(42, 13)
        Me.lbMostra.TabIndex = 2
        Me.lbMostra.Text = "Mostra:"
        Me.lbMostra.Tooltip = ""
        Me.lbMostra.UseMnemonic = False
        '
        'edAData
        '
        Me.edAData.EditValue = "31/12/2099"
        Me.edAData.Location = New System.Drawing.Point(163, 67)
        Me.edAData.Name = "edAData"
        Me.edAData.NTSDbField = ""
        Me.edAData.NTSForzaVisZoom = False
        Me.edAData.NTSOldValue = ""
        Me.edAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAData.Properties.AutoHeight = False
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAData.Properties.MaxLength = 65536
        Me.edAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAData.Size = New System.Drawing.Size(81, 20)
        Me.edAData.TabIndex = 1
        '
        'edDaData
        '
        Me.edDaData.EditValue = "01/01/1900"
        Me.edDaData.Location = New System.Drawing.Point(55, 67)
        Me.edDaData.Name = "edDaData"
        Me.edDaData.NTSDbField = ""
        Me.edDaData.NTSForzaVisZoom = False
        Me.edDaData.NTSOldValue = ""
        Me.edDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaData.Properties.AutoHeight = False
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaData.Properties.MaxLength = 65536
        Me.edDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaData.Size = New System.Drawing.Size(81, 20)
        Me.edDaData.TabIndex = 1
        '
        'NtsLabel1
        '
        Me.NtsLabel1.AutoSize = True
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(142, 70)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSDbField = ""
        Me.NtsLabel1.Size = New System.Drawing.Size(15, 13)
        Me.NtsLabel1.TabIndex = 0
        Me.NtsLabel1.Text = "al"
        Me.NtsLabel1.Tooltip = ""
        Me.NtsLabel1.UseMnemonic = False
        '
        'lbDaData
        '
        Me.lbDaData.AutoSize = True
        Me.lbDaData.BackColor = System.Drawing.Color.Transparent
        Me.lbDaData.Location = New System.Drawing.Point(6, 70)
        Me.lbDaData.Name = "lbDaData"
        Me.lbDaData.NTSDbField = ""
        Me.lbDaData.Size = New System.Drawing.Size(23, 13)
        Me.lbDaData.TabIndex = 0
        Me.lbDaData.Text = "Dal"
        Me.lbDaData.Tooltip = ""
        Me.lbDaData.UseMnemonic = False
        '
        'pnFiltroLead
        '
        Me.pnFiltroLead.AllowDrop = True
        Me.pnFiltroLead.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltroLead.Appearance.Options.UseBackColor = True
        Me.pnFiltroLead.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltroLead.Controls.Add(Me.lbRicerca)
        Me.pnFiltroLead.Controls.Add(Me.opEntrambi)
        Me.pnFiltroLead.Controls.Add(Me.opPersona)
        Me.pnFiltroLead.Controls.Add(Me.opLead)
        Me.pnFiltroLead.Controls.Add(Me.edOrganig)
        Me.pnFiltroLead.Controls.Add(Me.lbDesOrganig)
        Me.pnFiltroLead.Controls.Add(Me.lbOrganig)
        Me.pnFiltroLead.Controls.Add(Me.edLead)
        Me.pnFiltroLead.Controls.Add(Me.lbDesLead)
        Me.pnFiltroLead.Controls.Add(Me.lbLead)
        Me.pnFiltroLead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFiltroLead.Location = New System.Drawing.Point(0, 30)
        Me.pnFiltroLead.Name = "pnFiltroLead"
        Me.pnFiltroLead.NTSActiveTrasparency = True
        Me.pnFiltroLead.Size = New System.Drawing.Size(621, 49)
        Me.pnFiltroLead.TabIndex = 3
        Me.pnFiltroLead.Text = "NtsPanel1"
        '
        'lbRicerca
        '
        Me.lbRicerca.AutoSize = True
        Me.lbRicerca.BackColor = System.Drawing.Color.Transparent
        Me.lbRicerca.Location = New System.Drawing.Point(6, 7)
        Me.lbRicerca.Name = "lbRicerca"
        Me.lbRicerca.NTSDbField = ""
        Me.lbRicerca.Size = New System.Drawing.Size(47, 13)
        Me.lbRicerca.TabIndex = 6
        Me.lbRicerca.Text = "Filtra per"
        Me.lbRicerca.Tooltip = ""
        Me.lbRicerca.UseMnemonic = False
        '
        'opEntrambi
        '
        Me.opEntrambi.Location = New System.Drawing.Point(202, 5)
        Me.opEntrambi.Name = "opEntrambi"
        Me.opEntrambi.NTSCheckValue = "S"
        Me.opEntrambi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opEntrambi.Properties.Appearance.Options.UseBackColor = True
        Me.opEntrambi.Properties.AutoHeight = False
        Me.opEntrambi.Properties.Caption = "Entrambi"
        Me.opEntrambi.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opEntrambi.Size = New System.Drawing.Size(78, 19)
        Me.opEntrambi.TabIndex = 5
        '
        'opPersona
        '
        Me.opPersona.Location = New System.Drawing.Point(123, 5)
        Me.opPersona.Name = "opPersona"
        Me.opPersona.NTSCheckValue = "S"
        Me.opPersona.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opPersona.Properties.Appearance.Options.UseBackColor = True
        Me.opPersona.Properties.AutoHeight = False
        Me.opPersona.Properties.Caption = "Persona"
        Me.opPersona.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opPersona.Size = New System.Drawing.Size(73, 19)
        Me.opPersona.TabIndex = 5
        '
        'opLead
        '
        Me.opLead.EditValue = True
        Me.opLead.Location = New System.Drawing.Point(55, 5)
        Me.opLead.Name = "opLead"
        Me.opLead.NTSCheckValue = "S"
        Me.opLead.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opLead.Properties.Appearance.Options.UseBackColor = True
        Me.opLead.Properties.AutoHeight = False
        Me.opLead.Properties.Caption = "Lead"
        Me.opLead.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opLead.Size = New System.Drawing.Size(62, 19)
        Me.opLead.TabIndex = 5
        '
        'edOrganig
        '
        Me.edOrganig.EditValue = "0"
        Me.edOrganig.Location = New System.Drawing.Point(345, 27)
        Me.edOrganig.Name = "edOrganig"
        Me.edOrganig.NTSDbField = ""
        Me.edOrganig.NTSFormat = "0"
        Me.edOrganig.NTSForzaVisZoom = False
        Me.edOrganig.NTSOldValue = ""
        Me.edOrganig.Properties.Appearance.Options.UseTextOptions = True
        Me.edOrganig.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOrganig.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOrganig.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOrganig.Properties.AutoHeight = False
        Me.edOrganig.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOrganig.Properties.MaxLength = 65536
        Me.edOrganig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOrganig.Size = New System.Drawing.Size(56, 20)
        Me.edOrganig.TabIndex = 4
        '
        'lbDesOrganig
        '
        Me.lbDesOrganig.BackColor = System.Drawing.Color.Transparent
        Me.lbDesOrganig.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesOrganig.Location = New System.Drawing.Point(404, 27)
        Me.lbDesOrganig.Name = "lbDesOrganig"
        Me.lbDesOrganig.NTSDbField = ""
        Me.lbDesOrganig.Size = New System.Drawing.Size(211, 20)
        Me.lbDesOrganig.TabIndex = 3
        Me.lbDesOrganig.Tooltip = ""
        Me.lbDesOrganig.UseMnemonic = False
        '
        'lbOrganig
        '
        Me.lbOrganig.AutoSize = True
        Me.lbOrganig.BackColor = System.Drawing.Color.Transparent
        Me.lbOrganig.Location = New System.Drawing.Point(293, 30)
        Me.lbOrganig.Name = "lbOrganig"
        Me.lbOrganig.NTSDbField = ""
        Me.lbOrganig.Size = New System.Drawing.Size(46, 13)
        Me.lbOrganig.TabIndex = 2
        Me.lbOrganig.Text = "Persona"
        Me.lbOrganig.Tooltip = ""
        Me.lbOrganig.UseMnemonic = False
        '
        'edLead
        '
        Me.edLead.EditValue = "0"
        Me.edLead.Location = New System.Drawing.Point(55, 27)
        Me.edLead.Name = "edLead"
        Me.edLead.NTSDbField = ""
        Me.edLead.NTSFormat = "0"
        Me.edLead.NTSForzaVisZoom = False
        Me.edLead.NTSOldValue = ""
        Me.edLead.Properties.Appearance.Options.UseTextOptions = True
        Me.edLead.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edLead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLead.Properties.AutoHeight = False
        Me.edLead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLead.Properties.MaxLength = 65536
        Me.edLead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLead.Size = New System.Drawing.Size(56, 20)
        Me.edLead.TabIndex = 1
        '
        'lbDesLead
        '
        Me.lbDesLead.BackColor = System.Drawing.Color.Transparent
        Me.lbDesLead.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesLead.Location = New System.Drawing.Point(114, 27)
        Me.lbDesLead.Name = "lbDesLead"
        Me.lbDesLead.NTSDbField = ""
        Me.lbDesLead.Size = New System.Drawing.Size(176, 20)
        Me.lbDesLead.TabIndex = 0
        Me.lbDesLead.Tooltip = ""
        Me.lbDesLead.UseMnemonic = False
        '
        'lbLead
        '
        Me.lbLead.AutoSize = True
        Me.lbLead.BackColor = System.Drawing.Color.Transparent
        Me.lbLead.Location = New System.Drawing.Point(6, 30)
        Me.lbLead.Name = "lbLead"
        Me.lbLead.NTSDbField = ""
        Me.lbLead.Size = New System.Drawing.Size(31, 13)
        Me.lbLead.TabIndex = 0
        Me.lbLead.Text = "Lead"
        Me.lbLead.Tooltip = ""
        Me.lbLead.UseMnemonic = False
        '
        'NTSXXCRON
        '
        Me.Controls.Add(Me.pnAll)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "NTSXXCRON"
        Me.Size = New System.Drawing.Size(621, 307)
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBarManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.pnAgenda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAgenda.ResumeLayout(False)
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri.ResumeLayout(False)
        Me.pnFiltri.PerformLayout()
        CType(Me.ckAltro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckTelefonate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOpportun.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPosta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckStatusComm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOrganig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAppuntamenti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOfferte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFiltroLead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltroLead.ResumeLayout(False)
        Me.pnFiltroLead.PerformLayout()
        CType(Me.opEntrambi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opPersona.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opLead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOrganig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
