Partial Class FRMMGGSAD
    Inherits FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGGSAD))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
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
        Me.lbXx_fase = New SytaVan.NTSLabel
        Me.edAd_fase = New SytaVan.NTSTextBoxNum
        Me.lbXx_codart = New SytaVan.NTSLabel
        Me.edAd_codart = New SytaVan.NTSTextBoxStr
        Me.lbAd_fase = New SytaVan.NTSLabel
        Me.lbAd_codart = New SytaVan.NTSLabel
        Me.lbXx_magaz = New SytaVan.NTSLabel
        Me.edAd_magaz = New SytaVan.NTSTextBoxNum
        Me.lbAd_magaz = New SytaVan.NTSLabel
        Me.edAd_sommat = New SytaVan.NTSTextBoxNum
        Me.lbAd_sommat = New SytaVan.NTSLabel
        Me.NtsLabel1 = New SytaVan.NTSLabel
        Me.tsGsad = New SytaVan.NTSTabControl
        Me.NtsTabPage1 = New SytaVan.NTSTabPage
        Me.pbIndex1 = New SytaVan.NTSPanel
        Me.edAd_giaini = New SytaVan.NTSTextBoxNum
        Me.edAd_resfor = New SytaVan.NTSTextBoxNum
        Me.edAd_scavar = New SytaVan.NTSTextBoxNum
        Me.edAd_scapro = New SytaVan.NTSTextBoxNum
        Me.edAd_scacli = New SytaVan.NTSTextBoxNum
        Me.lbAd_giaini = New SytaVan.NTSLabel
        Me.lbAd_resfor = New SytaVan.NTSLabel
        Me.lbAd_scavar = New SytaVan.NTSLabel
        Me.lbAd_scapro = New SytaVan.NTSLabel
        Me.lbAd_scacli = New SytaVan.NTSLabel
        Me.edAd_rescli = New SytaVan.NTSTextBoxNum
        Me.edAd_carvar = New SytaVan.NTSTextBoxNum
        Me.edAd_carpro = New SytaVan.NTSTextBoxNum
        Me.edAd_carfor = New SytaVan.NTSTextBoxNum
        Me.edAd_esist = New SytaVan.NTSTextBoxNum
        Me.lbAd_rescli = New SytaVan.NTSLabel
        Me.lbAd_carvar = New SytaVan.NTSLabel
        Me.lbAd_carpro = New SytaVan.NTSLabel
        Me.lbAd_carfor = New SytaVan.NTSLabel
        Me.lbAd_esist = New SytaVan.NTSLabel
        Me.NtsTabPage2 = New SytaVan.NTSTabPage
        Me.pbIndex2 = New SytaVan.NTSPanel
        Me.edAd_vgiaini = New SytaVan.NTSTextBoxNum
        Me.edAd_vresfor = New SytaVan.NTSTextBoxNum
        Me.edAd_vscavar = New SytaVan.NTSTextBoxNum
        Me.edAd_vscapro = New SytaVan.NTSTextBoxNum
        Me.edAd_vscacli = New SytaVan.NTSTextBoxNum
        Me.lbAd_vgiaini = New SytaVan.NTSLabel
        Me.lbAd_vresfor = New SytaVan.NTSLabel
        Me.lbAd_vscavar = New SytaVan.NTSLabel
        Me.lbAd_vscapro = New SytaVan.NTSLabel
        Me.lbAd_vscacli = New SytaVan.NTSLabel
        Me.edAd_vrescli = New SytaVan.NTSTextBoxNum
        Me.edAd_vcarvar = New SytaVan.NTSTextBoxNum
        Me.edAd_vcarpro = New SytaVan.NTSTextBoxNum
        Me.edAd_vcarfor = New SytaVan.NTSTextBoxNum
        Me.edAd_valesi = New SytaVan.NTSTextBoxNum
        Me.lbAd_vrescli = New SytaVan.NTSLabel
        Me.lbAd_vcarvar = New SytaVan.NTSLabel
        Me.lbAd_vcarpro = New SytaVan.NTSLabel
        Me.lbAd_vcarfor = New SytaVan.NTSLabel
        Me.lbAd_valesi = New SytaVan.NTSLabel
        Me.edAd_tipval = New SytaVan.NTSTextBoxStr
        Me.lbXx_tipval = New SytaVan.NTSLabel
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_fase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_codart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_magaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_sommat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsGsad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsGsad.SuspendLayout()
        Me.NtsTabPage1.SuspendLayout()
        CType(Me.pbIndex1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pbIndex1.SuspendLayout()
        CType(Me.edAd_giaini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_resfor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_scavar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_scapro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_scacli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_rescli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_carvar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_carpro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_carfor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_esist.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage2.SuspendLayout()
        CType(Me.pbIndex2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pbIndex2.SuspendLayout()
        CType(Me.edAd_vgiaini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vresfor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vscavar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vscapro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vscacli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vrescli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vcarvar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vcarpro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_vcarfor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_valesi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAd_tipval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbApri, Me.tlbSalva, Me.tlbRipristina, Me.tlbCancella, Me.tlbZoom, Me.tlbPrimo, Me.tlbPrecedente, Me.tlbSuccessivo, Me.tlbUltimo, Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 12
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
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.Id = 11
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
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
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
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
        'lbXx_fase
        '
        Me.lbXx_fase.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_fase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_fase.Location = New System.Drawing.Point(164, 72)
        Me.lbXx_fase.Name = "lbXx_fase"
        Me.lbXx_fase.NTSDbField = ""
        Me.lbXx_fase.Size = New System.Drawing.Size(429, 20)
        Me.lbXx_fase.TabIndex = 15
        Me.lbXx_fase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'edAd_fase
        '
        Me.edAd_fase.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_fase.EditValue = "0"
        Me.edAd_fase.Location = New System.Drawing.Point(95, 72)
        Me.edAd_fase.Name = "edAd_fase"
        Me.edAd_fase.NTSDbField = ""
        Me.edAd_fase.NTSFormat = "0"
        Me.edAd_fase.NTSForzaVisZoom = False
        Me.edAd_fase.NTSOldValue = ""
        Me.edAd_fase.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_fase.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_fase.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_fase.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_fase.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAd_fase.Properties.MaxLength = 65536
        Me.edAd_fase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_fase.Size = New System.Drawing.Size(63, 20)
        Me.edAd_fase.TabIndex = 11
        '
        'lbXx_codart
        '
        Me.lbXx_codart.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codart.Location = New System.Drawing.Point(287, 46)
        Me.lbXx_codart.Name = "lbXx_codart"
        Me.lbXx_codart.NTSDbField = ""
        Me.lbXx_codart.Size = New System.Drawing.Size(306, 20)
        Me.lbXx_codart.TabIndex = 14
        Me.lbXx_codart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'edAd_codart
        '
        Me.edAd_codart.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_codart.Location = New System.Drawing.Point(95, 46)
        Me.edAd_codart.Name = "edAd_codart"
        Me.edAd_codart.NTSDbField = ""
        Me.edAd_codart.NTSForzaVisZoom = False
        Me.edAd_codart.NTSOldValue = ""
        Me.edAd_codart.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_codart.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_codart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAd_codart.Properties.MaxLength = 65536
        Me.edAd_codart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_codart.Size = New System.Drawing.Size(186, 20)
        Me.edAd_codart.TabIndex = 10
        '
        'lbAd_fase
        '
        Me.lbAd_fase.AutoSize = True
        Me.lbAd_fase.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_fase.Location = New System.Drawing.Point(15, 74)
        Me.lbAd_fase.Name = "lbAd_fase"
        Me.lbAd_fase.NTSDbField = ""
        Me.lbAd_fase.Size = New System.Drawing.Size(30, 13)
        Me.lbAd_fase.TabIndex = 13
        Me.lbAd_fase.Text = "Fase"
        '
        'lbAd_codart
        '
        Me.lbAd_codart.AutoSize = True
        Me.lbAd_codart.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_codart.Location = New System.Drawing.Point(15, 49)
        Me.lbAd_codart.Name = "lbAd_codart"
        Me.lbAd_codart.NTSDbField = ""
        Me.lbAd_codart.Size = New System.Drawing.Size(43, 13)
        Me.lbAd_codart.TabIndex = 12
        Me.lbAd_codart.Text = "Articolo"
        '
        'lbXx_magaz
        '
        Me.lbXx_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magaz.Location = New System.Drawing.Point(164, 98)
        Me.lbXx_magaz.Name = "lbXx_magaz"
        Me.lbXx_magaz.NTSDbField = ""
        Me.lbXx_magaz.Size = New System.Drawing.Size(429, 20)
        Me.lbXx_magaz.TabIndex = 18
        Me.lbXx_magaz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'edAd_magaz
        '
        Me.edAd_magaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_magaz.EditValue = "0"
        Me.edAd_magaz.Location = New System.Drawing.Point(95, 97)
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
        Me.edAd_magaz.Properties.MaxLength = 65536
        Me.edAd_magaz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_magaz.Size = New System.Drawing.Size(63, 20)
        Me.edAd_magaz.TabIndex = 16
        '
        'lbAd_magaz
        '
        Me.lbAd_magaz.AutoSize = True
        Me.lbAd_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_magaz.Location = New System.Drawing.Point(15, 100)
        Me.lbAd_magaz.Name = "lbAd_magaz"
        Me.lbAd_magaz.NTSDbField = ""
        Me.lbAd_magaz.Size = New System.Drawing.Size(57, 13)
        Me.lbAd_magaz.TabIndex = 17
        Me.lbAd_magaz.Text = "Magazzino"
        '
        'edAd_sommat
        '
        Me.edAd_sommat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_sommat.EditValue = "0"
        Me.edAd_sommat.Location = New System.Drawing.Point(95, 123)
        Me.edAd_sommat.Name = "edAd_sommat"
        Me.edAd_sommat.NTSDbField = ""
        Me.edAd_sommat.NTSFormat = "0"
        Me.edAd_sommat.NTSForzaVisZoom = False
        Me.edAd_sommat.NTSOldValue = ""
        Me.edAd_sommat.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_sommat.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_sommat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_sommat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_sommat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_sommat.Properties.MaxLength = 65536
        Me.edAd_sommat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_sommat.Size = New System.Drawing.Size(86, 20)
        Me.edAd_sommat.TabIndex = 19
        '
        'lbAd_sommat
        '
        Me.lbAd_sommat.AutoSize = True
        Me.lbAd_sommat.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_sommat.Location = New System.Drawing.Point(15, 127)
        Me.lbAd_sommat.Name = "lbAd_sommat"
        Me.lbAd_sommat.NTSDbField = ""
        Me.lbAd_sommat.Size = New System.Drawing.Size(63, 13)
        Me.lbAd_sommat.TabIndex = 20
        Me.lbAd_sommat.Text = "Sommatoria"
        '
        'NtsLabel1
        '
        Me.NtsLabel1.AutoSize = True
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(15, 152)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSDbField = ""
        Me.NtsLabel1.Size = New System.Drawing.Size(74, 13)
        Me.NtsLabel1.TabIndex = 21
        Me.NtsLabel1.Text = "Valorizzazione"
        '
        'tsGsad
        '
        Me.tsGsad.Location = New System.Drawing.Point(15, 185)
        Me.tsGsad.Name = "tsGsad"
        Me.tsGsad.SelectedTabPage = Me.NtsTabPage1
        Me.tsGsad.Size = New System.Drawing.Size(578, 190)
        Me.tsGsad.TabIndex = 52
        Me.tsGsad.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.NtsTabPage1, Me.NtsTabPage2})
        Me.tsGsad.Text = "NtsTabControl1"
        '
        'NtsTabPage1
        '
        Me.NtsTabPage1.AllowDrop = True
        Me.NtsTabPage1.Controls.Add(Me.pbIndex1)
        Me.NtsTabPage1.Enable = True
        Me.NtsTabPage1.Name = "NtsTabPage1"
        Me.NtsTabPage1.Size = New System.Drawing.Size(569, 160)
        Me.NtsTabPage1.Text = "&1 - QUANTITA'"
        '
        'pbIndex1
        '
        Me.pbIndex1.AllowDrop = True
        Me.pbIndex1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbIndex1.Appearance.Options.UseBackColor = True
        Me.pbIndex1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbIndex1.Controls.Add(Me.edAd_giaini)
        Me.pbIndex1.Controls.Add(Me.edAd_resfor)
        Me.pbIndex1.Controls.Add(Me.edAd_scavar)
        Me.pbIndex1.Controls.Add(Me.edAd_scapro)
        Me.pbIndex1.Controls.Add(Me.edAd_scacli)
        Me.pbIndex1.Controls.Add(Me.lbAd_giaini)
        Me.pbIndex1.Controls.Add(Me.lbAd_resfor)
        Me.pbIndex1.Controls.Add(Me.lbAd_scavar)
        Me.pbIndex1.Controls.Add(Me.lbAd_scapro)
        Me.pbIndex1.Controls.Add(Me.lbAd_scacli)
        Me.pbIndex1.Controls.Add(Me.edAd_rescli)
        Me.pbIndex1.Controls.Add(Me.edAd_carvar)
        Me.pbIndex1.Controls.Add(Me.edAd_carpro)
        Me.pbIndex1.Controls.Add(Me.edAd_carfor)
        Me.pbIndex1.Controls.Add(Me.edAd_esist)
        Me.pbIndex1.Controls.Add(Me.lbAd_rescli)
        Me.pbIndex1.Controls.Add(Me.lbAd_carvar)
        Me.pbIndex1.Controls.Add(Me.lbAd_carpro)
        Me.pbIndex1.Controls.Add(Me.lbAd_carfor)
        Me.pbIndex1.Controls.Add(Me.lbAd_esist)
        Me.pbIndex1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbIndex1.Location = New System.Drawing.Point(0, 0)
        Me.pbIndex1.Name = "pbIndex1"
        Me.pbIndex1.Size = New System.Drawing.Size(566, 160)
        Me.pbIndex1.TabIndex = 53
        Me.pbIndex1.Text = "NtsPanel1"
        '
        'edAd_giaini
        '
        Me.edAd_giaini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_giaini.EditValue = "0"
        Me.edAd_giaini.Location = New System.Drawing.Point(396, 121)
        Me.edAd_giaini.Name = "edAd_giaini"
        Me.edAd_giaini.NTSDbField = ""
        Me.edAd_giaini.NTSFormat = "0"
        Me.edAd_giaini.NTSForzaVisZoom = False
        Me.edAd_giaini.NTSOldValue = ""
        Me.edAd_giaini.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_giaini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_giaini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_giaini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_giaini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_giaini.Properties.MaxLength = 65536
        Me.edAd_giaini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_giaini.Size = New System.Drawing.Size(73, 20)
        Me.edAd_giaini.TabIndex = 50
        '
        'edAd_resfor
        '
        Me.edAd_resfor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_resfor.EditValue = "0"
        Me.edAd_resfor.Location = New System.Drawing.Point(396, 95)
        Me.edAd_resfor.Name = "edAd_resfor"
        Me.edAd_resfor.NTSDbField = ""
        Me.edAd_resfor.NTSFormat = "0"
        Me.edAd_resfor.NTSForzaVisZoom = False
        Me.edAd_resfor.NTSOldValue = ""
        Me.edAd_resfor.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_resfor.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_resfor.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_resfor.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_resfor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_resfor.Properties.MaxLength = 65536
        Me.edAd_resfor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_resfor.Size = New System.Drawing.Size(73, 20)
        Me.edAd_resfor.TabIndex = 49
        '
        'edAd_scavar
        '
        Me.edAd_scavar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_scavar.EditValue = "0"
        Me.edAd_scavar.Location = New System.Drawing.Point(396, 69)
        Me.edAd_scavar.Name = "edAd_scavar"
        Me.edAd_scavar.NTSDbField = ""
        Me.edAd_scavar.NTSFormat = "0"
        Me.edAd_scavar.NTSForzaVisZoom = False
        Me.edAd_scavar.NTSOldValue = ""
        Me.edAd_scavar.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_scavar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_scavar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_scavar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_scavar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_scavar.Properties.MaxLength = 65536
        Me.edAd_scavar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_scavar.Size = New System.Drawing.Size(73, 20)
        Me.edAd_scavar.TabIndex = 48
        '
        'edAd_scapro
        '
        Me.edAd_scapro.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_scapro.EditValue = "0"
        Me.edAd_scapro.Location = New System.Drawing.Point(396, 44)
        Me.edAd_scapro.Name = "edAd_scapro"
        Me.edAd_scapro.NTSDbField = ""
        Me.edAd_scapro.NTSFormat = "0"
        Me.edAd_scapro.NTSForzaVisZoom = False
        Me.edAd_scapro.NTSOldValue = ""
        Me.edAd_scapro.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_scapro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_scapro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_scapro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_scapro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_scapro.Properties.MaxLength = 65536
        Me.edAd_scapro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_scapro.Size = New System.Drawing.Size(73, 20)
        Me.edAd_scapro.TabIndex = 47
        '
        'edAd_scacli
        '
        Me.edAd_scacli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_scacli.EditValue = "0"
        Me.edAd_scacli.Location = New System.Drawing.Point(396, 18)
        Me.edAd_scacli.Name = "edAd_scacli"
        Me.edAd_scacli.NTSDbField = ""
        Me.edAd_scacli.NTSFormat = "0"
        Me.edAd_scacli.NTSForzaVisZoom = False
        Me.edAd_scacli.NTSOldValue = ""
        Me.edAd_scacli.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_scacli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_scacli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_scacli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_scacli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_scacli.Properties.MaxLength = 65536
        Me.edAd_scacli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_scacli.Size = New System.Drawing.Size(73, 20)
        Me.edAd_scacli.TabIndex = 46
        '
        'lbAd_giaini
        '
        Me.lbAd_giaini.AutoSize = True
        Me.lbAd_giaini.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_giaini.Location = New System.Drawing.Point(284, 124)
        Me.lbAd_giaini.Name = "lbAd_giaini"
        Me.lbAd_giaini.NTSDbField = ""
        Me.lbAd_giaini.Size = New System.Drawing.Size(84, 13)
        Me.lbAd_giaini.TabIndex = 45
        Me.lbAd_giaini.Text = "Giacenza iniziale"
        '
        'lbAd_resfor
        '
        Me.lbAd_resfor.AutoSize = True
        Me.lbAd_resfor.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_resfor.Location = New System.Drawing.Point(284, 98)
        Me.lbAd_resfor.Name = "lbAd_resfor"
        Me.lbAd_resfor.NTSDbField = ""
        Me.lbAd_resfor.Size = New System.Drawing.Size(81, 13)
        Me.lbAd_resfor.TabIndex = 44
        Me.lbAd_resfor.Text = "Resi a fornitore"
        '
        'lbAd_scavar
        '
        Me.lbAd_scavar.AutoSize = True
        Me.lbAd_scavar.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_scavar.Location = New System.Drawing.Point(284, 72)
        Me.lbAd_scavar.Name = "lbAd_scavar"
        Me.lbAd_scavar.NTSDbField = ""
        Me.lbAd_scavar.Size = New System.Drawing.Size(70, 13)
        Me.lbAd_scavar.TabIndex = 43
        Me.lbAd_scavar.Text = "Scarichi varie"
        '
        'lbAd_scapro
        '
        Me.lbAd_scapro.AutoSize = True
        Me.lbAd_scapro.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_scapro.Location = New System.Drawing.Point(284, 47)
        Me.lbAd_scapro.Name = "lbAd_scapro"
        Me.lbAd_scapro.NTSDbField = ""
        Me.lbAd_scapro.Size = New System.Drawing.Size(99, 13)
        Me.lbAd_scapro.TabIndex = 42
        Me.lbAd_scapro.Text = "Scarichi produzione"
        '
        'lbAd_scacli
        '
        Me.lbAd_scacli.AutoSize = True
        Me.lbAd_scacli.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_scacli.Location = New System.Drawing.Point(284, 18)
        Me.lbAd_scacli.Name = "lbAd_scacli"
        Me.lbAd_scacli.NTSDbField = ""
        Me.lbAd_scacli.Size = New System.Drawing.Size(82, 13)
        Me.lbAd_scacli.TabIndex = 41
        Me.lbAd_scacli.Text = "Scarichi a clienti"
        '
        'edAd_rescli
        '
        Me.edAd_rescli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_rescli.EditValue = "0"
        Me.edAd_rescli.Location = New System.Drawing.Point(143, 121)
        Me.edAd_rescli.Name = "edAd_rescli"
        Me.edAd_rescli.NTSDbField = ""
        Me.edAd_rescli.NTSFormat = "0"
        Me.edAd_rescli.NTSForzaVisZoom = False
        Me.edAd_rescli.NTSOldValue = ""
        Me.edAd_rescli.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_rescli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_rescli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_rescli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_rescli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_rescli.Properties.MaxLength = 65536
        Me.edAd_rescli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_rescli.Size = New System.Drawing.Size(73, 20)
        Me.edAd_rescli.TabIndex = 40
        '
        'edAd_carvar
        '
        Me.edAd_carvar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_carvar.EditValue = "0"
        Me.edAd_carvar.Location = New System.Drawing.Point(143, 95)
        Me.edAd_carvar.Name = "edAd_carvar"
        Me.edAd_carvar.NTSDbField = ""
        Me.edAd_carvar.NTSFormat = "0"
        Me.edAd_carvar.NTSForzaVisZoom = False
        Me.edAd_carvar.NTSOldValue = ""
        Me.edAd_carvar.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_carvar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_carvar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_carvar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_carvar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_carvar.Properties.MaxLength = 65536
        Me.edAd_carvar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_carvar.Size = New System.Drawing.Size(73, 20)
        Me.edAd_carvar.TabIndex = 39
        '
        'edAd_carpro
        '
        Me.edAd_carpro.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_carpro.EditValue = "0"
        Me.edAd_carpro.Location = New System.Drawing.Point(143, 69)
        Me.edAd_carpro.Name = "edAd_carpro"
        Me.edAd_carpro.NTSDbField = ""
        Me.edAd_carpro.NTSFormat = "0"
        Me.edAd_carpro.NTSForzaVisZoom = False
        Me.edAd_carpro.NTSOldValue = ""
        Me.edAd_carpro.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_carpro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_carpro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_carpro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_carpro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_carpro.Properties.MaxLength = 65536
        Me.edAd_carpro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_carpro.Size = New System.Drawing.Size(73, 20)
        Me.edAd_carpro.TabIndex = 38
        '
        'edAd_carfor
        '
        Me.edAd_carfor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_carfor.EditValue = "0"
        Me.edAd_carfor.Location = New System.Drawing.Point(143, 44)
        Me.edAd_carfor.Name = "edAd_carfor"
        Me.edAd_carfor.NTSDbField = ""
        Me.edAd_carfor.NTSFormat = "0"
        Me.edAd_carfor.NTSForzaVisZoom = False
        Me.edAd_carfor.NTSOldValue = ""
        Me.edAd_carfor.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_carfor.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_carfor.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_carfor.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_carfor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_carfor.Properties.MaxLength = 65536
        Me.edAd_carfor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_carfor.Size = New System.Drawing.Size(73, 20)
        Me.edAd_carfor.TabIndex = 37
        '
        'edAd_esist
        '
        Me.edAd_esist.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_esist.EditValue = "0"
        Me.edAd_esist.Location = New System.Drawing.Point(143, 18)
        Me.edAd_esist.Name = "edAd_esist"
        Me.edAd_esist.NTSDbField = ""
        Me.edAd_esist.NTSFormat = "0"
        Me.edAd_esist.NTSForzaVisZoom = False
        Me.edAd_esist.NTSOldValue = ""
        Me.edAd_esist.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_esist.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_esist.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_esist.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_esist.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_esist.Properties.MaxLength = 65536
        Me.edAd_esist.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_esist.Size = New System.Drawing.Size(73, 20)
        Me.edAd_esist.TabIndex = 36
        '
        'lbAd_rescli
        '
        Me.lbAd_rescli.AutoSize = True
        Me.lbAd_rescli.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_rescli.Location = New System.Drawing.Point(24, 124)
        Me.lbAd_rescli.Name = "lbAd_rescli"
        Me.lbAd_rescli.NTSDbField = ""
        Me.lbAd_rescli.Size = New System.Drawing.Size(72, 13)
        Me.lbAd_rescli.TabIndex = 35
        Me.lbAd_rescli.Text = "Resi da clienti"
        '
        'lbAd_carvar
        '
        Me.lbAd_carvar.AutoSize = True
        Me.lbAd_carvar.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_carvar.Location = New System.Drawing.Point(24, 98)
        Me.lbAd_carvar.Name = "lbAd_carvar"
        Me.lbAd_carvar.NTSDbField = ""
        Me.lbAd_carvar.Size = New System.Drawing.Size(66, 13)
        Me.lbAd_carvar.TabIndex = 34
        Me.lbAd_carvar.Text = "Carichi varie"
        '
        'lbAd_carpro
        '
        Me.lbAd_carpro.AutoSize = True
        Me.lbAd_carpro.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_carpro.Location = New System.Drawing.Point(24, 72)
        Me.lbAd_carpro.Name = "lbAd_carpro"
        Me.lbAd_carpro.NTSDbField = ""
        Me.lbAd_carpro.Size = New System.Drawing.Size(95, 13)
        Me.lbAd_carpro.TabIndex = 33
        Me.lbAd_carpro.Text = "Carichi produzione"
        '
        'lbAd_carfor
        '
        Me.lbAd_carfor.AutoSize = True
        Me.lbAd_carfor.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_carfor.Location = New System.Drawing.Point(24, 47)
        Me.lbAd_carfor.Name = "lbAd_carfor"
        Me.lbAd_carfor.NTSDbField = ""
        Me.lbAd_carfor.Size = New System.Drawing.Size(84, 13)
        Me.lbAd_carfor.TabIndex = 32
        Me.lbAd_carfor.Text = "Carichi fornitore"
        '
        'lbAd_esist
        '
        Me.lbAd_esist.AutoSize = True
        Me.lbAd_esist.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_esist.Location = New System.Drawing.Point(24, 21)
        Me.lbAd_esist.Name = "lbAd_esist"
        Me.lbAd_esist.NTSDbField = ""
        Me.lbAd_esist.Size = New System.Drawing.Size(52, 13)
        Me.lbAd_esist.TabIndex = 31
        Me.lbAd_esist.Text = "Esistenza"
        '
        'NtsTabPage2
        '
        Me.NtsTabPage2.AllowDrop = True
        Me.NtsTabPage2.Controls.Add(Me.pbIndex2)
        Me.NtsTabPage2.Enable = True
        Me.NtsTabPage2.Name = "NtsTabPage2"
        Me.NtsTabPage2.Size = New System.Drawing.Size(569, 160)
        Me.NtsTabPage2.Text = "&2 - VALORI"
        '
        'pbIndex2
        '
        Me.pbIndex2.AllowDrop = True
        Me.pbIndex2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbIndex2.Appearance.Options.UseBackColor = True
        Me.pbIndex2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbIndex2.Controls.Add(Me.edAd_vgiaini)
        Me.pbIndex2.Controls.Add(Me.edAd_vresfor)
        Me.pbIndex2.Controls.Add(Me.edAd_vscavar)
        Me.pbIndex2.Controls.Add(Me.edAd_vscapro)
        Me.pbIndex2.Controls.Add(Me.edAd_vscacli)
        Me.pbIndex2.Controls.Add(Me.lbAd_vgiaini)
        Me.pbIndex2.Controls.Add(Me.lbAd_vresfor)
        Me.pbIndex2.Controls.Add(Me.lbAd_vscavar)
        Me.pbIndex2.Controls.Add(Me.lbAd_vscapro)
        Me.pbIndex2.Controls.Add(Me.lbAd_vscacli)
        Me.pbIndex2.Controls.Add(Me.edAd_vrescli)
        Me.pbIndex2.Controls.Add(Me.edAd_vcarvar)
        Me.pbIndex2.Controls.Add(Me.edAd_vcarpro)
        Me.pbIndex2.Controls.Add(Me.edAd_vcarfor)
        Me.pbIndex2.Controls.Add(Me.edAd_valesi)
        Me.pbIndex2.Controls.Add(Me.lbAd_vrescli)
        Me.pbIndex2.Controls.Add(Me.lbAd_vcarvar)
        Me.pbIndex2.Controls.Add(Me.lbAd_vcarpro)
        Me.pbIndex2.Controls.Add(Me.lbAd_vcarfor)
        Me.pbIndex2.Controls.Add(Me.lbAd_valesi)
        Me.pbIndex2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbIndex2.Location = New System.Drawing.Point(0, 0)
        Me.pbIndex2.Name = "pbIndex2"
        Me.pbIndex2.Size = New System.Drawing.Size(566, 160)
        Me.pbIndex2.TabIndex = 54
        Me.pbIndex2.Text = "NtsPanel1"
        '
        'edAd_vgiaini
        '
        Me.edAd_vgiaini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vgiaini.EditValue = "0"
        Me.edAd_vgiaini.Location = New System.Drawing.Point(396, 121)
        Me.edAd_vgiaini.Name = "edAd_vgiaini"
        Me.edAd_vgiaini.NTSDbField = ""
        Me.edAd_vgiaini.NTSFormat = "0"
        Me.edAd_vgiaini.NTSForzaVisZoom = False
        Me.edAd_vgiaini.NTSOldValue = ""
        Me.edAd_vgiaini.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vgiaini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vgiaini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vgiaini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vgiaini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_vgiaini.Properties.MaxLength = 65536
        Me.edAd_vgiaini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vgiaini.Size = New System.Drawing.Size(73, 20)
        Me.edAd_vgiaini.TabIndex = 50
        '
        'edAd_vresfor
        '
        Me.edAd_vresfor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vresfor.EditValue = "0"
        Me.edAd_vresfor.Location = New System.Drawing.Point(396, 95)
        Me.edAd_vresfor.Name = "edAd_vresfor"
        Me.edAd_vresfor.NTSDbField = ""
        Me.edAd_vresfor.NTSFormat = "0"
        Me.edAd_vresfor.NTSForzaVisZoom = False
        Me.edAd_vresfor.NTSOldValue = ""
        Me.edAd_vresfor.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vresfor.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vresfor.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vresfor.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vresfor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_vresfor.Properties.MaxLength = 65536
        Me.edAd_vresfor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vresfor.Size = New System.Drawing.Size(73, 20)
        Me.edAd_vresfor.TabIndex = 49
        '
        'edAd_vscavar
        '
        Me.edAd_vscavar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vscavar.EditValue = "0"
        Me.edAd_vscavar.Location = New System.Drawing.Point(396, 69)
        Me.edAd_vscavar.Name = "edAd_vscavar"
        Me.edAd_vscavar.NTSDbField = ""
        Me.edAd_vscavar.NTSFormat = "0"
        Me.edAd_vscavar.NTSForzaVisZoom = False
        Me.edAd_vscavar.NTSOldValue = ""
        Me.edAd_vscavar.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vscavar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vscavar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vscavar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vscavar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_vscavar.Properties.MaxLength = 65536
        Me.edAd_vscavar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vscavar.Size = New System.Drawing.Size(73, 20)
        Me.edAd_vscavar.TabIndex = 48
        '
        'edAd_vscapro
        '
        Me.edAd_vscapro.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vscapro.EditValue = "0"
        Me.edAd_vscapro.Location = New System.Drawing.Point(396, 44)
        Me.edAd_vscapro.Name = "edAd_vscapro"
        Me.edAd_vscapro.NTSDbField = ""
        Me.edAd_vscapro.NTSFormat = "0"
        Me.edAd_vscapro.NTSForzaVisZoom = False
        Me.edAd_vscapro.NTSOldValue = ""
        Me.edAd_vscapro.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vscapro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vscapro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vscapro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vscapro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_vscapro.Properties.MaxLength = 65536
        Me.edAd_vscapro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vscapro.Size = New System.Drawing.Size(73, 20)
        Me.edAd_vscapro.TabIndex = 47
        '
        'edAd_vscacli
        '
        Me.edAd_vscacli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vscacli.EditValue = "0"
        Me.edAd_vscacli.Location = New System.Drawing.Point(396, 18)
        Me.edAd_vscacli.Name = "edAd_vscacli"
        Me.edAd_vscacli.NTSDbField = ""
        Me.edAd_vscacli.NTSFormat = "0"
        Me.edAd_vscacli.NTSForzaVisZoom = False
        Me.edAd_vscacli.NTSOldValue = ""
        Me.edAd_vscacli.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vscacli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vscacli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vscacli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vscacli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_vscacli.Properties.MaxLength = 65536
        Me.edAd_vscacli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vscacli.Size = New System.Drawing.Size(73, 20)
        Me.edAd_vscacli.TabIndex = 46
        '
        'lbAd_vgiaini
        '
        Me.lbAd_vgiaini.AutoSize = True
        Me.lbAd_vgiaini.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vgiaini.Location = New System.Drawing.Point(284, 124)
        Me.lbAd_vgiaini.Name = "lbAd_vgiaini"
        Me.lbAd_vgiaini.NTSDbField = ""
        Me.lbAd_vgiaini.Size = New System.Drawing.Size(84, 13)
        Me.lbAd_vgiaini.TabIndex = 45
        Me.lbAd_vgiaini.Text = "Giacenza iniziale"
        '
        'lbAd_vresfor
        '
        Me.lbAd_vresfor.AutoSize = True
        Me.lbAd_vresfor.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vresfor.Location = New System.Drawing.Point(284, 98)
        Me.lbAd_vresfor.Name = "lbAd_vresfor"
        Me.lbAd_vresfor.NTSDbField = ""
        Me.lbAd_vresfor.Size = New System.Drawing.Size(81, 13)
        Me.lbAd_vresfor.TabIndex = 44
        Me.lbAd_vresfor.Text = "Resi a fornitore"
        '
        'lbAd_vscavar
        '
        Me.lbAd_vscavar.AutoSize = True
        Me.lbAd_vscavar.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vscavar.Location = New System.Drawing.Point(284, 72)
        Me.lbAd_vscavar.Name = "lbAd_vscavar"
        Me.lbAd_vscavar.NTSDbField = ""
        Me.lbAd_vscavar.Size = New System.Drawing.Size(70, 13)
        Me.lbAd_vscavar.TabIndex = 43
        Me.lbAd_vscavar.Text = "Scarichi varie"
        '
        'lbAd_vscapro
        '
        Me.lbAd_vscapro.AutoSize = True
        Me.lbAd_vscapro.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vscapro.Location = New System.Drawing.Point(284, 47)
        Me.lbAd_vscapro.Name = "lbAd_vscapro"
        Me.lbAd_vscapro.NTSDbField = ""
        Me.lbAd_vscapro.Size = New System.Drawing.Size(99, 13)
        Me.lbAd_vscapro.TabIndex = 42
        Me.lbAd_vscapro.Text = "Scarichi produzione"
        '
        'lbAd_vscacli
        '
        Me.lbAd_vscacli.AutoSize = True
        Me.lbAd_vscacli.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vscacli.Location = New System.Drawing.Point(284, 18)
        Me.lbAd_vscacli.Name = "lbAd_vscacli"
        Me.lbAd_vscacli.NTSDbField = ""
        Me.lbAd_vscacli.Size = New System.Drawing.Size(82, 13)
        Me.lbAd_vscacli.TabIndex = 41
        Me.lbAd_vscacli.Text = "Scarichi a clienti"
        '
        'edAd_vrescli
        '
        Me.edAd_vrescli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vrescli.EditValue = "0"
        Me.edAd_vrescli.Location = New System.Drawing.Point(143, 121)
        Me.edAd_vrescli.Name = "edAd_vrescli"
        Me.edAd_vrescli.NTSDbField = ""
        Me.edAd_vrescli.NTSFormat = "0"
        Me.edAd_vrescli.NTSForzaVisZoom = False
        Me.edAd_vrescli.NTSOldValue = ""
        Me.edAd_vrescli.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vrescli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vrescli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vrescli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vrescli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_vrescli.Properties.MaxLength = 65536
        Me.edAd_vrescli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vrescli.Size = New System.Drawing.Size(73, 20)
        Me.edAd_vrescli.TabIndex = 40
        '
        'edAd_vcarvar
        '
        Me.edAd_vcarvar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vcarvar.EditValue = "0"
        Me.edAd_vcarvar.Location = New System.Drawing.Point(143, 95)
        Me.edAd_vcarvar.Name = "edAd_vcarvar"
        Me.edAd_vcarvar.NTSDbField = ""
        Me.edAd_vcarvar.NTSFormat = "0"
        Me.edAd_vcarvar.NTSForzaVisZoom = False
        Me.edAd_vcarvar.NTSOldValue = ""
        Me.edAd_vcarvar.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vcarvar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vcarvar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vcarvar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vcarvar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_vcarvar.Properties.MaxLength = 65536
        Me.edAd_vcarvar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vcarvar.Size = New System.Drawing.Size(73, 20)
        Me.edAd_vcarvar.TabIndex = 39
        '
        'edAd_vcarpro
        '
        Me.edAd_vcarpro.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vcarpro.EditValue = "0"
        Me.edAd_vcarpro.Location = New System.Drawing.Point(143, 69)
        Me.edAd_vcarpro.Name = "edAd_vcarpro"
        Me.edAd_vcarpro.NTSDbField = ""
        Me.edAd_vcarpro.NTSFormat = "0"
        Me.edAd_vcarpro.NTSForzaVisZoom = False
        Me.edAd_vcarpro.NTSOldValue = ""
        Me.edAd_vcarpro.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vcarpro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vcarpro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vcarpro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vcarpro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_vcarpro.Properties.MaxLength = 65536
        Me.edAd_vcarpro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vcarpro.Size = New System.Drawing.Size(73, 20)
        Me.edAd_vcarpro.TabIndex = 38
        '
        'edAd_vcarfor
        '
        Me.edAd_vcarfor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_vcarfor.EditValue = "0"
        Me.edAd_vcarfor.Location = New System.Drawing.Point(143, 44)
        Me.edAd_vcarfor.Name = "edAd_vcarfor"
        Me.edAd_vcarfor.NTSDbField = ""
        Me.edAd_vcarfor.NTSFormat = "0"
        Me.edAd_vcarfor.NTSForzaVisZoom = False
        Me.edAd_vcarfor.NTSOldValue = ""
        Me.edAd_vcarfor.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_vcarfor.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_vcarfor.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_vcarfor.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_vcarfor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_vcarfor.Properties.MaxLength = 65536
        Me.edAd_vcarfor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_vcarfor.Size = New System.Drawing.Size(73, 20)
        Me.edAd_vcarfor.TabIndex = 37
        '
        'edAd_valesi
        '
        Me.edAd_valesi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_valesi.EditValue = "0"
        Me.edAd_valesi.Location = New System.Drawing.Point(143, 18)
        Me.edAd_valesi.Name = "edAd_valesi"
        Me.edAd_valesi.NTSDbField = ""
        Me.edAd_valesi.NTSFormat = "0"
        Me.edAd_valesi.NTSForzaVisZoom = False
        Me.edAd_valesi.NTSOldValue = ""
        Me.edAd_valesi.Properties.Appearance.Options.UseTextOptions = True
        Me.edAd_valesi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAd_valesi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_valesi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_valesi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, Nothing)})
        Me.edAd_valesi.Properties.MaxLength = 65536
        Me.edAd_valesi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_valesi.Size = New System.Drawing.Size(73, 20)
        Me.edAd_valesi.TabIndex = 36
        '
        'lbAd_vrescli
        '
        Me.lbAd_vrescli.AutoSize = True
        Me.lbAd_vrescli.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vrescli.Location = New System.Drawing.Point(24, 124)
        Me.lbAd_vrescli.Name = "lbAd_vrescli"
        Me.lbAd_vrescli.NTSDbField = ""
        Me.lbAd_vrescli.Size = New System.Drawing.Size(72, 13)
        Me.lbAd_vrescli.TabIndex = 35
        Me.lbAd_vrescli.Text = "Resi da clienti"
        '
        'lbAd_vcarvar
        '
        Me.lbAd_vcarvar.AutoSize = True
        Me.lbAd_vcarvar.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vcarvar.Location = New System.Drawing.Point(24, 98)
        Me.lbAd_vcarvar.Name = "lbAd_vcarvar"
        Me.lbAd_vcarvar.NTSDbField = ""
        Me.lbAd_vcarvar.Size = New System.Drawing.Size(66, 13)
        Me.lbAd_vcarvar.TabIndex = 34
        Me.lbAd_vcarvar.Text = "Carichi varie"
        '
        'lbAd_vcarpro
        '
        Me.lbAd_vcarpro.AutoSize = True
        Me.lbAd_vcarpro.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vcarpro.Location = New System.Drawing.Point(24, 72)
        Me.lbAd_vcarpro.Name = "lbAd_vcarpro"
        Me.lbAd_vcarpro.NTSDbField = ""
        Me.lbAd_vcarpro.Size = New System.Drawing.Size(95, 13)
        Me.lbAd_vcarpro.TabIndex = 33
        Me.lbAd_vcarpro.Text = "Carichi produzione"
        '
        'lbAd_vcarfor
        '
        Me.lbAd_vcarfor.AutoSize = True
        Me.lbAd_vcarfor.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_vcarfor.Location = New System.Drawing.Point(24, 47)
        Me.lbAd_vcarfor.Name = "lbAd_vcarfor"
        Me.lbAd_vcarfor.NTSDbField = ""
        Me.lbAd_vcarfor.Size = New System.Drawing.Size(84, 13)
        Me.lbAd_vcarfor.TabIndex = 32
        Me.lbAd_vcarfor.Text = "Carichi fornitore"
        '
        'lbAd_valesi
        '
        Me.lbAd_valesi.AutoSize = True
        Me.lbAd_valesi.BackColor = System.Drawing.Color.Transparent
        Me.lbAd_valesi.Location = New System.Drawing.Point(24, 21)
        Me.lbAd_valesi.Name = "lbAd_valesi"
        Me.lbAd_valesi.NTSDbField = ""
        Me.lbAd_valesi.Size = New System.Drawing.Size(52, 13)
        Me.lbAd_valesi.TabIndex = 31
        Me.lbAd_valesi.Text = "Esistenza"
        '
        'edAd_tipval
        '
        Me.edAd_tipval.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAd_tipval.Location = New System.Drawing.Point(95, 149)
        Me.edAd_tipval.Name = "edAd_tipval"
        Me.edAd_tipval.NTSDbField = ""
        Me.edAd_tipval.NTSForzaVisZoom = False
        Me.edAd_tipval.NTSOldValue = ""
        Me.edAd_tipval.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAd_tipval.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAd_tipval.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAd_tipval.Properties.MaxLength = 65536
        Me.edAd_tipval.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAd_tipval.Size = New System.Drawing.Size(63, 20)
        Me.edAd_tipval.TabIndex = 53
        '
        'lbXx_tipval
        '
        Me.lbXx_tipval.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipval.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipval.Location = New System.Drawing.Point(164, 149)
        Me.lbXx_tipval.Name = "lbXx_tipval"
        Me.lbXx_tipval.NTSDbField = ""
        Me.lbXx_tipval.Size = New System.Drawing.Size(429, 20)
        Me.lbXx_tipval.TabIndex = 54
        Me.lbXx_tipval.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FRMMGGSAD
        '
        Me.ClientSize = New System.Drawing.Size(605, 388)
        Me.Controls.Add(Me.lbXx_tipval)
        Me.Controls.Add(Me.edAd_tipval)
        Me.Controls.Add(Me.tsGsad)
        Me.Controls.Add(Me.NtsLabel1)
        Me.Controls.Add(Me.lbAd_sommat)
        Me.Controls.Add(Me.edAd_sommat)
        Me.Controls.Add(Me.lbXx_magaz)
        Me.Controls.Add(Me.edAd_magaz)
        Me.Controls.Add(Me.lbAd_magaz)
        Me.Controls.Add(Me.lbXx_fase)
        Me.Controls.Add(Me.edAd_fase)
        Me.Controls.Add(Me.lbXx_codart)
        Me.Controls.Add(Me.edAd_codart)
        Me.Controls.Add(Me.lbAd_fase)
        Me.Controls.Add(Me.lbAd_codart)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "FRMMGGSAD"
        Me.Text = "PROGRESSIVI DEFINITIVI ARTICOLI/MAGAZZINO"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_fase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_codart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_magaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_sommat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsGsad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsGsad.ResumeLayout(False)
        Me.NtsTabPage1.ResumeLayout(False)
        CType(Me.pbIndex1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pbIndex1.ResumeLayout(False)
        Me.pbIndex1.PerformLayout()
        CType(Me.edAd_giaini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_resfor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_scavar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_scapro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_scacli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_rescli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_carvar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_carpro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_carfor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_esist.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage2.ResumeLayout(False)
        CType(Me.pbIndex2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pbIndex2.ResumeLayout(False)
        Me.pbIndex2.PerformLayout()
        CType(Me.edAd_vgiaini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vresfor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vscavar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vscapro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vscacli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vrescli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vcarvar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vcarpro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_vcarfor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_valesi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAd_tipval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
