Option Explicit On
Option Strict On

Partial Class FRM__CPOS
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbNuovo As NTSBarButtonItem
    Public WithEvents tlbSalva As NTSBarButtonItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbPrimo As NTSBarButtonItem
    Public WithEvents tlbPrecedente As NTSBarButtonItem
    Public WithEvents tlbSuccessivo As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents tlbUltimo As NTSBarButtonItem


    Public WithEvents edTb_descpos As NTSTextBoxStr
    Public WithEvents edtb_codcpos As NTSTextBoxNum
    Public WithEvents edTb_filein As NTSTextBoxStr
    Public WithEvents lbTb_descpos As NTSLabel
    Public WithEvents lbtb_codcpos As NTSLabel
    Public WithEvents lbTb_filein As NTSLabel
    Public WithEvents lbTb_fileout As NTSLabel
    Public WithEvents edTb_fileout As NTSTextBoxStr
    Public WithEvents lbTb_timeout As NTSLabel
    Public WithEvents edTb_timeout As NTSTextBoxNum
    Public WithEvents lbXx_cfgnum2 As NTSLabel
    Public WithEvents lbXx_cfgnum1 As NTSLabel
    Public WithEvents lbTb_cfgnum2 As NTSLabel
    Public WithEvents edTb_cfgnum2 As NTSTextBoxNum
    Public WithEvents lbTb_cfgnum1 As NTSLabel
    Public WithEvents edTb_cfgnum1 As NTSTextBoxNum
    Public WithEvents lbTb_bloccapaga As NTSLabel
    Public WithEvents cbTb_bloccapaga As NTSComboBox

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM__CPOS))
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
        Me.tlbGuida = New NTSBarButtonItem
        Me.tlbEsci = New NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.edtb_codcpos = New NTSTextBoxNum
        Me.edTb_descpos = New NTSTextBoxStr
        Me.edTb_filein = New NTSTextBoxStr
        Me.lbTb_descpos = New NTSLabel
        Me.lbtb_codcpos = New NTSLabel
        Me.lbTb_filein = New NTSLabel
        Me.lbTb_fileout = New NTSLabel
        Me.edTb_fileout = New NTSTextBoxStr
        Me.lbTb_timeout = New NTSLabel
        Me.edTb_timeout = New NTSTextBoxNum
        Me.lbTb_cfgnum1 = New NTSLabel
        Me.edTb_cfgnum1 = New NTSTextBoxNum
        Me.lbTb_cfgnum2 = New NTSLabel
        Me.edTb_cfgnum2 = New NTSTextBoxNum
        Me.lbXx_cfgnum1 = New NTSLabel
        Me.lbXx_cfgnum2 = New NTSLabel
        Me.cbTb_bloccapaga = New NTSComboBox
        Me.lbTb_bloccapaga = New NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_codcpos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_descpos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_filein.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_fileout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_timeout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_cfgnum1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_cfgnum2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_bloccapaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbPrimo, Me.tlbPrecedente, Me.tlbSuccessivo, Me.tlbGuida, Me.tlbEsci, Me.tlbUltimo})
        Me.NtsBarManager1.MaxItemId = 26
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrimo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecedente), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSuccessivo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbUltimo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbNuovo.GlyphPath = ""
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Id = 1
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
        Me.tlbCancella.Id = 2
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbPrimo
        '
        Me.tlbPrimo.Caption = "Primo"
        Me.tlbPrimo.Glyph = CType(resources.GetObject("tlbPrimo.Glyph"), System.Drawing.Image)
        Me.tlbPrimo.GlyphPath = ""
        Me.tlbPrimo.Id = 5
        Me.tlbPrimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P))
        Me.tlbPrimo.Name = "tlbPrimo"
        Me.tlbPrimo.Visible = True
        '
        'tlbPrecedente
        '
        Me.tlbPrecedente.Caption = "Precedente"
        Me.tlbPrecedente.Glyph = CType(resources.GetObject("tlbPrecedente.Glyph"), System.Drawing.Image)
        Me.tlbPrecedente.GlyphPath = ""
        Me.tlbPrecedente.Id = 6
        Me.tlbPrecedente.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R))
        Me.tlbPrecedente.Name = "tlbPrecedente"
        Me.tlbPrecedente.Visible = True
        '
        'tlbSuccessivo
        '
        Me.tlbSuccessivo.Caption = "Successivo"
        Me.tlbSuccessivo.Glyph = CType(resources.GetObject("tlbSuccessivo.Glyph"), System.Drawing.Image)
        Me.tlbSuccessivo.GlyphPath = ""
        Me.tlbSuccessivo.Id = 7
        Me.tlbSuccessivo.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S))
        Me.tlbSuccessivo.Name = "tlbSuccessivo"
        Me.tlbSuccessivo.Visible = True
        '
        'tlbUltimo
        '
        Me.tlbUltimo.Caption = "Ultimo"
        Me.tlbUltimo.Glyph = CType(resources.GetObject("tlbUltimo.Glyph"), System.Drawing.Image)
        Me.tlbUltimo.GlyphPath = ""
        Me.tlbUltimo.Id = 20
        Me.tlbUltimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U))
        Me.tlbUltimo.Name = "tlbUltimo"
        Me.tlbUltimo.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 18
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 19
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'edtb_codcpos
        '
        Me.edtb_codcpos.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_codcpos.EditValue = "0"
        Me.edtb_codcpos.Location = New System.Drawing.Point(113, 36)
        Me.edtb_codcpos.Name = "edtb_codcpos"
        Me.edtb_codcpos.NTSDbField = ""
        Me.edtb_codcpos.NTSFormat = "0"
        Me.edtb_codcpos.NTSForzaVisZoom = False
        Me.edtb_codcpos.NTSOldValue = ""
        Me.edtb_codcpos.Properties.Appearance.Options.UseTextOptions = True
        Me.edtb_codcpos.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edtb_codcpos.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edtb_codcpos.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edtb_codcpos.Properties.AutoHeight = False
        Me.edtb_codcpos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edtb_codcpos.Properties.MaxLength = 65536
        Me.edtb_codcpos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtb_codcpos.Size = New System.Drawing.Size(79, 20)
        Me.edtb_codcpos.TabIndex = 4
        '
        'edTb_descpos
        '
        Me.edTb_descpos.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_descpos.EditValue = ""
        Me.edTb_descpos.Location = New System.Drawing.Point(279, 36)
        Me.edTb_descpos.Name = "edTb_descpos"
        Me.edTb_descpos.NTSDbField = ""
        Me.edTb_descpos.NTSForzaVisZoom = False
        Me.edTb_descpos.NTSOldValue = ""
        Me.edTb_descpos.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_descpos.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_descpos.Properties.AutoHeight = False
        Me.edTb_descpos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_descpos.Properties.MaxLength = 65536
        Me.edTb_descpos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_descpos.Size = New System.Drawing.Size(235, 20)
        Me.edTb_descpos.TabIndex = 5
        '
        'edTb_filein
        '
        Me.edTb_filein.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_filein.EditValue = ""
        Me.edTb_filein.Location = New System.Drawing.Point(113, 59)
        Me.edTb_filein.Name = "edTb_filein"
        Me.edTb_filein.NTSDbField = ""
        Me.edTb_filein.NTSForzaVisZoom = False
        Me.edTb_filein.NTSOldValue = ""
        Me.edTb_filein.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_filein.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_filein.Properties.AutoHeight = False
        Me.edTb_filein.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_filein.Properties.MaxLength = 65536
        Me.edTb_filein.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_filein.Size = New System.Drawing.Size(401, 20)
        Me.edTb_filein.TabIndex = 6
        '
        'lbTb_descpos
        '
        Me.lbTb_descpos.AutoSize = True
        Me.lbTb_descpos.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_descpos.Location = New System.Drawing.Point(212, 39)
        Me.lbTb_descpos.Name = "lbTb_descpos"
        Me.lbTb_descpos.NTSDbField = ""
        Me.lbTb_descpos.Size = New System.Drawing.Size(61, 13)
        Me.lbTb_descpos.TabIndex = 17
        Me.lbTb_descpos.Text = "Descrizione"
        Me.lbTb_descpos.Tooltip = ""
        Me.lbTb_descpos.UseMnemonic = False
        '
        'lbtb_codcpos
        '
        Me.lbtb_codcpos.AutoSize = True
        Me.lbtb_codcpos.BackColor = System.Drawing.Color.Transparent
        Me.lbtb_codcpos.Location = New System.Drawing.Point(6, 39)
        Me.lbtb_codcpos.Name = "lbtb_codcpos"
        Me.lbtb_codcpos.NTSDbField = ""
        Me.lbtb_codcpos.Size = New System.Drawing.Size(39, 13)
        Me.lbtb_codcpos.TabIndex = 18
        Me.lbtb_codcpos.Text = "Codice"
        Me.lbtb_codcpos.Tooltip = ""
        Me.lbtb_codcpos.UseMnemonic = False
        '
        'lbTb_filein
        '
        Me.lbTb_filein.AutoSize = True
        Me.lbTb_filein.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_filein.Location = New System.Drawing.Point(6, 62)
        Me.lbTb_filein.Name = "lbTb_filein"
        Me.lbTb_filein.NTSDbField = ""
        Me.lbTb_filein.Size = New System.Drawing.Size(69, 13)
        Me.lbTb_filein.TabIndex = 19
        Me.lbTb_filein.Text = "File invio dati"
        Me.lbTb_filein.Tooltip = ""
        Me.lbTb_filein.UseMnemonic = False
        '
        'lbTb_fileout
        '
        Me.lbTb_fileout.AutoSize = True
        Me.lbTb_fileout.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_fileout.Location = New System.Drawing.Point(6, 85)
        Me.lbTb_fileout.Name = "lbTb_fileout"
        Me.lbTb_fileout.NTSDbField = ""
        Me.lbTb_fileout.Size = New System.Drawing.Size(89, 13)
        Me.lbTb_fileout.TabIndex = 27
        Me.lbTb_fileout.Text = "File ricezione dati"
        Me.lbTb_fileout.Tooltip = ""
        Me.lbTb_fileout.UseMnemonic = False
        '
        'edTb_fileout
        '
        Me.edTb_fileout.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_fileout.EditValue = ""
        Me.edTb_fileout.Location = New System.Drawing.Point(113, 82)
        Me.edTb_fileout.Name = "edTb_fileout"
        Me.edTb_fileout.NTSDbField = ""
        Me.edTb_fileout.NTSForzaVisZoom = False
        Me.edTb_fileout.NTSOldValue = ""
        Me.edTb_fileout.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_fileout.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_fileout.Properties.AutoHeight = False
        Me.edTb_fileout.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_fileout.Properties.MaxLength = 65536
        Me.edTb_fileout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_fileout.Size = New System.Drawing.Size(401, 20)
        Me.edTb_fileout.TabIndex = 6
        '
        'lbTb_timeout
        '
        Me.lbTb_timeout.AutoSize = True
        Me.lbTb_timeout.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_timeout.Location = New System.Drawing.Point(6, 108)
        Me.lbTb_timeout.Name = "lbTb_timeout"
        Me.lbTb_timeout.NTSDbField = ""
        Me.lbTb_timeout.Size = New System.Drawing.Size(92, 13)
        Me.lbTb_timeout.TabIndex = 30
        Me.lbTb_timeout.Text = "Timeout (secondi)"
        Me.lbTb_timeout.Tooltip = ""
        Me.lbTb_timeout.UseMnemonic = False
        '
        'edTb_timeout
        '
        Me.edTb_timeout.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_timeout.EditValue = "0"
        Me.edTb_timeout.Location = New System.Drawing.Point(113, 105)
        Me.edTb_timeout.Name = "edTb_timeout"
        Me.edTb_timeout.NTSDbField = ""
        Me.edTb_timeout.NTSFormat = "0"
        Me.edTb_timeout.NTSForzaVisZoom = False
        Me.edTb_timeout.NTSOldValue = ""
        Me.edTb_timeout.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_timeout.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_timeout.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_timeout.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_timeout.Properties.AutoHeight = False
        Me.edTb_timeout.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_timeout.Properties.MaxLength = 65536
        Me.edTb_timeout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_timeout.Size = New System.Drawing.Size(79, 20)
        Me.edTb_timeout.TabIndex = 29
        '
        'lbTb_cfgnum1
        '
        Me.lbTb_cfgnum1.AutoSize = True
        Me.lbTb_cfgnum1.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_cfgnum1.Location = New System.Drawing.Point(6, 154)
        Me.lbTb_cfgnum1.Name = "lbTb_cfgnum1"
        Me.lbTb_cfgnum1.NTSDbField = ""
        Me.lbTb_cfgnum1.Size = New System.Drawing.Size(79, 13)
        Me.lbTb_cfgnum1.TabIndex = 32
        Me.lbTb_cfgnum1.Text = "Pag. bancomat"
        Me.lbTb_cfgnum1.Tooltip = ""
        Me.lbTb_cfgnum1.UseMnemonic = False
        '
        'edTb_cfgnum1
        '
        Me.edTb_cfgnum1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_cfgnum1.EditValue = "0"
        Me.edTb_cfgnum1.Location = New System.Drawing.Point(113, 151)
        Me.edTb_cfgnum1.Name = "edTb_cfgnum1"
        Me.edTb_cfgnum1.NTSDbField = ""
        Me.edTb_cfgnum1.NTSFormat = "0"
        Me.edTb_cfgnum1.NTSForzaVisZoom = False
        Me.edTb_cfgnum1.NTSOldValue = ""
        Me.edTb_cfgnum1.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_cfgnum1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_cfgnum1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_cfgnum1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_cfgnum1.Properties.AutoHeight = False
        Me.edTb_cfgnum1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_cfgnum1.Properties.MaxLength = 65536
        Me.edTb_cfgnum1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_cfgnum1.Size = New System.Drawing.Size(79, 20)
        Me.edTb_cfgnum1.TabIndex = 31
        '
        'lbTb_cfgnum2
        '
        Me.lbTb_cfgnum2.AutoSize = True
        Me.lbTb_cfgnum2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_cfgnum2.Location = New System.Drawing.Point(6, 177)
        Me.lbTb_cfgnum2.Name = "lbTb_cfgnum2"
        Me.lbTb_cfgnum2.NTSDbField = ""
        Me.lbTb_cfgnum2.Size = New System.Drawing.Size(104, 13)
        Me.lbTb_cfgnum2.TabIndex = 34
        Me.lbTb_cfgnum2.Text = "Pag. carta di credito"
        Me.lbTb_cfgnum2.Tooltip = ""
        Me.lbTb_cfgnum2.UseMnemonic = False
        '
        'edTb_cfgnum2
        '
        Me.edTb_cfgnum2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_cfgnum2.EditValue = "0"
        Me.edTb_cfgnum2.Location = New System.Drawing.Point(113, 174)
        Me.edTb_cfgnum2.Name = "edTb_cfgnum2"
        Me.edTb_cfgnum2.NTSDbField = ""
        Me.edTb_cfgnum2.NTSFormat = "0"
        Me.edTb_cfgnum2.NTSForzaVisZoom = False
        Me.edTb_cfgnum2.NTSOldValue = ""
        Me.edTb_cfgnum2.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_cfgnum2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_cfgnum2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_cfgnum2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_cfgnum2.Properties.AutoHeight = False
        Me.edTb_cfgnum2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_cfgnum2.Properties.MaxLength = 65536
        Me.edTb_cfgnum2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_cfgnum2.Size = New System.Drawing.Size(79, 20)
        Me.edTb_cfgnum2.TabIndex = 33
        '
        'lbXx_cfgnum1
        '
        Me.lbXx_cfgnum1.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_cfgnum1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_cfgnum1.Location = New System.Drawing.Point(198, 151)
        Me.lbXx_cfgnum1.Name = "lbXx_cfgnum1"
        Me.lbXx_cfgnum1.NTSDbField = ""
        Me.lbXx_cfgnum1.Size = New System.Drawing.Size(316, 20)
        Me.lbXx_cfgnum1.TabIndex = 35
        Me.lbXx_cfgnum1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_cfgnum1.Tooltip = ""
        Me.lbXx_cfgnum1.UseMnemonic = False
        '
        'lbXx_cfgnum2
        '
        Me.lbXx_cfgnum2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_cfgnum2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_cfgnum2.Location = New System.Drawing.Point(198, 174)
        Me.lbXx_cfgnum2.Name = "lbXx_cfgnum2"
        Me.lbXx_cfgnum2.NTSDbField = ""
        Me.lbXx_cfgnum2.Size = New System.Drawing.Size(316, 20)
        Me.lbXx_cfgnum2.TabIndex = 36
        Me.lbXx_cfgnum2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_cfgnum2.Tooltip = ""
        Me.lbXx_cfgnum2.UseMnemonic = False
        '
        'cbTb_bloccapaga
        '
        Me.cbTb_bloccapaga.DataSource = Nothing
        Me.cbTb_bloccapaga.DisplayMember = ""
        Me.cbTb_bloccapaga.Location = New System.Drawing.Point(113, 128)
        Me.cbTb_bloccapaga.Name = "cbTb_bloccapaga"
        Me.cbTb_bloccapaga.NTSDbField = ""
        Me.cbTb_bloccapaga.Properties.AutoHeight = False
        Me.cbTb_bloccapaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cbTb_bloccapaga.Properties.DropDownRows = 30
        Me.cbTb_bloccapaga.Properties.TextEditStyle = CType(2, DevExpress.XtraEditors.Controls.TextEditStyles)
        Me.cbTb_bloccapaga.SelectedValue = ""
        Me.cbTb_bloccapaga.Size = New System.Drawing.Size(401, 20)
        Me.cbTb_bloccapaga.TabIndex = 37
        Me.cbTb_bloccapaga.ValueMember = ""
        '
        'lbTb_bloccapaga
        '
        Me.lbTb_bloccapaga.AutoSize = True
        Me.lbTb_bloccapaga.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_bloccapaga.Location = New System.Drawing.Point(6, 131)
        Me.lbTb_bloccapaga.Name = "lbTb_bloccapaga"
        Me.lbTb_bloccapaga.NTSDbField = ""
        Me.lbTb_bloccapaga.Size = New System.Drawing.Size(106, 13)
        Me.lbTb_bloccapaga.TabIndex = 38
        Me.lbTb_bloccapaga.Text = "Tipologia pagamento"
        Me.lbTb_bloccapaga.Tooltip = ""
        Me.lbTb_bloccapaga.UseMnemonic = False
        '
        'FRM__CPOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(522, 199)
        Me.Controls.Add(Me.lbTb_bloccapaga)
        Me.Controls.Add(Me.cbTb_bloccapaga)
        Me.Controls.Add(Me.lbXx_cfgnum2)
        Me.Controls.Add(Me.lbXx_cfgnum1)
        Me.Controls.Add(Me.lbTb_cfgnum2)
        Me.Controls.Add(Me.edTb_cfgnum2)
        Me.Controls.Add(Me.lbTb_cfgnum1)
        Me.Controls.Add(Me.edTb_cfgnum1)
        Me.Controls.Add(Me.lbTb_timeout)
        Me.Controls.Add(Me.edTb_timeout)
        Me.Controls.Add(Me.lbTb_fileout)
        Me.Controls.Add(Me.lbTb_filein)
        Me.Controls.Add(Me.lbtb_codcpos)
        Me.Controls.Add(Me.lbTb_descpos)
        Me.Controls.Add(Me.edTb_fileout)
        Me.Controls.Add(Me.edTb_filein)
        Me.Controls.Add(Me.edTb_descpos)
        Me.Controls.Add(Me.edtb_codcpos)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FRM__CPOS"
        Me.Text = "CONFIGURAZIONE POS"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_codcpos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_descpos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_filein.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_fileout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_timeout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_cfgnum1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_cfgnum2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_bloccapaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
