Imports SytaVan.CLN__STD
Partial Class FRM__GACC
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla all'interno dell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM__GACC))
        Me.NtsBarManager1 = New NTSBarManager
        Me.tlbMain = New NTSBar
        Me.tlbGuida = New NTSBarButtonItem
        Me.tlbEsci = New NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.lbFiltro = New NTSLabel
        Me.cbModo = New NTSComboBox
        Me.lbModperat = New NTSLabel
        Me.edFiltro = New NTSTextBoxStr
        Me.pnThree = New NTSPanel
        Me.trGacc = New NTSTreeView
        Me.pnCorpo = New NTSPanel
        Me.cmdBloccaTutto = New NTSButton
        Me.cmdSbloccaTutto = New NTSButton
        Me.lbRiga = New NTSLabel
        Me.cmdAccc = New NTSButton
        Me.cmdGron = New NTSButton
        Me.lbNotaBlu = New NTSLabel
        Me.lbNotaRossa = New NTSLabel
        Me.cmdBloccaSbloccaOperat = New NTSButton
        Me.cmdProcedi = New NTSButton
        Me.cmdOperatore = New NTSButton
        Me.cmdGruppoOperatori = New NTSButton
        Me.cmdBloccaSbloccaRuolo = New NTSButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbModo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFiltro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnThree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnThree.SuspendLayout()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCorpo.SuspendLayout()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 19
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 11
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        '
        'barDockControlBottom
        '
        '
        'barDockControlLeft
        '
        '
        'barDockControlRight
        '
        '
        'lbFiltro
        '
        Me.lbFiltro.AutoSize = True
        Me.lbFiltro.BackColor = System.Drawing.Color.Transparent
        Me.lbFiltro.Location = New System.Drawing.Point(9, 41)
        Me.lbFiltro.Name = "lbFiltro"
        Me.lbFiltro.NTSDbField = ""
        Me.lbFiltro.Size = New System.Drawing.Size(31, 13)
        Me.lbFiltro.TabIndex = 3
        Me.lbFiltro.Text = "Filtro"
        Me.lbFiltro.Tooltip = ""
        Me.lbFiltro.UseMnemonic = False
        '
        'cbModo
        '
        Me.cbModo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbModo.DataSource = Nothing
        Me.cbModo.DisplayMember = ""
        Me.cbModo.Location = New System.Drawing.Point(111, 12)
        Me.cbModo.Name = "cbModo"
        Me.cbModo.NTSDbField = ""
        Me.cbModo.Properties.AutoHeight = False
        Me.cbModo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbModo.Properties.DropDownRows = 30
        Me.cbModo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbModo.SelectedValue = ""
        Me.cbModo.Size = New System.Drawing.Size(210, 20)
        Me.cbModo.TabIndex = 2
        Me.cbModo.ValueMember = ""
        '
        'lbModperat
        '
        Me.lbModperat.AutoSize = True
        Me.lbModperat.BackColor = System.Drawing.Color.Transparent
        Me.lbModperat.Location = New System.Drawing.Point(9, 15)
        Me.lbModperat.Name = "lbModperat"
        Me.lbModperat.NTSDbField = ""
        Me.lbModperat.Size = New System.Drawing.Size(96, 13)
        Me.lbModperat.TabIndex = 1
        Me.lbModperat.Text = "Modalità operativa"
        Me.lbModperat.Tooltip = ""
        Me.lbModperat.UseMnemonic = False
        '
        'edFiltro
        '
        Me.edFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFiltro.Location = New System.Drawing.Point(111, 38)
        Me.edFiltro.Name = "edFiltro"
        Me.edFiltro.NTSDbField = ""
        Me.edFiltro.NTSForzaVisZoom = False
        Me.edFiltro.NTSOldValue = ""
        Me.edFiltro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFiltro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFiltro.Properties.AutoHeight = False
        Me.edFiltro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edFiltro.Properties.MaxLength = 65536
        Me.edFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFiltro.Size = New System.Drawing.Size(210, 20)
        Me.edFiltro.TabIndex = 0
        '
        'pnThree
        '
        Me.pnThree.AllowDrop = True
        Me.pnThree.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnThree.Appearance.Options.UseBackColor = True
        Me.pnThree.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnThree.Controls.Add(Me.trGacc)
        Me.pnThree.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnThree.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnThree.Location = New System.Drawing.Point(0, 26)
        Me.pnThree.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnThree.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnThree.Name = "pnThree"
        Me.pnThree.NTSActiveTrasparency = True
        Me.pnThree.Size = New System.Drawing.Size(318, 403)
        Me.pnThree.TabIndex = 5
        Me.pnThree.Text = "NtsPanel1"
        '
        'trGacc
        '
        Me.trGacc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trGacc.Location = New System.Drawing.Point(0, 0)
        Me.trGacc.Name = "trGacc"
        Me.trGacc.Size = New System.Drawing.Size(318, 403)
        Me.trGacc.TabIndex = 8
        '
        'pnCorpo
        '
        Me.pnCorpo.AllowDrop = True
        Me.pnCorpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCorpo.Appearance.Options.UseBackColor = True
        Me.pnCorpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpo.Controls.Add(Me.cmdBloccaTutto)
        Me.pnCorpo.Controls.Add(Me.cmdSbloccaTutto)
        Me.pnCorpo.Controls.Add(Me.lbRiga)
        Me.pnCorpo.Controls.Add(Me.cmdAccc)
        Me.pnCorpo.Controls.Add(Me.cmdGron)
        Me.pnCorpo.Controls.Add(Me.lbNotaBlu)
        Me.pnCorpo.Controls.Add(Me.lbNotaRossa)
        Me.pnCorpo.Controls.Add(Me.cmdBloccaSbloccaOperat)
        Me.pnCorpo.Controls.Add(Me.cmdProcedi)
        Me.pnCorpo.Controls.Add(Me.cmdOperatore)
        Me.pnCorpo.Controls.Add(Me.cmdGruppoOperatori)
        Me.pnCorpo.Controls.Add(Me.lbModperat)
        Me.pnCorpo.Controls.Add(Me.cbModo)
        Me.pnCorpo.Controls.Add(Me.lbFiltro)
        Me.pnCorpo.Controls.Add(Me.edFiltro)
        Me.pnCorpo.Controls.Add(Me.cmdBloccaSbloccaRuolo)
        Me.pnCorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCorpo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCorpo.Location = New System.Drawing.Point(318, 26)
        Me.pnCorpo.Name = "pnCorpo"
        Me.pnCorpo.NTSActiveTrasparency = True
        Me.pnCorpo.Size = New System.Drawing.Size(327, 403)
        Me.pnCorpo.TabIndex = 7
        Me.pnCorpo.Text = "NtsPanel1"
        '
        'cmdBloccaTutto
        '
        Me.cmdBloccaTutto.ImagePath = ""
        Me.cmdBloccaTutto.ImageText = ""
        Me.cmdBloccaTutto.Location = New System.Drawing.Point(111, 79)
        Me.cmdBloccaTutto.Name = "cmdBloccaTutto"
        Me.cmdBloccaTutto.NTSContextMenu = Nothing
        Me.cmdBloccaTutto.Size = New System.Drawing.Size(102, 28)
        Me.cmdBloccaTutto.TabIndex = 19
        Me.cmdBloccaTutto.Text = "Blocca Tutto"
        '
        'cmdSbloccaTutto
        '
        Me.cmdSbloccaTutto.ImagePath = ""
        Me.cmdSbloccaTutto.ImageText = ""
        Me.cmdSbloccaTutto.Location = New System.Drawing.Point(219, 79)
        Me.cmdSbloccaTutto.Name = "cmdSbloccaTutto"
        Me.cmdSbloccaTutto.NTSContextMenu = Nothing
        Me.cmdSbloccaTutto.Size = New System.Drawing.Size(102, 28)
        Me.cmdSbloccaTutto.TabIndex = 18
        Me.cmdSbloccaTutto.Text = "Sblocca Tutto"
        '
        'lbRiga
        '
        Me.lbRiga.AutoSize = True
        Me.lbRiga.BackColor = System.Drawing.Color.Transparent
        Me.lbRiga.Location = New System.Drawing.Point(9, 290)
        Me.lbRiga.Name = "lbRiga"
        Me.lbRiga.NTSDbField = ""
        Me.lbRiga.Size = New System.Drawing.Size(313, 13)
        Me.lbRiga.TabIndex = 17
        Me.lbRiga.Text = "___________________________________________________"
        Me.lbRiga.Tooltip = ""
        Me.lbRiga.UseMnemonic = False
        '
        'cmdAccc
        '
        Me.cmdAccc.ImagePath = ""
        Me.cmdAccc.ImageText = ""
        Me.cmdAccc.Location = New System.Drawing.Point(111, 324)
        Me.cmdAccc.Name = "cmdAccc"
        Me.cmdAccc.NTSContextMenu = Nothing
        Me.cmdAccc.Size = New System.Drawing.Size(210, 28)
        Me.cmdAccc.TabIndex = 16
        Me.cmdAccc.Text = "Configuraz. sistema sicurezza avanzata"
        '
        'cmdGron
        '
        Me.cmdGron.ImagePath = ""
        Me.cmdGron.ImageText = ""
        Me.cmdGron.Location = New System.Drawing.Point(111, 358)
        Me.cmdGron.Name = "cmdGron"
        Me.cmdGron.NTSContextMenu = Nothing
        Me.cmdGron.Size = New System.Drawing.Size(210, 28)
        Me.cmdGron.TabIndex = 15
        Me.cmdGron.Text = "Copia configurazione utenti /ruoli"
        '
        'lbNotaBlu
        '
        Me.lbNotaBlu.AutoSize = True
        Me.lbNotaBlu.BackColor = System.Drawing.Color.Transparent
        Me.lbNotaBlu.ForeColor = System.Drawing.Color.Blue
        Me.lbNotaBlu.Location = New System.Drawing.Point(6, 277)
        Me.lbNotaBlu.Name = "lbNotaBlu"
        Me.lbNotaBlu.NTSDbField = ""
        Me.lbNotaBlu.Size = New System.Drawing.Size(307, 13)
        Me.lbNotaBlu.TabIndex = 14
        Me.lbNotaBlu.Text = "Testo blu (o '?'): programma non eseguibile per blocco sul ruolo"
        Me.lbNotaBlu.Tooltip = ""
        Me.lbNotaBlu.UseMnemonic = False
        '
        'lbNotaRossa
        '
        Me.lbNotaRossa.AutoSize = True
        Me.lbNotaRossa.BackColor = System.Drawing.Color.Transparent
        Me.lbNotaRossa.ForeColor = System.Drawing.Color.Red
        Me.lbNotaRossa.Location = New System.Drawing.Point(6, 264)
        Me.lbNotaRossa.Name = "lbNotaRossa"
        Me.lbNotaRossa.NTSDbField = ""
        Me.lbNotaRossa.Size = New System.Drawing.Size(320, 13)
        Me.lbNotaRossa.TabIndex = 13
        Me.lbNotaRossa.Text = "Sfondo rosso (o '!'): progr. non eseguib. per blocco sull'operatore"
        Me.lbNotaRossa.Tooltip = ""
        Me.lbNotaRossa.UseMnemonic = False
        '
        'cmdBloccaSbloccaOperat
        '
        Me.cmdBloccaSbloccaOperat.ImagePath = ""
        Me.cmdBloccaSbloccaOperat.ImageText = ""
        Me.cmdBloccaSbloccaOperat.Location = New System.Drawing.Point(111, 113)
        Me.cmdBloccaSbloccaOperat.Name = "cmdBloccaSbloccaOperat"
        Me.cmdBloccaSbloccaOperat.NTSContextMenu = Nothing
        Me.cmdBloccaSbloccaOperat.Size = New System.Drawing.Size(210, 28)
        Me.cmdBloccaSbloccaOperat.TabIndex = 11
        Me.cmdBloccaSbloccaOperat.Text = "Blocca/Sblocca per Operatore in filtro"
        '
        'cmdProcedi
        '
        Me.cmdProcedi.ImagePath = ""
        Me.cmdProcedi.ImageText = ""
        Me.cmdProcedi.Location = New System.Drawing.Point(3, 79)
        Me.cmdProcedi.Name = "cmdProcedi"
        Me.cmdProcedi.NTSContextMenu = Nothing
        Me.cmdProcedi.Size = New System.Drawing.Size(102, 28)
        Me.cmdProcedi.TabIndex = 10
        Me.cmdProcedi.Text = "Aggiorna menu"
        Me.cmdProcedi.Visible = False
        '
        'cmdOperatore
        '
        Me.cmdOperatore.ImagePath = ""
        Me.cmdOperatore.ImageText = ""
        Me.cmdOperatore.Location = New System.Drawing.Point(111, 172)
        Me.cmdOperatore.Name = "cmdOperatore"
        Me.cmdOperatore.NTSContextMenu = Nothing
        Me.cmdOperatore.Size = New System.Drawing.Size(210, 28)
        Me.cmdOperatore.TabIndex = 8
        Me.cmdOperatore.Text = "Accesso per Operatore"
        '
        'cmdGruppoOperatori
        '
        Me.cmdGruppoOperatori.ImagePath = ""
        Me.cmdGruppoOperatori.ImageText = ""
        Me.cmdGruppoOperatori.Location = New System.Drawing.Point(111, 206)
        Me.cmdGruppoOperatori.Name = "cmdGruppoOperatori"
        Me.cmdGruppoOperatori.NTSContextMenu = Nothing
        Me.cmdGruppoOperatori.Size = New System.Drawing.Size(210, 28)
        Me.cmdGruppoOperatori.TabIndex = 9
        Me.cmdGruppoOperatori.Text = "Accesso per Gruppo Operatori / Ruoli"
        '
        'cmdBloccaSbloccaRuolo
        '
        Me.cmdBloccaSbloccaRuolo.ImagePath = ""
        Me.cmdBloccaSbloccaRuolo.ImageText = ""
        Me.cmdBloccaSbloccaRuolo.Location = New System.Drawing.Point(111, 113)
        Me.cmdBloccaSbloccaRuolo.Name = "cmdBloccaSbloccaRuolo"
        Me.cmdBloccaSbloccaRuolo.NTSContextMenu = Nothing
        Me.cmdBloccaSbloccaRuolo.Size = New System.Drawing.Size(210, 28)
        Me.cmdBloccaSbloccaRuolo.TabIndex = 12
        Me.cmdBloccaSbloccaRuolo.Text = "Blocca/Sblocca per Ruolo in filtro"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'FRM__GACC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(645, 429)
        Me.Controls.Add(Me.pnCorpo)
        Me.Controls.Add(Me.pnThree)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton = True
        Me.Name = "FRM__GACC"
        Me.Text = "GESTIONE ACCESSI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbModo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFiltro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnThree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnThree.ResumeLayout(False)
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpo.ResumeLayout(False)
        Me.pnCorpo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents pnCorpo As NTSPanel
    Public WithEvents pnThree As NTSPanel
    Public WithEvents trGacc As NTSTreeView
    Public WithEvents cbModo As NTSComboBox
    Public WithEvents lbModperat As NTSLabel
    Public WithEvents edFiltro As NTSTextBoxStr
    Public WithEvents lbFiltro As NTSLabel
    Public WithEvents cmdProcedi As NTSButton
    Public WithEvents cmdOperatore As NTSButton
    Public WithEvents cmdGruppoOperatori As NTSButton
    Public WithEvents cmdBloccaSbloccaRuolo As NTSButton
    Public WithEvents cmdBloccaSbloccaOperat As NTSButton
    Public WithEvents lbNotaBlu As NTSLabel
    Public WithEvents lbNotaRossa As NTSLabel
    Public WithEvents cmdGron As NTSButton
    Public WithEvents cmdAccc As NTSButton
    Public WithEvents lbRiga As NTSLabel
    Public WithEvents cmdBloccaTutto As NTSButton
    Public WithEvents cmdSbloccaTutto As NTSButton
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
