Imports DevExpress
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports System.ComponentModel
Imports System
Imports SytaVan.CLN__STD

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMMGGSAD_F
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents pbIndex2Right As NTSPanel
    Public WithEvents pbIndex1Right As NTSPanel

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ' NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    ' Può essere modificata in Progettazione Windows Form.  
    ' Non modificarla mediante l'editor del codice.
    Public WithEvents SolnonexBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrecedente As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSuccessivo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbUltimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents lbXx_codart As SytaVan.NTSLabel
    Public WithEvents edAd_codart As SytaVan.NTSTextBoxStr
    Public WithEvents lbAd_codart As SytaVan.NTSLabel
    Public WithEvents lbXx_magaz As SytaVan.NTSLabel
    Public WithEvents edAd_magaz As SytaVan.NTSTextBoxNum
    Public WithEvents lbAd_magaz As SytaVan.NTSLabel
    Public WithEvents lbAd_sommat As SytaVan.NTSLabel
    Public WithEvents edAd_sommat As SytaVan.NTSTextBoxNum
    Public WithEvents tsGsad As SytaVan.NTSTabControl
    Public WithEvents SolnonexTabPage1 As SytaVan.NTSTabPage
    Public WithEvents SolnonexTabPage2 As SytaVan.NTSTabPage
    Public WithEvents pbIndex1Left As SytaVan.NTSPanel
    Public WithEvents edAd_rescli As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_carvar As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_carfor As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_esist As SytaVan.NTSTextBoxNum
    Public WithEvents lbAd_rescli As SytaVan.NTSLabel
    Public WithEvents lbAd_carvar As SytaVan.NTSLabel
    Public WithEvents lbAd_carfor As SytaVan.NTSLabel
    Public WithEvents lbAd_esist As SytaVan.NTSLabel
    Public WithEvents lbAd_giaini As SytaVan.NTSLabel
    Public WithEvents lbAd_resfor As SytaVan.NTSLabel
    Public WithEvents lbAd_scavar As SytaVan.NTSLabel
    Public WithEvents lbAd_scacli As SytaVan.NTSLabel
    Public WithEvents edAd_giaini As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_resfor As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_scavar As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_scacli As SytaVan.NTSTextBoxNum
    Public WithEvents pbIndex2Left As SytaVan.NTSPanel
    Public WithEvents edAd_vgiaini As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_vresfor As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_vscavar As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_vscacli As SytaVan.NTSTextBoxNum
    Public WithEvents lbAd_vgiaini As SytaVan.NTSLabel
    Public WithEvents lbAd_vresfor As SytaVan.NTSLabel
    Public WithEvents lbAd_vscavar As SytaVan.NTSLabel
    Public WithEvents lbAd_vscacli As SytaVan.NTSLabel
    Public WithEvents edAd_vrescli As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_vcarvar As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_vcarfor As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_valesi As SytaVan.NTSTextBoxNum
    Public WithEvents lbAd_vrescli As SytaVan.NTSLabel
    Public WithEvents lbAd_vcarvar As SytaVan.NTSLabel
    Public WithEvents lbAd_vcarfor As SytaVan.NTSLabel
    Public WithEvents lbAd_valesi As SytaVan.NTSLabel
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGGSAD_F))
        Me.SolnonexBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbApri = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbPrimo = New SytaVan.NTSBarButtonItem
        Me.tlbPrecedente = New SytaVan.NTSBarButtonItem
        Me.tlbSuccessivo = New SytaVan.NTSBarButtonItem
        Me.tlbUltimo = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.lbXx_codart = New SytaVan.NTSLabel
        Me.edAd_codart = New SytaVan.NTSTextBoxStr
        Me.lbAd_codart = New SytaVan.NTSLabel
        Me.lbXx_magaz = New SytaVan.NTSLabel
        Me.edAd_magaz = New SytaVan.NTSTextBoxNum
        Me.lbAd_magaz = New SytaVan.NTSLabel
        Me.edAd_sommat = New SytaVan.NTSTextBoxNum
        Me.lbAd_sommat = New SytaVan.NTSLabel
        Me.tsGsad = New SytaVan.NTSTabControl
        Me.SolnonexTabPage1 = New SytaVan.NTSTabPage
        Me.pbIndex1Left = New SytaVan.NTSPanel
        Me.edAd_giaini = New SytaVan.NTSTextBoxNum
        Me.edAd_resfor = New SytaVan.NTSTextBoxNum
        Me.edAd_scavar = New SytaVan.NTSTextBoxNum
        Me.edAd_scacli = New SytaVan.NTSTextBoxNum
        Me.lbAd_giaini = New SytaVan.NTSLabel
        Me.lbAd_resfor = New SytaVan.NTSLabel
        Me.lbAd_scavar = New SytaVan.NTSLabel
        Me.lbAd_scacli = New SytaVan.NTSLabel
        Me.edAd_rescli = New SytaVan.NTSTextBoxNum
        Me.edAd_carvar = New SytaVan.NTSTextBoxNum
        Me.edAd_carfor = New SytaVan.NTSTextBoxNum
        Me.edAd_esist = New SytaVan.NTSTextBoxNum
        Me.lbAd_rescli = New SytaVan.NTSLabel
        Me.lbAd_carvar = New SytaVan.NTSLabel
        Me.lbAd_carfor = New SytaVan.NTSLabel
        Me.lbAd_esist = New SytaVan.NTSLabel
        Me.SolnonexTabPage2 = New SytaVan.NTSTabPage
        Me.pbIndex2Left = New SytaVan.NTSPanel
        Me.edAd_vgiaini = New SytaVan.NTSTextBoxNum
        Me.edAd_vresfor = New SytaVan.NTSTextBoxNum
        Me.edAd_vscavar = New SytaVan.NTSTextBoxNum
        Me.edAd_vscacli = New SytaVan.NTSTextBoxNum
        Me.lbAd_vgiaini = New SytaVan.NTSLabel
        Me.lbAd_vresfor = New SytaVan.NTSLabel
        Me.lbAd_vscavar = New SytaVan.NTSLabel
        Me.lbAd_vscacli = New SytaVan.NTSLabel
        Me.edAd_vrescli = New SytaVan.NTSTextBoxNum
        Me.edAd_vcarvar = New SytaVan.NTSTextBoxNum
        Me.edAd_vcarfor = New SytaVan.NTSTextBoxNum
        Me.edAd_valesi = New SytaVan.NTSTextBoxNum
        Me.lbAd_vrescli = New SytaVan.NTSLabel
        Me.lbAd_vcarvar = New SytaVan.NTSLabel
        Me.lbAd_vcarfor = New SytaVan.NTSLabel
        Me.lbAd_valesi = New SytaVan.NTSLabel
        Me.pbIndex1Right = New SytaVan.NTSPanel
        Me.pbIndex2Right = New SytaVan.NTSPanel
        CType(Me.SolnonexBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_codart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_magaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_sommat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsGsad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsGsad.SuspendLayout()
        Me.SolnonexTabPage1.SuspendLayout()
        CType(Me.pbIndex1Left, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pbIndex1Left.SuspendLayout()
        CType(Me.edAd_giaini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_resfor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_scavar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_scacli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_rescli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_carvar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_carfor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_esist.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SolnonexTabPage2.SuspendLayout()
        CType(Me.pbIndex2Left, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pbIndex2Left.SuspendLayout()
        CType(Me.edAd_vgiaini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vresfor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vscavar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vscacli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vrescli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vcarvar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vcarfor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_valesi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbIndex1Right, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pbIndex1Right.SuspendLayout()
        CType(Me.pbIndex2Right, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pbIndex2Right.SuspendLayout()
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
        'SolnonexBarManager1
        '
        Me.SolnonexBarManager1.AllowCustomization = False
        Me.SolnonexBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.SolnonexBarManager1.Form = Me
        Me.SolnonexBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbApri, Me.tlbSalva, Me.tlbRipristina, Me.tlbCancella, Me.tlbZoom, Me.tlbPrimo, Me.tlbPrecedente, Me.tlbSuccessivo, Me.tlbUltimo, Me.tlbGuida, Me.tlbEsci})
        Me.SolnonexBarManager1.MaxItemId = 12
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrimo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecedente), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSuccessivo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbUltimo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys))
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.Id = 11
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F3, System.Windows.Forms.Keys))
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F9, System.Windows.Forms.Keys))
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 2
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F8, System.Windows.Forms.Keys))
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 3
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F4, System.Windows.Forms.Keys))
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F5, System.Windows.Forms.Keys))
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbPrimo
        '
        Me.tlbPrimo.Caption = "Primo"
        Me.tlbPrimo.Glyph = CType(resources.GetObject("tlbPrimo.Glyph"), System.Drawing.Image)
        Me.tlbPrimo.Id = 5
        Me.tlbPrimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys))
        Me.tlbPrimo.Name = "tlbPrimo"
        Me.tlbPrimo.Visible = True
        '
        'tlbPrecedente
        '
        Me.tlbPrecedente.Caption = "Precedente"
        Me.tlbPrecedente.Glyph = CType(resources.GetObject("tlbPrecedente.Glyph"), System.Drawing.Image)
        Me.tlbPrecedente.Id = 6
        Me.tlbPrecedente.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys))
        Me.tlbPrecedente.Name = "tlbPrecedente"
        Me.tlbPrecedente.Visible = True
        '
        'tlbSuccessivo
        '
        Me.tlbSuccessivo.Caption = "Successivo"
        Me.tlbSuccessivo.Glyph = CType(resources.GetObject("tlbSuccessivo.Glyph"), System.Drawing.Image)
        Me.tlbSuccessivo.Id = 7
        Me.tlbSuccessivo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys))
        Me.tlbSuccessivo.Name = "tlbSuccessivo"
        Me.tlbSuccessivo.Visible = True
        '
        'tlbUltimo
        '
        Me.tlbUltimo.Caption = "Ultimo"
        Me.tlbUltimo.Glyph = CType(resources.GetObject("tlbUltimo.Glyph"), System.Drawing.Image)
        Me.tlbUltimo.Id = 8
        Me.tlbUltimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys))
        Me.tlbUltimo.Name = "tlbUltimo"
        Me.tlbUltimo.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 9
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
        'lbXx_codart
        '
        Me.lbXx_codart.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codart.Location = New System.Drawing.Point(318, 36)
        Me.lbXx_codart.Name = "lbXx_codart"
        Me.lbXx_codart.NTSDbField = ""
        Me.lbXx_codart.Size = New System.Drawing.Size(300, 20)
        Me.lbXx_codart.TabIndex = 14
        Me.lbXx_codart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_codart.Tooltip = ""
        Me.lbXx_codart.UseMnemonic = False
        '
        'edAd_codart
        '
        Me.edAd_codart.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_codart.Location = New System.Drawing.Point(126, 36)
        Me.edAd_codart.Name = "edAd_codart"
        Me.edAd_codart.NTSDbField = ""
        Me.edAd_codart.NTSForzaVisZoom = False
        Me.edAd_codart.NTSOldValue = ""
        Me.edAd_codart.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_codart.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_codart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        CType(Me.edAd_codart.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_codart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_codart.Size = New System.Drawing.Size(186, 20)
        Me.edAd_codart.TabIndex = 10
        '
        'lbAd_codart
        '
        Me.lbAd_codart.AutoSize = True
        Me.lbAd_codart.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_codart.Location = New System.Drawing.Point(21, 39)
        Me.lbAd_codart.Name = "lbAd_codart"
        Me.lbAd_codart.NTSDbField = ""
        Me.lbAd_codart.Size = New System.Drawing.Size(43, 13)
        Me.lbAd_codart.TabIndex = 12
        Me.lbAd_codart.Text = "Articolo"
        Me.lbAd_codart.Tooltip = ""
        Me.lbAd_codart.UseMnemonic = False
        '
        'lbXx_magaz
        '
        Me.lbXx_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magaz.Location = New System.Drawing.Point(195, 57)
        Me.lbXx_magaz.Name = "lbXx_magaz"
        Me.lbXx_magaz.NTSDbField = ""
        Me.lbXx_magaz.Size = New System.Drawing.Size(423, 20)
        Me.lbXx_magaz.TabIndex = 18
        Me.lbXx_magaz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_magaz.Tooltip = ""
        Me.lbXx_magaz.UseMnemonic = False
        '
        'edAd_magaz
        '
        Me.edAd_magaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_magaz.EditValue = "0"
        Me.edAd_magaz.Location = New System.Drawing.Point(126, 58)
        Me.edAd_magaz.Name = "edAd_magaz"
        Me.edAd_magaz.NTSDbField = ""
        Me.edAd_magaz.NTSFormat = "0"
        Me.edAd_magaz.NTSForzaVisZoom = False
        Me.edAd_magaz.NTSOldValue = ""
        Me.edAd_magaz.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_magaz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_magaz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_magaz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_magaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        CType(Me.edAd_magaz.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_magaz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_magaz.Size = New System.Drawing.Size(63, 20)
        Me.edAd_magaz.TabIndex = 16
        '
        'lbAd_magaz
        '
        Me.lbAd_magaz.AutoSize = True
        Me.lbAd_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_magaz.Location = New System.Drawing.Point(21, 61)
        Me.lbAd_magaz.Name = "lbAd_magaz"
        Me.lbAd_magaz.NTSDbField = ""
        Me.lbAd_magaz.Size = New System.Drawing.Size(57, 13)
        Me.lbAd_magaz.TabIndex = 17
        Me.lbAd_magaz.Text = "Magazzino"
        Me.lbAd_magaz.Tooltip = ""
        Me.lbAd_magaz.UseMnemonic = False
        '
        'edAd_sommat
        '
        Me.edAd_sommat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_sommat.EditValue = "0"
        Me.edAd_sommat.Location = New System.Drawing.Point(126, 79)
        Me.edAd_sommat.Name = "edAd_sommat"
        Me.edAd_sommat.NTSDbField = ""
        Me.edAd_sommat.NTSFormat = "0"
        Me.edAd_sommat.NTSForzaVisZoom = False
        Me.edAd_sommat.NTSOldValue = ""
        Me.edAd_sommat.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_sommat.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_sommat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_sommat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_sommat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_sommat.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_sommat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_sommat.Size = New System.Drawing.Size(100, 20)
        Me.edAd_sommat.TabIndex = 19
        '
        'lbAd_sommat
        '
        Me.lbAd_sommat.AutoSize = True
        Me.lbAd_sommat.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_sommat.Location = New System.Drawing.Point(21, 80)
        Me.lbAd_sommat.Name = "lbAd_sommat"
        Me.lbAd_sommat.NTSDbField = ""
        Me.lbAd_sommat.Size = New System.Drawing.Size(63, 13)
        Me.lbAd_sommat.TabIndex = 20
        Me.lbAd_sommat.Text = "Sommatoria"
        Me.lbAd_sommat.Tooltip = ""
        Me.lbAd_sommat.UseMnemonic = False
        '
        'tsGsad
        '
        Me.tsGsad.Location = New System.Drawing.Point(7, 105)
        Me.tsGsad.Name = "tsGsad"
        Me.tsGsad.SelectedTabPage = Me.SolnonexTabPage1
        Me.tsGsad.Size = New System.Drawing.Size(617, 125)
        Me.tsGsad.TabIndex = 52
        Me.tsGsad.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.SolnonexTabPage1, Me.SolnonexTabPage2})
        Me.tsGsad.Text = "SolnonexTabControl1"
        '
        'SolnonexTabPage1
        '
        Me.SolnonexTabPage1.AllowDrop = True
        Me.SolnonexTabPage1.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.SolnonexTabPage1.Appearance.Header.Options.UseFont = True
        Me.SolnonexTabPage1.Controls.Add(Me.pbIndex1Right)
        Me.SolnonexTabPage1.Controls.Add(Me.pbIndex1Left)
        Me.SolnonexTabPage1.Enable = True
        Me.SolnonexTabPage1.Name = "SolnonexTabPage1"
        Me.SolnonexTabPage1.Size = New System.Drawing.Size(608, 95)
        Me.SolnonexTabPage1.Text = "&1 - QUANTITA'"
        '
        'pbIndex1Left
        '
        Me.pbIndex1Left.AllowDrop = True
        Me.pbIndex1Left.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbIndex1Left.Appearance.Options.UseBackColor = True
        Me.pbIndex1Left.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbIndex1Left.Controls.Add(Me.edAd_rescli)
        Me.pbIndex1Left.Controls.Add(Me.edAd_carvar)
        Me.pbIndex1Left.Controls.Add(Me.edAd_carfor)
        Me.pbIndex1Left.Controls.Add(Me.edAd_esist)
        Me.pbIndex1Left.Controls.Add(Me.lbAd_rescli)
        Me.pbIndex1Left.Controls.Add(Me.lbAd_carvar)
        Me.pbIndex1Left.Controls.Add(Me.lbAd_carfor)
        Me.pbIndex1Left.Controls.Add(Me.lbAd_esist)
        Me.pbIndex1Left.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbIndex1Left.Dock = System.Windows.Forms.DockStyle.Left
        Me.pbIndex1Left.Location = New System.Drawing.Point(0, 0)
        Me.pbIndex1Left.Name = "pbIndex1Left"
        Me.pbIndex1Left.NTSActiveTrasparency = True
        Me.pbIndex1Left.Size = New System.Drawing.Size(302, 95)
        Me.pbIndex1Left.TabIndex = 53
        Me.pbIndex1Left.Text = "SolnonexPanel1"
        '
        'edAd_giaini
        '
        Me.edAd_giaini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_giaini.EditValue = "0"
        Me.edAd_giaini.Location = New System.Drawing.Point(169, 71)
        Me.edAd_giaini.Name = "edAd_giaini"
        Me.edAd_giaini.NTSDbField = ""
        Me.edAd_giaini.NTSFormat = "0"
        Me.edAd_giaini.NTSForzaVisZoom = False
        Me.edAd_giaini.NTSOldValue = ""
        Me.edAd_giaini.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_giaini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_giaini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_giaini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_giaini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_giaini.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_giaini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_giaini.Size = New System.Drawing.Size(100, 20)
        Me.edAd_giaini.TabIndex = 50
        '
        'edAd_resfor
        '
        Me.edAd_resfor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_resfor.EditValue = "0"
        Me.edAd_resfor.Location = New System.Drawing.Point(169, 49)
        Me.edAd_resfor.Name = "edAd_resfor"
        Me.edAd_resfor.NTSDbField = ""
        Me.edAd_resfor.NTSFormat = "0"
        Me.edAd_resfor.NTSForzaVisZoom = False
        Me.edAd_resfor.NTSOldValue = ""
        Me.edAd_resfor.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_resfor.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_resfor.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_resfor.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_resfor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_resfor.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_resfor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_resfor.Size = New System.Drawing.Size(100, 20)
        Me.edAd_resfor.TabIndex = 49
        '
        'edAd_scavar
        '
        Me.edAd_scavar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_scavar.EditValue = "0"
        Me.edAd_scavar.Location = New System.Drawing.Point(169, 27)
        Me.edAd_scavar.Name = "edAd_scavar"
        Me.edAd_scavar.NTSDbField = ""
        Me.edAd_scavar.NTSFormat = "0"
        Me.edAd_scavar.NTSForzaVisZoom = False
        Me.edAd_scavar.NTSOldValue = ""
        Me.edAd_scavar.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_scavar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_scavar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_scavar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_scavar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_scavar.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_scavar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_scavar.Size = New System.Drawing.Size(100, 20)
        Me.edAd_scavar.TabIndex = 48
        '
        'edAd_scacli
        '
        Me.edAd_scacli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_scacli.EditValue = "0"
        Me.edAd_scacli.Location = New System.Drawing.Point(169, 5)
        Me.edAd_scacli.Name = "edAd_scacli"
        Me.edAd_scacli.NTSDbField = ""
        Me.edAd_scacli.NTSFormat = "0"
        Me.edAd_scacli.NTSForzaVisZoom = False
        Me.edAd_scacli.NTSOldValue = ""
        Me.edAd_scacli.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_scacli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_scacli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_scacli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_scacli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_scacli.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_scacli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_scacli.Size = New System.Drawing.Size(100, 20)
        Me.edAd_scacli.TabIndex = 46
        '
        'lbAd_giaini
        '
        Me.lbAd_giaini.AutoSize = True
        Me.lbAd_giaini.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_giaini.Location = New System.Drawing.Point(56, 74)
        Me.lbAd_giaini.Name = "lbAd_giaini"
        Me.lbAd_giaini.NTSDbField = ""
        Me.lbAd_giaini.Size = New System.Drawing.Size(84, 13)
        Me.lbAd_giaini.TabIndex = 45
        Me.lbAd_giaini.Text = "Giacenza iniziale"
        Me.lbAd_giaini.Tooltip = ""
        Me.lbAd_giaini.UseMnemonic = False
        '
        'lbAd_resfor
        '
        Me.lbAd_resfor.AutoSize = True
        Me.lbAd_resfor.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_resfor.Location = New System.Drawing.Point(56, 52)
        Me.lbAd_resfor.Name = "lbAd_resfor"
        Me.lbAd_resfor.NTSDbField = ""
        Me.lbAd_resfor.Size = New System.Drawing.Size(81, 13)
        Me.lbAd_resfor.TabIndex = 44
        Me.lbAd_resfor.Text = "Resi a fornitore"
        Me.lbAd_resfor.Tooltip = ""
        Me.lbAd_resfor.UseMnemonic = False
        '
        'lbAd_scavar
        '
        Me.lbAd_scavar.AutoSize = True
        Me.lbAd_scavar.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_scavar.Location = New System.Drawing.Point(56, 30)
        Me.lbAd_scavar.Name = "lbAd_scavar"
        Me.lbAd_scavar.NTSDbField = ""
        Me.lbAd_scavar.Size = New System.Drawing.Size(70, 13)
        Me.lbAd_scavar.TabIndex = 43
        Me.lbAd_scavar.Text = "Scarichi varie"
        Me.lbAd_scavar.Tooltip = ""
        Me.lbAd_scavar.UseMnemonic = False
        '
        'lbAd_scacli
        '
        Me.lbAd_scacli.AutoSize = True
        Me.lbAd_scacli.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_scacli.Location = New System.Drawing.Point(56, 8)
        Me.lbAd_scacli.Name = "lbAd_scacli"
        Me.lbAd_scacli.NTSDbField = ""
        Me.lbAd_scacli.Size = New System.Drawing.Size(82, 13)
        Me.lbAd_scacli.TabIndex = 41
        Me.lbAd_scacli.Text = "Scarichi a clienti"
        Me.lbAd_scacli.Tooltip = ""
        Me.lbAd_scacli.UseMnemonic = False
        '
        'edAd_rescli
        '
        Me.edAd_rescli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_rescli.EditValue = "0"
        Me.edAd_rescli.Location = New System.Drawing.Point(143, 71)
        Me.edAd_rescli.Name = "edAd_rescli"
        Me.edAd_rescli.NTSDbField = ""
        Me.edAd_rescli.NTSFormat = "0"
        Me.edAd_rescli.NTSForzaVisZoom = False
        Me.edAd_rescli.NTSOldValue = ""
        Me.edAd_rescli.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_rescli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_rescli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_rescli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_rescli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_rescli.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_rescli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_rescli.Size = New System.Drawing.Size(100, 20)
        Me.edAd_rescli.TabIndex = 40
        '
        'edAd_carvar
        '
        Me.edAd_carvar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_carvar.EditValue = "0"
        Me.edAd_carvar.Location = New System.Drawing.Point(143, 49)
        Me.edAd_carvar.Name = "edAd_carvar"
        Me.edAd_carvar.NTSDbField = ""
        Me.edAd_carvar.NTSFormat = "0"
        Me.edAd_carvar.NTSForzaVisZoom = False
        Me.edAd_carvar.NTSOldValue = ""
        Me.edAd_carvar.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_carvar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_carvar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_carvar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_carvar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_carvar.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_carvar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_carvar.Size = New System.Drawing.Size(100, 20)
        Me.edAd_carvar.TabIndex = 39
        '
        'edAd_carfor
        '
        Me.edAd_carfor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_carfor.EditValue = "0"
        Me.edAd_carfor.Location = New System.Drawing.Point(143, 27)
        Me.edAd_carfor.Name = "edAd_carfor"
        Me.edAd_carfor.NTSDbField = ""
        Me.edAd_carfor.NTSFormat = "0"
        Me.edAd_carfor.NTSForzaVisZoom = False
        Me.edAd_carfor.NTSOldValue = ""
        Me.edAd_carfor.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_carfor.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_carfor.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_carfor.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_carfor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_carfor.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_carfor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_carfor.Size = New System.Drawing.Size(100, 20)
        Me.edAd_carfor.TabIndex = 37
        '
        'edAd_esist
        '
        Me.edAd_esist.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_esist.EditValue = "0"
        Me.edAd_esist.Location = New System.Drawing.Point(143, 5)
        Me.edAd_esist.Name = "edAd_esist"
        Me.edAd_esist.NTSDbField = ""
        Me.edAd_esist.NTSFormat = "0"
        Me.edAd_esist.NTSForzaVisZoom = False
        Me.edAd_esist.NTSOldValue = ""
        Me.edAd_esist.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_esist.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_esist.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_esist.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_esist.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_esist.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_esist.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_esist.Size = New System.Drawing.Size(100, 20)
        Me.edAd_esist.TabIndex = 36
        '
        'lbAd_rescli
        '
        Me.lbAd_rescli.AutoSize = True
        Me.lbAd_rescli.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_rescli.Location = New System.Drawing.Point(11, 74)
        Me.lbAd_rescli.Name = "lbAd_rescli"
        Me.lbAd_rescli.NTSDbField = ""
        Me.lbAd_rescli.Size = New System.Drawing.Size(72, 13)
        Me.lbAd_rescli.TabIndex = 35
        Me.lbAd_rescli.Text = "Resi da clienti"
        Me.lbAd_rescli.Tooltip = ""
        Me.lbAd_rescli.UseMnemonic = False
        '
        'lbAd_carvar
        '
        Me.lbAd_carvar.AutoSize = True
        Me.lbAd_carvar.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_carvar.Location = New System.Drawing.Point(11, 52)
        Me.lbAd_carvar.Name = "lbAd_carvar"
        Me.lbAd_carvar.NTSDbField = ""
        Me.lbAd_carvar.Size = New System.Drawing.Size(60, 13)
        Me.lbAd_carvar.TabIndex = 34
        Me.lbAd_carvar.Text = "Carichi vari"
        Me.lbAd_carvar.Tooltip = ""
        Me.lbAd_carvar.UseMnemonic = False
        '
        'lbAd_carfor
        '
        Me.lbAd_carfor.AutoSize = True
        Me.lbAd_carfor.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_carfor.Location = New System.Drawing.Point(11, 30)
        Me.lbAd_carfor.Name = "lbAd_carfor"
        Me.lbAd_carfor.NTSDbField = ""
        Me.lbAd_carfor.Size = New System.Drawing.Size(84, 13)
        Me.lbAd_carfor.TabIndex = 32
        Me.lbAd_carfor.Text = "Carichi fornitore"
        Me.lbAd_carfor.Tooltip = ""
        Me.lbAd_carfor.UseMnemonic = False
        '
        'lbAd_esist
        '
        Me.lbAd_esist.AutoSize = True
        Me.lbAd_esist.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_esist.Location = New System.Drawing.Point(11, 8)
        Me.lbAd_esist.Name = "lbAd_esist"
        Me.lbAd_esist.NTSDbField = ""
        Me.lbAd_esist.Size = New System.Drawing.Size(52, 13)
        Me.lbAd_esist.TabIndex = 31
        Me.lbAd_esist.Text = "Esistenza"
        Me.lbAd_esist.Tooltip = ""
        Me.lbAd_esist.UseMnemonic = False
        '
        'SolnonexTabPage2
        '
        Me.SolnonexTabPage2.AllowDrop = True
        Me.SolnonexTabPage2.Controls.Add(Me.pbIndex2Right)
        Me.SolnonexTabPage2.Controls.Add(Me.pbIndex2Left)
        Me.SolnonexTabPage2.Enable = True
        Me.SolnonexTabPage2.Name = "SolnonexTabPage2"
        Me.SolnonexTabPage2.Size = New System.Drawing.Size(608, 95)
        Me.SolnonexTabPage2.Text = "&2 - VALORI"
        '
        'pbIndex2Left
        '
        Me.pbIndex2Left.AllowDrop = True
        Me.pbIndex2Left.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbIndex2Left.Appearance.Options.UseBackColor = True
        Me.pbIndex2Left.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbIndex2Left.Controls.Add(Me.edAd_vrescli)
        Me.pbIndex2Left.Controls.Add(Me.edAd_vcarvar)
        Me.pbIndex2Left.Controls.Add(Me.edAd_vcarfor)
        Me.pbIndex2Left.Controls.Add(Me.edAd_valesi)
        Me.pbIndex2Left.Controls.Add(Me.lbAd_vrescli)
        Me.pbIndex2Left.Controls.Add(Me.lbAd_vcarvar)
        Me.pbIndex2Left.Controls.Add(Me.lbAd_vcarfor)
        Me.pbIndex2Left.Controls.Add(Me.lbAd_valesi)
        Me.pbIndex2Left.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbIndex2Left.Dock = System.Windows.Forms.DockStyle.Left
        Me.pbIndex2Left.Location = New System.Drawing.Point(0, 0)
        Me.pbIndex2Left.Name = "pbIndex2Left"
        Me.pbIndex2Left.NTSActiveTrasparency = True
        Me.pbIndex2Left.Size = New System.Drawing.Size(302, 95)
        Me.pbIndex2Left.TabIndex = 54
        Me.pbIndex2Left.Text = "SolnonexPanel1"
        '
        'edAd_vgiaini
        '
        Me.edAd_vgiaini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vgiaini.EditValue = "0"
        Me.edAd_vgiaini.Location = New System.Drawing.Point(169, 71)
        Me.edAd_vgiaini.Name = "edAd_vgiaini"
        Me.edAd_vgiaini.NTSDbField = ""
        Me.edAd_vgiaini.NTSFormat = "0"
        Me.edAd_vgiaini.NTSForzaVisZoom = False
        Me.edAd_vgiaini.NTSOldValue = ""
        Me.edAd_vgiaini.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vgiaini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vgiaini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vgiaini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vgiaini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_vgiaini.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_vgiaini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vgiaini.Size = New System.Drawing.Size(100, 20)
        Me.edAd_vgiaini.TabIndex = 50
        '
        'edAd_vresfor
        '
        Me.edAd_vresfor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vresfor.EditValue = "0"
        Me.edAd_vresfor.Location = New System.Drawing.Point(169, 49)
        Me.edAd_vresfor.Name = "edAd_vresfor"
        Me.edAd_vresfor.NTSDbField = ""
        Me.edAd_vresfor.NTSFormat = "0"
        Me.edAd_vresfor.NTSForzaVisZoom = False
        Me.edAd_vresfor.NTSOldValue = ""
        Me.edAd_vresfor.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vresfor.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vresfor.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vresfor.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vresfor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_vresfor.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_vresfor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vresfor.Size = New System.Drawing.Size(100, 20)
        Me.edAd_vresfor.TabIndex = 49
        '
        'edAd_vscavar
        '
        Me.edAd_vscavar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vscavar.EditValue = "0"
        Me.edAd_vscavar.Location = New System.Drawing.Point(169, 27)
        Me.edAd_vscavar.Name = "edAd_vscavar"
        Me.edAd_vscavar.NTSDbField = ""
        Me.edAd_vscavar.NTSFormat = "0"
        Me.edAd_vscavar.NTSForzaVisZoom = False
        Me.edAd_vscavar.NTSOldValue = ""
        Me.edAd_vscavar.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vscavar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vscavar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vscavar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vscavar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_vscavar.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_vscavar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vscavar.Size = New System.Drawing.Size(100, 20)
        Me.edAd_vscavar.TabIndex = 48
        '
        'edAd_vscacli
        '
        Me.edAd_vscacli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vscacli.EditValue = "0"
        Me.edAd_vscacli.Location = New System.Drawing.Point(169, 5)
        Me.edAd_vscacli.Name = "edAd_vscacli"
        Me.edAd_vscacli.NTSDbField = ""
        Me.edAd_vscacli.NTSFormat = "0"
        Me.edAd_vscacli.NTSForzaVisZoom = False
        Me.edAd_vscacli.NTSOldValue = ""
        Me.edAd_vscacli.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vscacli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vscacli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vscacli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vscacli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_vscacli.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_vscacli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vscacli.Size = New System.Drawing.Size(100, 20)
        Me.edAd_vscacli.TabIndex = 46
        '
        'lbAd_vgiaini
        '
        Me.lbAd_vgiaini.AutoSize = True
        Me.lbAd_vgiaini.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vgiaini.Location = New System.Drawing.Point(56, 74)
        Me.lbAd_vgiaini.Name = "lbAd_vgiaini"
        Me.lbAd_vgiaini.NTSDbField = ""
        Me.lbAd_vgiaini.Size = New System.Drawing.Size(84, 13)
        Me.lbAd_vgiaini.TabIndex = 45
        Me.lbAd_vgiaini.Text = "Giacenza iniziale"
        Me.lbAd_vgiaini.Tooltip = ""
        Me.lbAd_vgiaini.UseMnemonic = False
        '
        'lbAd_vresfor
        '
        Me.lbAd_vresfor.AutoSize = True
        Me.lbAd_vresfor.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vresfor.Location = New System.Drawing.Point(56, 52)
        Me.lbAd_vresfor.Name = "lbAd_vresfor"
        Me.lbAd_vresfor.NTSDbField = ""
        Me.lbAd_vresfor.Size = New System.Drawing.Size(81, 13)
        Me.lbAd_vresfor.TabIndex = 44
        Me.lbAd_vresfor.Text = "Resi a fornitore"
        Me.lbAd_vresfor.Tooltip = ""
        Me.lbAd_vresfor.UseMnemonic = False
        '
        'lbAd_vscavar
        '
        Me.lbAd_vscavar.AutoSize = True
        Me.lbAd_vscavar.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vscavar.Location = New System.Drawing.Point(56, 30)
        Me.lbAd_vscavar.Name = "lbAd_vscavar"
        Me.lbAd_vscavar.NTSDbField = ""
        Me.lbAd_vscavar.Size = New System.Drawing.Size(70, 13)
        Me.lbAd_vscavar.TabIndex = 43
        Me.lbAd_vscavar.Text = "Scarichi varie"
        Me.lbAd_vscavar.Tooltip = ""
        Me.lbAd_vscavar.UseMnemonic = False
        '
        'lbAd_vscacli
        '
        Me.lbAd_vscacli.AutoSize = True
        Me.lbAd_vscacli.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vscacli.Location = New System.Drawing.Point(56, 8)
        Me.lbAd_vscacli.Name = "lbAd_vscacli"
        Me.lbAd_vscacli.NTSDbField = ""
        Me.lbAd_vscacli.Size = New System.Drawing.Size(82, 13)
        Me.lbAd_vscacli.TabIndex = 41
        Me.lbAd_vscacli.Text = "Scarichi a clienti"
        Me.lbAd_vscacli.Tooltip = ""
        Me.lbAd_vscacli.UseMnemonic = False
        '
        'edAd_vrescli
        '
        Me.edAd_vrescli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vrescli.EditValue = "0"
        Me.edAd_vrescli.Location = New System.Drawing.Point(143, 71)
        Me.edAd_vrescli.Name = "edAd_vrescli"
        Me.edAd_vrescli.NTSDbField = ""
        Me.edAd_vrescli.NTSFormat = "0"
        Me.edAd_vrescli.NTSForzaVisZoom = False
        Me.edAd_vrescli.NTSOldValue = ""
        Me.edAd_vrescli.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vrescli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vrescli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vrescli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vrescli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_vrescli.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_vrescli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vrescli.Size = New System.Drawing.Size(100, 20)
        Me.edAd_vrescli.TabIndex = 40
        '
        'edAd_vcarvar
        '
        Me.edAd_vcarvar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vcarvar.EditValue = "0"
        Me.edAd_vcarvar.Location = New System.Drawing.Point(143, 49)
        Me.edAd_vcarvar.Name = "edAd_vcarvar"
        Me.edAd_vcarvar.NTSDbField = ""
        Me.edAd_vcarvar.NTSFormat = "0"
        Me.edAd_vcarvar.NTSForzaVisZoom = False
        Me.edAd_vcarvar.NTSOldValue = ""
        Me.edAd_vcarvar.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vcarvar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vcarvar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vcarvar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vcarvar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_vcarvar.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_vcarvar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vcarvar.Size = New System.Drawing.Size(100, 20)
        Me.edAd_vcarvar.TabIndex = 39
        '
        'edAd_vcarfor
        '
        Me.edAd_vcarfor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vcarfor.EditValue = "0"
        Me.edAd_vcarfor.Location = New System.Drawing.Point(143, 27)
        Me.edAd_vcarfor.Name = "edAd_vcarfor"
        Me.edAd_vcarfor.NTSDbField = ""
        Me.edAd_vcarfor.NTSFormat = "0"
        Me.edAd_vcarfor.NTSForzaVisZoom = False
        Me.edAd_vcarfor.NTSOldValue = ""
        Me.edAd_vcarfor.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vcarfor.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vcarfor.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vcarfor.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vcarfor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_vcarfor.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_vcarfor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vcarfor.Size = New System.Drawing.Size(100, 20)
        Me.edAd_vcarfor.TabIndex = 37
        '
        'edAd_valesi
        '
        Me.edAd_valesi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_valesi.EditValue = "0"
        Me.edAd_valesi.Location = New System.Drawing.Point(143, 5)
        Me.edAd_valesi.Name = "edAd_valesi"
        Me.edAd_valesi.NTSDbField = ""
        Me.edAd_valesi.NTSFormat = "0"
        Me.edAd_valesi.NTSForzaVisZoom = False
        Me.edAd_valesi.NTSOldValue = ""
        Me.edAd_valesi.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_valesi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_valesi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_valesi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_valesi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(Nothing, System.Drawing.Image))})
        CType(Me.edAd_valesi.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAd_valesi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_valesi.Size = New System.Drawing.Size(100, 20)
        Me.edAd_valesi.TabIndex = 36
        '
        'lbAd_vrescli
        '
        Me.lbAd_vrescli.AutoSize = True
        Me.lbAd_vrescli.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vrescli.Location = New System.Drawing.Point(11, 74)
        Me.lbAd_vrescli.Name = "lbAd_vrescli"
        Me.lbAd_vrescli.NTSDbField = ""
        Me.lbAd_vrescli.Size = New System.Drawing.Size(72, 13)
        Me.lbAd_vrescli.TabIndex = 35
        Me.lbAd_vrescli.Text = "Resi da clienti"
        Me.lbAd_vrescli.Tooltip = ""
        Me.lbAd_vrescli.UseMnemonic = False
        '
        'lbAd_vcarvar
        '
        Me.lbAd_vcarvar.AutoSize = True
        Me.lbAd_vcarvar.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vcarvar.Location = New System.Drawing.Point(11, 52)
        Me.lbAd_vcarvar.Name = "lbAd_vcarvar"
        Me.lbAd_vcarvar.NTSDbField = ""
        Me.lbAd_vcarvar.Size = New System.Drawing.Size(60, 13)
        Me.lbAd_vcarvar.TabIndex = 34
        Me.lbAd_vcarvar.Text = "Carichi vari"
        Me.lbAd_vcarvar.Tooltip = ""
        Me.lbAd_vcarvar.UseMnemonic = False
        '
        'lbAd_vcarfor
        '
        Me.lbAd_vcarfor.AutoSize = True
        Me.lbAd_vcarfor.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vcarfor.Location = New System.Drawing.Point(11, 30)
        Me.lbAd_vcarfor.Name = "lbAd_vcarfor"
        Me.lbAd_vcarfor.NTSDbField = ""
        Me.lbAd_vcarfor.Size = New System.Drawing.Size(84, 13)
        Me.lbAd_vcarfor.TabIndex = 32
        Me.lbAd_vcarfor.Text = "Carichi fornitore"
        Me.lbAd_vcarfor.Tooltip = ""
        Me.lbAd_vcarfor.UseMnemonic = False
        '
        'lbAd_valesi
        '
        Me.lbAd_valesi.AutoSize = True
        Me.lbAd_valesi.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_valesi.Location = New System.Drawing.Point(11, 8)
        Me.lbAd_valesi.Name = "lbAd_valesi"
        Me.lbAd_valesi.NTSDbField = ""
        Me.lbAd_valesi.Size = New System.Drawing.Size(52, 13)
        Me.lbAd_valesi.TabIndex = 31
        Me.lbAd_valesi.Text = "Esistenza"
        Me.lbAd_valesi.Tooltip = ""
        Me.lbAd_valesi.UseMnemonic = False
        '
        'pbIndex1Right
        '
        Me.pbIndex1Right.AllowDrop = True
        Me.pbIndex1Right.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbIndex1Right.Appearance.Options.UseBackColor = True
        Me.pbIndex1Right.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbIndex1Right.Controls.Add(Me.edAd_giaini)
        Me.pbIndex1Right.Controls.Add(Me.edAd_scacli)
        Me.pbIndex1Right.Controls.Add(Me.edAd_resfor)
        Me.pbIndex1Right.Controls.Add(Me.lbAd_scacli)
        Me.pbIndex1Right.Controls.Add(Me.edAd_scavar)
        Me.pbIndex1Right.Controls.Add(Me.lbAd_scavar)
        Me.pbIndex1Right.Controls.Add(Me.lbAd_resfor)
        Me.pbIndex1Right.Controls.Add(Me.lbAd_giaini)
        Me.pbIndex1Right.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbIndex1Right.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbIndex1Right.Location = New System.Drawing.Point(302, 0)
        Me.pbIndex1Right.Name = "pbIndex1Right"
        Me.pbIndex1Right.NTSActiveTrasparency = True
        Me.pbIndex1Right.Size = New System.Drawing.Size(306, 95)
        Me.pbIndex1Right.TabIndex = 54
        Me.pbIndex1Right.Text = "SolnonexPanel1"
        '
        'pbIndex2Right
        '
        Me.pbIndex2Right.AllowDrop = True
        Me.pbIndex2Right.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbIndex2Right.Appearance.Options.UseBackColor = True
        Me.pbIndex2Right.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbIndex2Right.Controls.Add(Me.edAd_vgiaini)
        Me.pbIndex2Right.Controls.Add(Me.edAd_vscacli)
        Me.pbIndex2Right.Controls.Add(Me.edAd_vresfor)
        Me.pbIndex2Right.Controls.Add(Me.lbAd_vscacli)
        Me.pbIndex2Right.Controls.Add(Me.edAd_vscavar)
        Me.pbIndex2Right.Controls.Add(Me.lbAd_vscavar)
        Me.pbIndex2Right.Controls.Add(Me.lbAd_vresfor)
        Me.pbIndex2Right.Controls.Add(Me.lbAd_vgiaini)
        Me.pbIndex2Right.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbIndex2Right.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbIndex2Right.Location = New System.Drawing.Point(302, 0)
        Me.pbIndex2Right.Name = "pbIndex2Right"
        Me.pbIndex2Right.NTSActiveTrasparency = True
        Me.pbIndex2Right.Size = New System.Drawing.Size(306, 95)
        Me.pbIndex2Right.TabIndex = 55
        Me.pbIndex2Right.Text = "SolnonexPanel2"
        '
        'FRMMGGSAD_F
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(629, 234)
        Me.Controls.Add(Me.tsGsad)
        Me.Controls.Add(Me.lbAd_sommat)
        Me.Controls.Add(Me.edAd_sommat)
        Me.Controls.Add(Me.lbXx_magaz)
        Me.Controls.Add(Me.edAd_magaz)
        Me.Controls.Add(Me.lbAd_magaz)
        Me.Controls.Add(Me.lbXx_codart)
        Me.Controls.Add(Me.edAd_codart)
        Me.Controls.Add(Me.lbAd_codart)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "FRMMGGSAD_F"
        Me.Text = "PROGRESSIVI DEFINITIVI ARTICOLI/MAGAZZINO"
        CType(Me.SolnonexBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_codart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_magaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_sommat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsGsad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsGsad.ResumeLayout(False)
        Me.SolnonexTabPage1.ResumeLayout(False)
        CType(Me.pbIndex1Left, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pbIndex1Left.ResumeLayout(False)
        Me.pbIndex1Left.PerformLayout()
        CType(Me.edAd_giaini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_resfor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_scavar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_scacli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_rescli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_carvar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_carfor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_esist.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SolnonexTabPage2.ResumeLayout(False)
        CType(Me.pbIndex2Left, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pbIndex2Left.ResumeLayout(False)
        Me.pbIndex2Left.PerformLayout()
        CType(Me.edAd_vgiaini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vresfor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vscavar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vscacli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vrescli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vcarvar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vcarfor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_valesi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbIndex1Right, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pbIndex1Right.ResumeLayout(False)
        Me.pbIndex1Right.PerformLayout()
        CType(Me.pbIndex2Right, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pbIndex2Right.ResumeLayout(False)
        Me.pbIndex2Right.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
