<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMPRCAGE_F
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        Me.Moduli_P = &H3FFFFFFF

        Me.ModuliExt_P = &H3FFFFFFF

        Me.ModuliSup_P = 0

        Me.ModuliSupExt_P = 0

        Me.ModuliPtn_P = 0

        Me.ModuliPtnExt_P = 0
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbNuovo As NTSBarButtonItem
    Public WithEvents tlbSalva As NTSBarButtonItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents tlbStampa As NTSBarButtonItem
    Public WithEvents tlbStampaVideo As NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbImpostaStampante As NTSBarButtonItem
    Public WithEvents pnAgente As NTSPanel
    Public WithEvents pnPerprovv As NTSPanel
    Public WithEvents lbDesAnag As NTSLabel
    Public WithEvents cbTb_tippro As NTSComboBox
    Public WithEvents cbTb_tiptab As NTSComboBox
    Public WithEvents edTb_giorni As NTSTextBoxNum
    Public WithEvents edTb_codforn As NTSTextBoxNum
    Public WithEvents edTb_descage As NTSTextBoxStr
    Public WithEvents edTb_codcage As NTSTextBoxNum
    Public WithEvents lbDecor As NTSLabel
    Public WithEvents lbNominativo As NTSLabel
    Public WithEvents lbMod As NTSLabel
    Public WithEvents lbPerc As NTSLabel
    Public WithEvents lbCodanag As NTSLabel
    Public WithEvents lbCodcage As NTSLabel
    Public WithEvents tlbPrimo As NTSBarButtonItem
    Public WithEvents tlbPrecedente As NTSBarButtonItem
    Public WithEvents tlbSuccessivo As NTSBarButtonItem
    Public WithEvents tlbUltimo As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents ceProvv As NTSXXPROV

    '
    'ATTENZIONE: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMPRCAGE_F))
        Me.NtsBarManager1 = New NTSBarManager
        Me.tlbMain = New NTSBar
        Me.tlbNuovo = New NTSBarButtonItem
        Me.tlbSalva = New NTSBarButtonItem
        Me.tlbRipristina = New NTSBarButtonItem
        Me.tlbCancella = New NTSBarButtonItem
        Me.tlbZoom = New NTSBarButtonItem
        Me.tlbPrimo = New NTSBarButtonItem
        Me.tlbPrecedente = New NTSBarButtonItem
        Me.tlbSuccessivo = New NTSBarButtonItem
        Me.tlbUltimo = New NTSBarButtonItem
        Me.tlbStrumenti = New NTSBarSubItem
        Me.tlbImpostaStampante = New NTSBarButtonItem
        Me.tlbStampa = New NTSBarButtonItem
        Me.tlbStampaVideo = New NTSBarButtonItem
        Me.tlbGuida = New NTSBarButtonItem
        Me.tlbEsci = New NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.ceProvv = New NTSXXPROV
        Me.pnPerprovv = New NTSPanel
        Me.pnAgente = New NTSPanel
        Me.lbDesAnag = New NTSLabel
        Me.cbTb_tippro = New NTSComboBox
        Me.cbTb_tiptab = New NTSComboBox
        Me.edTb_giorni = New NTSTextBoxNum
        Me.edTb_codforn = New NTSTextBoxNum
        Me.edTb_descage = New NTSTextBoxStr
        Me.edTb_codcage = New NTSTextBoxNum
        Me.lbDecor = New NTSLabel
        Me.lbNominativo = New NTSLabel
        Me.lbMod = New NTSLabel
        Me.lbPerc = New NTSLabel
        Me.lbCodanag = New NTSLabel
        Me.lbCodcage = New NTSLabel
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPerprovv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPerprovv.SuspendLayout()
        CType(Me.pnAgente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAgente.SuspendLayout()
        CType(Me.cbTb_tippro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_tiptab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_giorni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_codforn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_descage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_codcage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbNuovo, Me.tlbPrimo, Me.tlbPrecedente, Me.tlbSuccessivo, Me.tlbUltimo, Me.tlbZoom})
        Me.NtsBarManager1.MaxItemId = 27
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrimo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecedente), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSuccessivo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbUltimo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbNuovo.Id = 18
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 2
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 3
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 26
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbPrimo
        '
        Me.tlbPrimo.Caption = "Primo"
        Me.tlbPrimo.Glyph = CType(resources.GetObject("tlbPrimo.Glyph"), System.Drawing.Image)
        Me.tlbPrimo.Id = 20
        Me.tlbPrimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.P Or System.Windows.Forms.Keys.Control))
        Me.tlbPrimo.Name = "tlbPrimo"
        Me.tlbPrimo.Visible = True
        '
        'tlbPrecedente
        '
        Me.tlbPrecedente.Caption = "Precedente"
        Me.tlbPrecedente.Glyph = CType(resources.GetObject("tlbPrecedente.Glyph"), System.Drawing.Image)
        Me.tlbPrecedente.Id = 21
        Me.tlbPrecedente.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.R Or System.Windows.Forms.Keys.Control))
        Me.tlbPrecedente.Name = "tlbPrecedente"
        Me.tlbPrecedente.Visible = True
        '
        'tlbSuccessivo
        '
        Me.tlbSuccessivo.Caption = "Sucessivo"
        Me.tlbSuccessivo.Glyph = CType(resources.GetObject("tlbSuccessivo.Glyph"), System.Drawing.Image)
        Me.tlbSuccessivo.Id = 22
        Me.tlbSuccessivo.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.S Or System.Windows.Forms.Keys.Control))
        Me.tlbSuccessivo.Name = "tlbSuccessivo"
        Me.tlbSuccessivo.Visible = True
        '
        'tlbUltimo
        '
        Me.tlbUltimo.Caption = "Ultimo"
        Me.tlbUltimo.Glyph = CType(resources.GetObject("tlbUltimo.Glyph"), System.Drawing.Image)
        Me.tlbUltimo.Id = 23
        Me.tlbUltimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.U Or System.Windows.Forms.Keys.Control))
        Me.tlbUltimo.Name = "tlbUltimo"
        Me.tlbUltimo.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 15
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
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
        'ceProvv
        '
        Me.ceProvv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ceProvv.Location = New System.Drawing.Point(0, 0)
        Me.ceProvv.MinimumSize = New System.Drawing.Size(504, 294)
        Me.ceProvv.Name = "ceProvv"
        Me.ceProvv.PerClasseArt = 0
        Me.ceProvv.PerClasseCli = 0
        Me.ceProvv.PerCodart = ""
        Me.ceProvv.PerCodartRoot = ""
        Me.ceProvv.PerCodcage = 0
        Me.ceProvv.PerConto = 0
        Me.ceProvv.Size = New System.Drawing.Size(556, 299)
        Me.ceProvv.strNomeCampo = ""
        Me.ceProvv.TabIndex = 1
        Me.ceProvv.TipoProvv = 0
        '
        'pnPerprovv
        '
        Me.pnPerprovv.AllowDrop = True
        Me.pnPerprovv.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPerprovv.Appearance.Options.UseBackColor = True
        Me.pnPerprovv.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPerprovv.Controls.Add(Me.ceProvv)
        Me.pnPerprovv.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPerprovv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPerprovv.Location = New System.Drawing.Point(0, 148)
        Me.pnPerprovv.Name = "pnPerprovv"
        Me.pnPerprovv.NTSActiveTrasparency = True
        Me.pnPerprovv.Size = New System.Drawing.Size(556, 299)
        Me.pnPerprovv.TabIndex = 0
        Me.pnPerprovv.Text = "NtsPanel1"
        '
        'pnAgente
        '
        Me.pnAgente.AllowDrop = True
        Me.pnAgente.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAgente.Appearance.Options.UseBackColor = True
        Me.pnAgente.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAgente.Controls.Add(Me.lbDesAnag)
        Me.pnAgente.Controls.Add(Me.cbTb_tippro)
        Me.pnAgente.Controls.Add(Me.cbTb_tiptab)
        Me.pnAgente.Controls.Add(Me.edTb_giorni)
        Me.pnAgente.Controls.Add(Me.edTb_codforn)
        Me.pnAgente.Controls.Add(Me.edTb_descage)
        Me.pnAgente.Controls.Add(Me.edTb_codcage)
        Me.pnAgente.Controls.Add(Me.lbDecor)
        Me.pnAgente.Controls.Add(Me.lbNominativo)
        Me.pnAgente.Controls.Add(Me.lbMod)
        Me.pnAgente.Controls.Add(Me.lbPerc)
        Me.pnAgente.Controls.Add(Me.lbCodanag)
        Me.pnAgente.Controls.Add(Me.lbCodcage)
        Me.pnAgente.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAgente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnAgente.Location = New System.Drawing.Point(0, 30)
        Me.pnAgente.Name = "pnAgente"
        Me.pnAgente.NTSActiveTrasparency = True
        Me.pnAgente.Size = New System.Drawing.Size(556, 118)
        Me.pnAgente.TabIndex = 5
        Me.pnAgente.Text = "NtsPanel1"
        '
        'lbDesAnag
        '
        Me.lbDesAnag.BackColor = System.Drawing.Color.Transparent
        Me.lbDesAnag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesAnag.Location = New System.Drawing.Point(237, 49)
        Me.lbDesAnag.Name = "lbDesAnag"
        Me.lbDesAnag.NTSDbField = ""
        Me.lbDesAnag.Size = New System.Drawing.Size(299, 20)
        Me.lbDesAnag.TabIndex = 16
        Me.lbDesAnag.Tooltip = ""
        Me.lbDesAnag.UseMnemonic = False
        '
        'cbTb_tippro
        '
        Me.cbTb_tippro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_tippro.DataSource = Nothing
        Me.cbTb_tippro.DisplayMember = ""
        Me.cbTb_tippro.Location = New System.Drawing.Point(131, 93)
        Me.cbTb_tippro.Name = "cbTb_tippro"
        Me.cbTb_tippro.NTSDbField = ""
        Me.cbTb_tippro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_tippro.Properties.DropDownRows = 30
        Me.cbTb_tippro.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTb_tippro.SelectedValue = ""
        Me.cbTb_tippro.Size = New System.Drawing.Size(144, 20)
        Me.cbTb_tippro.TabIndex = 15
        Me.cbTb_tippro.ValueMember = ""
        '
        'cbTb_tiptab
        '
        Me.cbTb_tiptab.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_tiptab.DataSource = Nothing
        Me.cbTb_tiptab.DisplayMember = ""
        Me.cbTb_tiptab.Location = New System.Drawing.Point(131, 71)
        Me.cbTb_tiptab.Name = "cbTb_tiptab"
        Me.cbTb_tiptab.NTSDbField = ""
        Me.cbTb_tiptab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_tiptab.Properties.DropDownRows = 30
        Me.cbTb_tiptab.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTb_tiptab.SelectedValue = ""
        Me.cbTb_tiptab.Size = New System.Drawing.Size(144, 20)
        Me.cbTb_tiptab.TabIndex = 14
        Me.cbTb_tiptab.ValueMember = ""
        '
        'edTb_giorni
        '
        Me.edTb_giorni.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edTb_giorni.EditValue = "0"
        Me.edTb_giorni.Location = New System.Drawing.Point(471, 93)
        Me.edTb_giorni.Name = "edTb_giorni"
        Me.edTb_giorni.NTSDbField = ""
        Me.edTb_giorni.NTSFormat = "0"
        Me.edTb_giorni.NTSForzaVisZoom = False
        Me.edTb_giorni.NTSOldValue = ""
        Me.edTb_giorni.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_giorni.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_giorni.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_giorni.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_giorni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_giorni.Properties.MaxLength = 65536
        Me.edTb_giorni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_giorni.Size = New System.Drawing.Size(65, 20)
        Me.edTb_giorni.TabIndex = 12
        '
        'edTb_codforn
        '
        Me.edTb_codforn.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_codforn.EditValue = "0"
        Me.edTb_codforn.Location = New System.Drawing.Point(131, 49)
        Me.edTb_codforn.Name = "edTb_codforn"
        Me.edTb_codforn.NTSDbField = ""
        Me.edTb_codforn.NTSFormat = "0"
        Me.edTb_codforn.NTSForzaVisZoom = False
        Me.edTb_codforn.NTSOldValue = ""
        Me.edTb_codforn.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_codforn.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_codforn.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_codforn.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_codforn.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_codforn.Properties.MaxLength = 65536
        Me.edTb_codforn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_codforn.Size = New System.Drawing.Size(100, 20)
        Me.edTb_codforn.TabIndex = 10
        '
        'edTb_descage
        '
        Me.edTb_descage.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_descage.Location = New System.Drawing.Point(131, 27)
        Me.edTb_descage.Name = "edTb_descage"
        Me.edTb_descage.NTSDbField = ""
        Me.edTb_descage.NTSForzaVisZoom = False
        Me.edTb_descage.NTSOldValue = ""
        Me.edTb_descage.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_descage.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_descage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_descage.Properties.MaxLength = 65536
        Me.edTb_descage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_descage.Size = New System.Drawing.Size(236, 20)
        Me.edTb_descage.TabIndex = 9
        '
        'edTb_codcage
        '
        Me.edTb_codcage.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_codcage.EditValue = "0"
        Me.edTb_codcage.Enabled = False
        Me.edTb_codcage.Location = New System.Drawing.Point(131, 5)
        Me.edTb_codcage.Name = "edTb_codcage"
        Me.edTb_codcage.NTSDbField = ""
        Me.edTb_codcage.NTSFormat = "0"
        Me.edTb_codcage.NTSForzaVisZoom = False
        Me.edTb_codcage.NTSOldValue = ""
        Me.edTb_codcage.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_codcage.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_codcage.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_codcage.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_codcage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_codcage.Properties.MaxLength = 65536
        Me.edTb_codcage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_codcage.Size = New System.Drawing.Size(57, 20)
        Me.edTb_codcage.TabIndex = 8
        '
        'lbDecor
        '
        Me.lbDecor.AutoSize = True
        Me.lbDecor.BackColor = System.Drawing.Color.Transparent
        Me.lbDecor.Location = New System.Drawing.Point(316, 96)
        Me.lbDecor.Name = "lbDecor"
        Me.lbDecor.NTSDbField = ""
        Me.lbDecor.Size = New System.Drawing.Size(149, 13)
        Me.lbDecor.TabIndex = 6
        Me.lbDecor.Text = "Decorrenza matur.provv.(gg)"
        Me.lbDecor.Tooltip = ""
        Me.lbDecor.UseMnemonic = False
        '
        'lbNominativo
        '
        Me.lbNominativo.AutoSize = True
        Me.lbNominativo.BackColor = System.Drawing.Color.Transparent
        Me.lbNominativo.Location = New System.Drawing.Point(12, 30)
        Me.lbNominativo.Name = "lbNominativo"
        Me.lbNominativo.NTSDbField = ""
        Me.lbNominativo.Size = New System.Drawing.Size(60, 13)
        Me.lbNominativo.TabIndex = 5
        Me.lbNominativo.Text = "Nominativo"
        Me.lbNominativo.Tooltip = ""
        Me.lbNominativo.UseMnemonic = False
        '
        'lbMod
        '
        Me.lbMod.AutoSize = True
        Me.lbMod.BackColor = System.Drawing.Color.Transparent
        Me.lbMod.Location = New System.Drawing.Point(12, 96)
        Me.lbMod.Name = "lbMod"
        Me.lbMod.NTSDbField = ""
        Me.lbMod.Size = New System.Drawing.Size(107, 13)
        Me.lbMod.TabIndex = 3
        Me.lbMod.Text = "Mod. corresponsione"
        Me.lbMod.Tooltip = ""
        Me.lbMod.UseMnemonic = False
        '
        'lbPerc
        '
        Me.lbPerc.AutoSize = True
        Me.lbPerc.BackColor = System.Drawing.Color.Transparent
        Me.lbPerc.Location = New System.Drawing.Point(11, 74)
        Me.lbPerc.Name = "lbPerc"
        Me.lbPerc.NTSDbField = ""
        Me.lbPerc.Size = New System.Drawing.Size(104, 13)
        Me.lbPerc.TabIndex = 2
        Me.lbPerc.Text = "Percentuali riferite a"
        Me.lbPerc.Tooltip = ""
        Me.lbPerc.UseMnemonic = False
        '
        'lbCodanag
        '
        Me.lbCodanag.AutoSize = True
        Me.lbCodanag.BackColor = System.Drawing.Color.Transparent
        Me.lbCodanag.Location = New System.Drawing.Point(12, 52)
        Me.lbCodanag.Name = "lbCodanag"
        Me.lbCodanag.NTSDbField = ""
        Me.lbCodanag.Size = New System.Drawing.Size(93, 13)
        Me.lbCodanag.TabIndex = 1
        Me.lbCodanag.Text = "Codice anagrafico"
        Me.lbCodanag.Tooltip = ""
        Me.lbCodanag.UseMnemonic = False
        '
        'lbCodcage
        '
        Me.lbCodcage.AutoSize = True
        Me.lbCodcage.BackColor = System.Drawing.Color.Transparent
        Me.lbCodcage.Location = New System.Drawing.Point(12, 9)
        Me.lbCodcage.Name = "lbCodcage"
        Me.lbCodcage.NTSDbField = ""
        Me.lbCodcage.Size = New System.Drawing.Size(76, 13)
        Me.lbCodcage.TabIndex = 0
        Me.lbCodcage.Text = "Codice agente"
        Me.lbCodcage.Tooltip = ""
        Me.lbCodcage.UseMnemonic = False
        '
        'FRMPRCAGE_F
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(556, 447)
        Me.Controls.Add(Me.pnPerprovv)
        Me.Controls.Add(Me.pnAgente)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMPRCAGE_F"
        Me.Text = "TABELLA CODICI AGENTE"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPerprovv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPerprovv.ResumeLayout(False)
        CType(Me.pnAgente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAgente.ResumeLayout(False)
        Me.pnAgente.PerformLayout()
        CType(Me.cbTb_tippro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_tiptab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_giorni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_codforn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_descage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_codcage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
