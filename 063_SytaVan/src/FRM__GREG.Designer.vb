Partial Class FRM__GREG
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "
    Public Overridable Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM__GREG))
        Me.SolnonexBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbRecordNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbRecordSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRecordRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbRecordCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbRinominaCartella = New SytaVan.NTSBarButtonItem()
        Me.tlbEsportaRamo = New SytaVan.NTSBarButtonItem()
        Me.tlbImportaRamo = New SytaVan.NTSBarButtonItem()
        Me.tlbCopiaCartella = New SytaVan.NTSBarButtonItem()
        Me.tlbIncollaCartella = New SytaVan.NTSBarButtonItem()
        Me.tlbSelezionaCartella = New SytaVan.NTSBarButtonItem()
        Me.tlbCopiaRighe = New SytaVan.NTSBarButtonItem()
        Me.tlbIncollaRighe = New SytaVan.NTSBarButtonItem()
        Me.tlbEliminaRighe = New SytaVan.NTSBarButtonItem()
        Me.tlbModificaRbs = New SytaVan.NTSBarButtonItem()
        Me.tlbControlloIntegrità = New SytaVan.NTSBarButtonItem()
        Me.tlbPropPrinter = New SytaVan.NTSBarMenuItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnGreg = New SytaVan.NTSPanel()
        Me.pnFill = New SytaVan.NTSPanel()
        Me.grProp = New SytaVan.NTSGrid()
        Me.grvProp = New SytaVan.NTSGridView()
        Me.rp_nomprop = New SytaVan.NTSGridColumn()
        Me.rp_valprop = New SytaVan.NTSGridColumn()
        Me.rp_idut = New SytaVan.NTSGridColumn()
        Me.rp_idaz = New SytaVan.NTSGridColumn()
        Me.rp_idtdoc = New SytaVan.NTSGridColumn()
        Me.rp_liv1 = New SytaVan.NTSGridColumn()
        Me.rp_liv2 = New SytaVan.NTSGridColumn()
        Me.rp_liv3 = New SytaVan.NTSGridColumn()
        Me.xx_seleziona = New SytaVan.NTSGridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.pnTop = New SytaVan.NTSPanel()
        Me.lbPath = New SytaVan.NTSLabel()
        Me.cmdFiltri = New SytaVan.NTSButton()
        Me.fmFiltri = New SytaVan.NTSGroupBox()
        Me.pnFiltriLeft = New SytaVan.NTSPanel()
        Me.lbDip = New SytaVan.NTSLabel()
        Me.ckDip2 = New SytaVan.NTSCheckBox()
        Me.ckDip1 = New SytaVan.NTSCheckBox()
        Me.ckDip0 = New SytaVan.NTSCheckBox()
        Me.edCode2 = New SytaVan.NTSTextBoxStr()
        Me.edCode1 = New SytaVan.NTSTextBoxStr()
        Me.edCode0 = New SytaVan.NTSTextBoxStr()
        Me.lbDoc = New SytaVan.NTSLabel()
        Me.lbAzienda = New SytaVan.NTSLabel()
        Me.lbUtente = New SytaVan.NTSLabel()
        Me.pnLeft = New SytaVan.NTSPanel()
        Me.trGreg = New SytaVan.NTSTreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.SolnonexBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGreg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGreg.SuspendLayout()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFill.SuspendLayout()
        CType(Me.grProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFiltri.SuspendLayout()
        CType(Me.pnFiltriLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltriLeft.SuspendLayout()
        CType(Me.ckDip2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDip1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDip0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCode2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCode1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCode0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(231, Byte), Integer))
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
        Me.SolnonexBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbCancella, Me.tlbRecordNuovo, Me.tlbRecordSalva, Me.tlbRecordRipristina, Me.tlbRecordCancella, Me.tlbZoom, Me.tlbModificaRbs, Me.tlbControlloIntegrità, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbRinominaCartella, Me.tlbEsportaRamo, Me.tlbImportaRamo, Me.tlbCopiaCartella, Me.tlbIncollaCartella, Me.tlbSelezionaCartella, Me.tlbCopiaRighe, Me.tlbIncollaRighe, Me.tlbEliminaRighe, Me.tlbPropPrinter})
        Me.SolnonexBarManager1.MaxItemId = 23
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordNuovo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 1
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbRecordNuovo
        '
        Me.tlbRecordNuovo.Caption = "Record Nuovo"
        Me.tlbRecordNuovo.Glyph = CType(resources.GetObject("tlbRecordNuovo.Glyph"), System.Drawing.Image)
        Me.tlbRecordNuovo.Id = 2
        Me.tlbRecordNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.tlbRecordNuovo.Name = "tlbRecordNuovo"
        Me.tlbRecordNuovo.Visible = True
        '
        'tlbRecordSalva
        '
        Me.tlbRecordSalva.Caption = "Record Salva"
        Me.tlbRecordSalva.Glyph = CType(resources.GetObject("tlbRecordSalva.Glyph"), System.Drawing.Image)
        Me.tlbRecordSalva.Id = 3
        Me.tlbRecordSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys))
        Me.tlbRecordSalva.Name = "tlbRecordSalva"
        Me.tlbRecordSalva.Visible = True
        '
        'tlbRecordRipristina
        '
        Me.tlbRecordRipristina.Caption = "Record Ripristina"
        Me.tlbRecordRipristina.Glyph = CType(resources.GetObject("tlbRecordRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRecordRipristina.Id = 4
        Me.tlbRecordRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys))
        Me.tlbRecordRipristina.Name = "tlbRecordRipristina"
        Me.tlbRecordRipristina.Visible = True
        '
        'tlbRecordCancella
        '
        Me.tlbRecordCancella.Caption = "Record Cancella"
        Me.tlbRecordCancella.Glyph = CType(resources.GetObject("tlbRecordCancella.Glyph"), System.Drawing.Image)
        Me.tlbRecordCancella.Id = 5
        Me.tlbRecordCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
        Me.tlbRecordCancella.Name = "tlbRecordCancella"
        Me.tlbRecordCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 6
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 12
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRinominaCartella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsportaRamo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaRamo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCopiaCartella, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIncollaCartella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezionaCartella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCopiaRighe, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIncollaRighe), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEliminaRighe), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbModificaRbs, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbControlloIntegrità), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPropPrinter, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbRinominaCartella
        '
        Me.tlbRinominaCartella.Caption = "Rinomina cartella"
        Me.tlbRinominaCartella.Id = 13
        Me.tlbRinominaCartella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbRinominaCartella.Name = "tlbRinominaCartella"
        Me.tlbRinominaCartella.Visible = True
        '
        'tlbEsportaRamo
        '
        Me.tlbEsportaRamo.Caption = "Esporta ramo"
        Me.tlbEsportaRamo.Id = 14
        Me.tlbEsportaRamo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys))
        Me.tlbEsportaRamo.Name = "tlbEsportaRamo"
        Me.tlbEsportaRamo.Visible = True
        '
        'tlbImportaRamo
        '
        Me.tlbImportaRamo.Caption = "Importa ramo"
        Me.tlbImportaRamo.Id = 15
        Me.tlbImportaRamo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys))
        Me.tlbImportaRamo.Name = "tlbImportaRamo"
        Me.tlbImportaRamo.Visible = True
        '
        'tlbCopiaCartella
        '
        Me.tlbCopiaCartella.Caption = "Copia cartella"
        Me.tlbCopiaCartella.Id = 16
        Me.tlbCopiaCartella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys))
        Me.tlbCopiaCartella.Name = "tlbCopiaCartella"
        Me.tlbCopiaCartella.Visible = True
        '
        'tlbIncollaCartella
        '
        Me.tlbIncollaCartella.Caption = "Incolla cartella"
        Me.tlbIncollaCartella.Id = 17
        Me.tlbIncollaCartella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys))
        Me.tlbIncollaCartella.Name = "tlbIncollaCartella"
        Me.tlbIncollaCartella.Visible = True
        '
        'tlbSelezionaCartella
        '
        Me.tlbSelezionaCartella.Caption = "Seleziona cartella"
        Me.tlbSelezionaCartella.Id = 18
        Me.tlbSelezionaCartella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbSelezionaCartella.Name = "tlbSelezionaCartella"
        Me.tlbSelezionaCartella.Visible = True
        '
        'tlbCopiaRighe
        '
        Me.tlbCopiaRighe.Caption = "Copia righe"
        Me.tlbCopiaRighe.Id = 19
        Me.tlbCopiaRighe.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys))
        Me.tlbCopiaRighe.Name = "tlbCopiaRighe"
        Me.tlbCopiaRighe.Visible = True
        '
        'tlbIncollaRighe
        '
        Me.tlbIncollaRighe.Caption = "Incolla righe"
        Me.tlbIncollaRighe.Id = 20
        Me.tlbIncollaRighe.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.tlbIncollaRighe.Name = "tlbIncollaRighe"
        Me.tlbIncollaRighe.Visible = True
        '
        'tlbEliminaRighe
        '
        Me.tlbEliminaRighe.Caption = "Elimina righe"
        Me.tlbEliminaRighe.Id = 21
        Me.tlbEliminaRighe.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys))
        Me.tlbEliminaRighe.Name = "tlbEliminaRighe"
        Me.tlbEliminaRighe.Visible = True
        '
        'tlbModificaRbs
        '
        Me.tlbModificaRbs.Caption = "Modifica Rbs"
        Me.tlbModificaRbs.Id = 7
        Me.tlbModificaRbs.Name = "tlbModificaRbs"
        Me.tlbModificaRbs.Visible = True
        '
        'tlbControlloIntegrità
        '
        Me.tlbControlloIntegrità.Caption = "Controllo Integrità"
        Me.tlbControlloIntegrità.Id = 8
        Me.tlbControlloIntegrità.Name = "tlbControlloIntegrità"
        Me.tlbControlloIntegrità.Visible = True
        '
        'tlbPropPrinter
        '
        Me.tlbPropPrinter.Caption = "Proprietà stampante"
        Me.tlbPropPrinter.Id = 22
        Me.tlbPropPrinter.Name = "tlbPropPrinter"
        Me.tlbPropPrinter.NTSIsCheckBox = False
        Me.tlbPropPrinter.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 10
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 11
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnGreg
        '
        Me.pnGreg.AllowDrop = True
        Me.pnGreg.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGreg.Appearance.Options.UseBackColor = True
        Me.pnGreg.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGreg.Controls.Add(Me.pnFill)
        Me.pnGreg.Controls.Add(Me.pnTop)
        Me.pnGreg.Controls.Add(Me.pnLeft)
        Me.pnGreg.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.pnGreg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGreg.Location = New System.Drawing.Point(0, 30)
        Me.pnGreg.Name = "pnGreg"
        Me.pnGreg.Size = New System.Drawing.Size(701, 432)
        Me.pnGreg.TabIndex = 6
        Me.pnGreg.Text = "SolnonexPanel1"
        '
        'pnFill
        '
        Me.pnFill.AllowDrop = True
        Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFill.Appearance.Options.UseBackColor = True
        Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFill.Controls.Add(Me.grProp)
        Me.pnFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFill.Location = New System.Drawing.Point(281, 162)
        Me.pnFill.Name = "pnFill"
        Me.pnFill.Size = New System.Drawing.Size(420, 270)
        Me.pnFill.TabIndex = 13
        Me.pnFill.Text = "SolnonexPanel3"
        '
        'grProp
        '
        Me.grProp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grProp.EmbeddedNavigator.Name = ""
        Me.grProp.Location = New System.Drawing.Point(0, 0)
        Me.grProp.MainView = Me.grvProp
        Me.grProp.Name = "grProp"
        Me.grProp.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1})
        Me.grProp.Size = New System.Drawing.Size(420, 270)
        Me.grProp.TabIndex = 8
        Me.grProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvProp})
        '
        'grvProp
        '
        Me.grvProp.ActiveFilterEnabled = False
        Me.grvProp.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.rp_nomprop, Me.rp_valprop, Me.rp_idut, Me.rp_idaz, Me.rp_idtdoc, Me.rp_liv1, Me.rp_liv2, Me.rp_liv3, Me.xx_seleziona})
        Me.grvProp.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvProp.Enabled = True
        Me.grvProp.GridControl = Me.grProp
        Me.grvProp.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvProp.Name = "grvProp"
        Me.grvProp.NTSAllowDelete = True
        Me.grvProp.NTSAllowInsert = True
        Me.grvProp.NTSAllowUpdate = True
        Me.grvProp.NTSMenuContext = Nothing
        Me.grvProp.OptionsCustomization.AllowRowSizing = True
        Me.grvProp.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvProp.OptionsNavigation.UseTabKey = False
        Me.grvProp.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvProp.OptionsView.ColumnAutoWidth = False
        Me.grvProp.OptionsView.EnableAppearanceEvenRow = True
        Me.grvProp.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvProp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvProp.OptionsView.ShowGroupPanel = False
        Me.grvProp.RowHeight = 14
        '
        'rp_nomprop
        '
        Me.rp_nomprop.AppearanceCell.Options.UseBackColor = True
        Me.rp_nomprop.AppearanceCell.Options.UseTextOptions = True
        Me.rp_nomprop.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rp_nomprop.Caption = "Proprietà"
        Me.rp_nomprop.Enabled = True
        Me.rp_nomprop.FieldName = "rp_nomprop"
        Me.rp_nomprop.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rp_nomprop.Name = "rp_nomprop"
        Me.rp_nomprop.NTSRepositoryComboBox = Nothing
        Me.rp_nomprop.NTSRepositoryItemCheck = Nothing
        Me.rp_nomprop.NTSRepositoryItemMemo = Nothing
        Me.rp_nomprop.NTSRepositoryItemText = Nothing
        Me.rp_nomprop.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rp_nomprop.OptionsFilter.AllowFilter = False
        Me.rp_nomprop.Visible = True
        Me.rp_nomprop.VisibleIndex = 0
        '
        'rp_valprop
        '
        Me.rp_valprop.AppearanceCell.Options.UseBackColor = True
        Me.rp_valprop.AppearanceCell.Options.UseTextOptions = True
        Me.rp_valprop.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rp_valprop.Caption = "Valore"
        Me.rp_valprop.Enabled = True
        Me.rp_valprop.FieldName = "rp_valprop"
        Me.rp_valprop.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rp_valprop.Name = "rp_valprop"
        Me.rp_valprop.NTSRepositoryComboBox = Nothing
        Me.rp_valprop.NTSRepositoryItemCheck = Nothing
        Me.rp_valprop.NTSRepositoryItemMemo = Nothing
        Me.rp_valprop.NTSRepositoryItemText = Nothing
        Me.rp_valprop.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rp_valprop.OptionsFilter.AllowFilter = False
        Me.rp_valprop.Visible = True
        Me.rp_valprop.VisibleIndex = 1
        '
        'rp_idut
        '
        Me.rp_idut.AppearanceCell.Options.UseBackColor = True
        Me.rp_idut.AppearanceCell.Options.UseTextOptions = True
        Me.rp_idut.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rp_idut.Caption = "Ident. Utente"
        Me.rp_idut.Enabled = True
        Me.rp_idut.FieldName = "rp_idut"
        Me.rp_idut.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rp_idut.Name = "rp_idut"
        Me.rp_idut.NTSRepositoryComboBox = Nothing
        Me.rp_idut.NTSRepositoryItemCheck = Nothing
        Me.rp_idut.NTSRepositoryItemMemo = Nothing
        Me.rp_idut.NTSRepositoryItemText = Nothing
        Me.rp_idut.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rp_idut.OptionsFilter.AllowFilter = False
        Me.rp_idut.Visible = True
        Me.rp_idut.VisibleIndex = 2
        '
        'rp_idaz
        '
        Me.rp_idaz.AppearanceCell.Options.UseBackColor = True
        Me.rp_idaz.AppearanceCell.Options.UseTextOptions = True
        Me.rp_idaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rp_idaz.Caption = "Ident. Ditta"
        Me.rp_idaz.Enabled = True
        Me.rp_idaz.FieldName = "rp_idaz"
        Me.rp_idaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rp_idaz.Name = "rp_idaz"
        Me.rp_idaz.NTSRepositoryComboBox = Nothing
        Me.rp_idaz.NTSRepositoryItemCheck = Nothing
        Me.rp_idaz.NTSRepositoryItemMemo = Nothing
        Me.rp_idaz.NTSRepositoryItemText = Nothing
        Me.rp_idaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rp_idaz.OptionsFilter.AllowFilter = False
        Me.rp_idaz.Visible = True
        Me.rp_idaz.VisibleIndex = 3
        '
        'rp_idtdoc
        '
        Me.rp_idtdoc.AppearanceCell.Options.UseBackColor = True
        Me.rp_idtdoc.AppearanceCell.Options.UseTextOptions = True
        Me.rp_idtdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rp_idtdoc.Caption = "Ident. Doc."
        Me.rp_idtdoc.Enabled = True
        Me.rp_idtdoc.FieldName = "rp_idtdoc"
        Me.rp_idtdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rp_idtdoc.Name = "rp_idtdoc"
        Me.rp_idtdoc.NTSRepositoryComboBox = Nothing
        Me.rp_idtdoc.NTSRepositoryItemCheck = Nothing
        Me.rp_idtdoc.NTSRepositoryItemMemo = Nothing
        Me.rp_idtdoc.NTSRepositoryItemText = Nothing
        Me.rp_idtdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rp_idtdoc.OptionsFilter.AllowFilter = False
        Me.rp_idtdoc.Visible = True
        Me.rp_idtdoc.VisibleIndex = 4
        '
        'rp_liv1
        '
        Me.rp_liv1.AppearanceCell.Options.UseBackColor = True
        Me.rp_liv1.AppearanceCell.Options.UseTextOptions = True
        Me.rp_liv1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rp_liv1.Caption = "rp_liv1"
        Me.rp_liv1.Enabled = True
        Me.rp_liv1.FieldName = "rp_liv1"
        Me.rp_liv1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rp_liv1.Name = "rp_liv1"
        Me.rp_liv1.NTSRepositoryComboBox = Nothing
        Me.rp_liv1.NTSRepositoryItemCheck = Nothing
        Me.rp_liv1.NTSRepositoryItemMemo = Nothing
        Me.rp_liv1.NTSRepositoryItemText = Nothing
        Me.rp_liv1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rp_liv1.OptionsFilter.AllowFilter = False
        Me.rp_liv1.Visible = True
        Me.rp_liv1.VisibleIndex = 5
        '
        'rp_liv2
        '
        Me.rp_liv2.AppearanceCell.Options.UseBackColor = True
        Me.rp_liv2.AppearanceCell.Options.UseTextOptions = True
        Me.rp_liv2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rp_liv2.Caption = "rp_liv2"
        Me.rp_liv2.Enabled = True
        Me.rp_liv2.FieldName = "rp_liv2"
        Me.rp_liv2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rp_liv2.Name = "rp_liv2"
        Me.rp_liv2.NTSRepositoryComboBox = Nothing
        Me.rp_liv2.NTSRepositoryItemCheck = Nothing
        Me.rp_liv2.NTSRepositoryItemMemo = Nothing
        Me.rp_liv2.NTSRepositoryItemText = Nothing
        Me.rp_liv2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rp_liv2.OptionsFilter.AllowFilter = False
        Me.rp_liv2.Visible = True
        Me.rp_liv2.VisibleIndex = 6
        '
        'rp_liv3
        '
        Me.rp_liv3.AppearanceCell.Options.UseBackColor = True
        Me.rp_liv3.AppearanceCell.Options.UseTextOptions = True
        Me.rp_liv3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rp_liv3.Caption = "rp_liv3"
        Me.rp_liv3.Enabled = True
        Me.rp_liv3.FieldName = "rp_liv3"
        Me.rp_liv3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rp_liv3.Name = "rp_liv3"
        Me.rp_liv3.NTSRepositoryComboBox = Nothing
        Me.rp_liv3.NTSRepositoryItemCheck = Nothing
        Me.rp_liv3.NTSRepositoryItemMemo = Nothing
        Me.rp_liv3.NTSRepositoryItemText = Nothing
        Me.rp_liv3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rp_liv3.OptionsFilter.AllowFilter = False
        Me.rp_liv3.Visible = True
        Me.rp_liv3.VisibleIndex = 7
        '
        'xx_seleziona
        '
        Me.xx_seleziona.AppearanceCell.Options.UseBackColor = True
        Me.xx_seleziona.AppearanceCell.Options.UseTextOptions = True
        Me.xx_seleziona.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_seleziona.Caption = "Seleziona"
        Me.xx_seleziona.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.xx_seleziona.Enabled = True
        Me.xx_seleziona.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_seleziona.Name = "xx_seleziona"
        Me.xx_seleziona.NTSRepositoryComboBox = Nothing
        Me.xx_seleziona.NTSRepositoryItemCheck = Nothing
        Me.xx_seleziona.NTSRepositoryItemMemo = Nothing
        Me.xx_seleziona.NTSRepositoryItemText = Nothing
        Me.xx_seleziona.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_seleziona.OptionsFilter.AllowFilter = False
        Me.xx_seleziona.Visible = True
        Me.xx_seleziona.VisibleIndex = 8
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.lbPath)
        Me.pnTop.Controls.Add(Me.cmdFiltri)
        Me.pnTop.Controls.Add(Me.fmFiltri)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(281, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(420, 162)
        Me.pnTop.TabIndex = 12
        Me.pnTop.Text = "SolnonexPanel2"
        '
        'lbPath
        '
        Me.lbPath.BackColor = System.Drawing.Color.Transparent
        Me.lbPath.Location = New System.Drawing.Point(12, 12)
        Me.lbPath.Name = "lbPath"
        Me.lbPath.NTSDbField = ""
        Me.lbPath.Size = New System.Drawing.Size(297, 18)
        Me.lbPath.TabIndex = 13
        Me.lbPath.Tooltip = ""
        Me.lbPath.UseMnemonic = False
        '
        'cmdFiltri
        '
        Me.cmdFiltri.ImageText = ""
        Me.cmdFiltri.Location = New System.Drawing.Point(315, 6)
        Me.cmdFiltri.Name = "cmdFiltri"
        Me.cmdFiltri.Size = New System.Drawing.Size(80, 24)
        Me.cmdFiltri.TabIndex = 12
        Me.cmdFiltri.Text = "Cambia Filtri"
        '
        'fmFiltri
        '
        Me.fmFiltri.AllowDrop = True
        Me.fmFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFiltri.Appearance.Options.UseBackColor = True
        Me.fmFiltri.Controls.Add(Me.pnFiltriLeft)
        Me.fmFiltri.Controls.Add(Me.edCode2)
        Me.fmFiltri.Controls.Add(Me.edCode1)
        Me.fmFiltri.Controls.Add(Me.edCode0)
        Me.fmFiltri.Controls.Add(Me.lbDoc)
        Me.fmFiltri.Controls.Add(Me.lbAzienda)
        Me.fmFiltri.Controls.Add(Me.lbUtente)
        Me.fmFiltri.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmFiltri.Location = New System.Drawing.Point(15, 38)
        Me.fmFiltri.Name = "fmFiltri"
        Me.fmFiltri.Size = New System.Drawing.Size(380, 120)
        Me.fmFiltri.TabIndex = 11
        Me.fmFiltri.Text = "Filtri"
        '
        'pnFiltriLeft
        '
        Me.pnFiltriLeft.AllowDrop = True
        Me.pnFiltriLeft.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltriLeft.Appearance.Options.UseBackColor = True
        Me.pnFiltriLeft.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltriLeft.Controls.Add(Me.lbDip)
        Me.pnFiltriLeft.Controls.Add(Me.ckDip2)
        Me.pnFiltriLeft.Controls.Add(Me.ckDip1)
        Me.pnFiltriLeft.Controls.Add(Me.ckDip0)
        Me.pnFiltriLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFiltriLeft.Location = New System.Drawing.Point(5, 20)
        Me.pnFiltriLeft.Name = "pnFiltriLeft"
        Me.pnFiltriLeft.Size = New System.Drawing.Size(124, 98)
        Me.pnFiltriLeft.TabIndex = 10
        Me.pnFiltriLeft.Text = "SolnonexPanel1"
        '
        'lbDip
        '
        Me.lbDip.AutoSize = True
        Me.lbDip.BackColor = System.Drawing.Color.Transparent
        Me.lbDip.Location = New System.Drawing.Point(6, 4)
        Me.lbDip.Name = "lbDip"
        Me.lbDip.NTSDbField = ""
        Me.lbDip.Size = New System.Drawing.Size(67, 13)
        Me.lbDip.TabIndex = 7
        Me.lbDip.Text = "Dipendenze:"
        Me.lbDip.Tooltip = ""
        Me.lbDip.UseMnemonic = False
        '
        'ckDip2
        '
        Me.ckDip2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDip2.Location = New System.Drawing.Point(9, 72)
        Me.ckDip2.Name = "ckDip2"
        Me.ckDip2.NTSCheckValue = "S"
        Me.ckDip2.NTSUnCheckValue = "N"
        Me.ckDip2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDip2.Properties.Appearance.Options.UseBackColor = True
        Me.ckDip2.Properties.Caption = "Tipo documento"
        Me.ckDip2.Size = New System.Drawing.Size(109, 19)
        Me.ckDip2.TabIndex = 6
        '
        'ckDip1
        '
        Me.ckDip1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckDip1.Location = New System.Drawing.Point(9, 46)
        Me.ckDip1.Name = "ckDip1"
        Me.ckDip1.NTSCheckValue = "S"
        Me.ckDip1.NTSUnCheckValue = "N"
        Me.ckDip1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDip1.Properties.Appearance.Options.UseBackColor = True
        Me.ckDip1.Properties.Caption = "Ditta"
        Me.ckDip1.Size = New System.Drawing.Size(109, 19)
        Me.ckDip1.TabIndex = 5
        '
        'ckDip0
        '
        Me.ckDip0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDip0.Location = New System.Drawing.Point(9, 20)
        Me.ckDip0.Name = "ckDip0"
        Me.ckDip0.NTSCheckValue = "S"
        Me.ckDip0.NTSUnCheckValue = "N"
        Me.ckDip0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDip0.Properties.Appearance.Options.UseBackColor = True
        Me.ckDip0.Properties.Caption = "Operatore"
        Me.ckDip0.Size = New System.Drawing.Size(109, 19)
        Me.ckDip0.TabIndex = 4
        '
        'edCode2
        '
        Me.edCode2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCode2.Location = New System.Drawing.Point(216, 91)
        Me.edCode2.Name = "edCode2"
        Me.edCode2.NTSDbField = ""
        Me.edCode2.NTSForzaVisZoom = False
        Me.edCode2.NTSOldValue = ""
        Me.edCode2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCode2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCode2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCode2.Properties.MaxLength = 65536
        Me.edCode2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCode2.Size = New System.Drawing.Size(159, 20)
        Me.edCode2.TabIndex = 9
        '
        'edCode1
        '
        Me.edCode1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCode1.Location = New System.Drawing.Point(216, 65)
        Me.edCode1.Name = "edCode1"
        Me.edCode1.NTSDbField = ""
        Me.edCode1.NTSForzaVisZoom = False
        Me.edCode1.NTSOldValue = ""
        Me.edCode1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCode1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCode1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCode1.Properties.MaxLength = 65536
        Me.edCode1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCode1.Size = New System.Drawing.Size(159, 20)
        Me.edCode1.TabIndex = 8
        '
        'edCode0
        '
        Me.edCode0.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCode0.Location = New System.Drawing.Point(216, 39)
        Me.edCode0.Name = "edCode0"
        Me.edCode0.NTSDbField = ""
        Me.edCode0.NTSForzaVisZoom = False
        Me.edCode0.NTSOldValue = ""
        Me.edCode0.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCode0.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCode0.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCode0.Properties.MaxLength = 65536
        Me.edCode0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCode0.Size = New System.Drawing.Size(159, 20)
        Me.edCode0.TabIndex = 7
        '
        'lbDoc
        '
        Me.lbDoc.AutoSize = True
        Me.lbDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbDoc.Location = New System.Drawing.Point(129, 94)
        Me.lbDoc.Name = "lbDoc"
        Me.lbDoc.NTSDbField = ""
        Me.lbDoc.Size = New System.Drawing.Size(88, 13)
        Me.lbDoc.TabIndex = 6
        Me.lbDoc.Text = "Tipo Documento:"
        Me.lbDoc.Tooltip = ""
        Me.lbDoc.UseMnemonic = False
        '
        'lbAzienda
        '
        Me.lbAzienda.AutoSize = True
        Me.lbAzienda.BackColor = System.Drawing.Color.Transparent
        Me.lbAzienda.Location = New System.Drawing.Point(129, 68)
        Me.lbAzienda.Name = "lbAzienda"
        Me.lbAzienda.NTSDbField = ""
        Me.lbAzienda.Size = New System.Drawing.Size(69, 13)
        Me.lbAzienda.TabIndex = 5
        Me.lbAzienda.Text = "Codice Ditta:"
        Me.lbAzienda.Tooltip = ""
        Me.lbAzienda.UseMnemonic = False
        '
        'lbUtente
        '
        Me.lbUtente.AutoSize = True
        Me.lbUtente.BackColor = System.Drawing.Color.Transparent
        Me.lbUtente.Location = New System.Drawing.Point(129, 42)
        Me.lbUtente.Name = "lbUtente"
        Me.lbUtente.NTSDbField = ""
        Me.lbUtente.Size = New System.Drawing.Size(89, 13)
        Me.lbUtente.TabIndex = 4
        Me.lbUtente.Text = "Nome operatore:"
        Me.lbUtente.Tooltip = ""
        Me.lbUtente.UseMnemonic = False
        '
        'pnLeft
        '
        Me.pnLeft.AllowDrop = True
        Me.pnLeft.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLeft.Appearance.Options.UseBackColor = True
        Me.pnLeft.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLeft.Controls.Add(Me.trGreg)
        Me.pnLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnLeft.Name = "pnLeft"
        Me.pnLeft.Size = New System.Drawing.Size(281, 432)
        Me.pnLeft.TabIndex = 11
        Me.pnLeft.Text = "SolnonexPanel1"
        '
        'trGreg
        '
        Me.trGreg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trGreg.Location = New System.Drawing.Point(0, 0)
        Me.trGreg.Name = "trGreg"
        Me.trGreg.Size = New System.Drawing.Size(281, 432)
        Me.trGreg.TabIndex = 7
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'FRM__GREG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(701, 462)
        Me.Controls.Add(Me.pnGreg)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRM__GREG"
        Me.NTSLastControlFocussed = Me.grProp
        Me.Text = "REGISTRO"
        CType(Me.SolnonexBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGreg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGreg.ResumeLayout(False)
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        CType(Me.grProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmFiltri.ResumeLayout(False)
        Me.fmFiltri.PerformLayout()
        CType(Me.pnFiltriLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltriLeft.ResumeLayout(False)
        Me.pnFiltriLeft.PerformLayout()
        CType(Me.ckDip2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDip1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDip0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCode2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCode1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCode0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
