Partial Public Class FRMCXBUDG
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCXBUDG))
        Me.NtsBarManager1 = New NTSBarManager
        Me.tlbMain = New NTSBar
        Me.tlbNuovo = New NTSBarButtonItem
        Me.tlbNuovoDaPrec = New NTSBarButtonItem
        Me.tlbApri = New NTSBarButtonItem
        Me.tlbSalva = New NTSBarButtonItem
        Me.tlbRipristina = New NTSBarButtonItem
        Me.tlbCancella = New NTSBarButtonItem
        Me.tlbRecSalva = New NTSBarButtonItem
        Me.tlbRecRiprist = New NTSBarButtonItem
        Me.tlbStrumenti = New NTSBarSubItem
        Me.tlbCambioDitta = New NTSBarButtonItem
        Me.tlbSuddividi = New NTSBarButtonItem
        Me.tlbRicTotali = New NTSBarButtonItem
        Me.tlbCollegati = New NTSBarButtonItem
        Me.tlbGuida = New NTSBarButtonItem
        Me.tlbEsci = New NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnAll = New NTSPanel
        Me.pnLeft = New NTSPanel
        Me.pnTop = New NTSPanel
        Me.grBudg = New NTSGrid
        Me.grvBudg = New NTSGridView
        Me.pb_riga = New NTSGridColumn
        Me.xx_ordin = New NTSGridColumn
        Me.pb_codscbg = New NTSGridColumn
        Me.xx_codscbg = New NTSGridColumn
        Me.pb_ordin = New NTSGridColumn
        Me.pb_codvoca = New NTSGridColumn
        Me.xx_codvoca = New NTSGridColumn
        Me.pb_formula = New NTSGridColumn
        Me.pb_tipovoc = New NTSGridColumn
        Me.pb_tipodatov = New NTSGridColumn
        Me.pb_coddriv = New NTSGridColumn
        Me.xx_coddriv = New NTSGridColumn
        Me.pb_tipoconsu = New NTSGridColumn
        Me.pb_gestqtab = New NTSGridColumn
        Me.pb_darave = New NTSGridColumn
        Me.pb_unmis = New NTSGridColumn
        Me.pnSchema = New NTSPanel
        Me.lbRighe = New NTSLabel
        Me.pnRight = New NTSPanel
        Me.grMesi = New NTSGrid
        Me.grvMesi = New NTSGridView
        Me.xx_mese = New NTSGridColumn
        Me.bu_qta = New NTSGridColumn
        Me.bu_val = New NTSGridColumn
        Me.bu_qtacon = New NTSGridColumn
        Me.bu_valcon = New NTSGridColumn
        Me.bu_dtoracalfp = New NTSGridColumn
        Me.bu_dtoracalfc = New NTSGridColumn
        Me.bu_dtoracalrp = New NTSGridColumn
        Me.bu_dtoracalrc = New NTSGridColumn
        Me.bu_dtoracalcons = New NTSGridColumn
        Me.pnDown = New NTSPanel
        Me.lbXx_note = New NTSLabel
        Me.edXx_note = New NTSMemoBox
        Me.pnDettaglio = New NTSPanel
        Me.lbEsco = New NTSLabel
        Me.lbDettaglio = New NTSLabel
        Me.pnDatiBudget = New NTSPanel
        Me.lbDescTcdc = New NTSLabel
        Me.lbDescEscg = New NTSLabel
        Me.lbDescTipo = New NTSLabel
        Me.lbDescDica = New NTSLabel
        Me.edDica = New NTSTextBoxStr
        Me.edTipo = New NTSTextBoxStr
        Me.edRev = New NTSTextBoxNum
        Me.edTcdc = New NTSTextBoxNum
        Me.edEscg = New NTSTextBoxNum
        Me.edGrua = New NTSTextBoxNum
        Me.lbTcdc = New NTSLabel
        Me.lbRev = New NTSLabel
        Me.lbDica = New NTSLabel
        Me.lbEscg = New NTSLabel
        Me.lbGrua = New NTSLabel
        Me.lbDescGrua = New NTSLabel
        Me.lbTipo = New NTSLabel
        Me.tlbCalcFormule = New NTSBarMenuItem
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLeft.SuspendLayout()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.grBudg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvBudg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnSchema, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnSchema.SuspendLayout()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRight.SuspendLayout()
        CType(Me.grMesi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvMesi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDown.SuspendLayout()
        CType(Me.edXx_note.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDettaglio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDettaglio.SuspendLayout()
        CType(Me.pnDatiBudget, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDatiBudget.SuspendLayout()
        CType(Me.edDica.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTcdc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEscg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edGrua.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbApri, Me.tlbStrumenti, Me.tlbGuida, Me.tlbEsci, Me.tlbNuovo, Me.tlbSalva, Me.tlbRipristina, Me.tlbSuddividi, Me.tlbNuovoDaPrec, Me.tlbCambioDitta, Me.tlbRecSalva, Me.tlbRecRiprist, Me.tlbCancella, Me.tlbRicTotali, Me.tlbCollegati, Me.tlbCalcFormule})
        Me.NtsBarManager1.MaxItemId = 33
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovoDaPrec), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecSalva, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecRiprist), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbNuovo.Id = 21
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbNuovoDaPrec
        '
        Me.tlbNuovoDaPrec.Caption = "Nuovo da precedente"
        Me.tlbNuovoDaPrec.Glyph = CType(resources.GetObject("tlbNuovoDaPrec.Glyph"), System.Drawing.Image)
        Me.tlbNuovoDaPrec.Id = 25
        Me.tlbNuovoDaPrec.Name = "tlbNuovoDaPrec"
        Me.tlbNuovoDaPrec.Visible = True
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
        Me.tlbSalva.Id = 22
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 23
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 29
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbRecSalva
        '
        Me.tlbRecSalva.Caption = "Salva riga"
        Me.tlbRecSalva.Glyph = CType(resources.GetObject("tlbRecSalva.Glyph"), System.Drawing.Image)
        Me.tlbRecSalva.Id = 27
        Me.tlbRecSalva.Name = "tlbRecSalva"
        Me.tlbRecSalva.Visible = True
        '
        'tlbRecRiprist
        '
        Me.tlbRecRiprist.Caption = "Ripristina riga"
        Me.tlbRecRiprist.Glyph = CType(resources.GetObject("tlbRecRiprist.Glyph"), System.Drawing.Image)
        Me.tlbRecRiprist.Id = 28
        Me.tlbRecRiprist.Name = "tlbRecRiprist"
        Me.tlbRecRiprist.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 12
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCambioDitta, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSuddividi, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCalcFormule), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicTotali), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCollegati)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbCambioDitta
        '
        Me.tlbCambioDitta.Caption = "Cambio ditta"
        Me.tlbCambioDitta.Id = 26
        Me.tlbCambioDitta.Name = "tlbCambioDitta"
        Me.tlbCambioDitta.Visible = True
        '
        'tlbSuddividi
        '
        Me.tlbSuddividi.Caption = "Suddividi nei mesi"
        Me.tlbSuddividi.Id = 24
        Me.tlbSuddividi.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbSuddividi.Name = "tlbSuddividi"
        Me.tlbSuddividi.Visible = True
        '
        'tlbRicTotali
        '
        Me.tlbRicTotali.Caption = "Ricalcola righe totali"
        Me.tlbRicTotali.Id = 30
        Me.tlbRicTotali.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbRicTotali.Name = "tlbRicTotali"
        Me.tlbRicTotali.Visible = True
        '
        'tlbCollegati
        '
        Me.tlbCollegati.Caption = "Vis. conti/driver collegati"
        Me.tlbCollegati.Id = 31
        Me.tlbCollegati.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F10)
        Me.tlbCollegati.Name = "tlbCollegati"
        Me.tlbCollegati.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 16
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 17
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnAll
        '
        Me.pnAll.AllowDrop = True
        Me.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAll.Appearance.Options.UseBackColor = True
        Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAll.Controls.Add(Me.pnLeft)
        Me.pnAll.Controls.Add(Me.pnRight)
        Me.pnAll.Controls.Add(Me.pnDatiBudget)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 30)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.Size = New System.Drawing.Size(933, 567)
        Me.pnAll.TabIndex = 595
        Me.pnAll.Text = "NtsPanel1"
        '
        'pnLeft
        '
        Me.pnLeft.AllowDrop = True
        Me.pnLeft.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLeft.Appearance.Options.UseBackColor = True
        Me.pnLeft.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLeft.Controls.Add(Me.pnTop)
        Me.pnLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnLeft.Location = New System.Drawing.Point(0, 72)
        Me.pnLeft.Name = "pnLeft"
        Me.pnLeft.Size = New System.Drawing.Size(522, 495)
        Me.pnLeft.TabIndex = 11
        Me.pnLeft.Text = "NtsPanel1"
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.grBudg)
        Me.pnTop.Controls.Add(Me.pnSchema)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(522, 495)
        Me.pnTop.TabIndex = 12
        Me.pnTop.Text = "NtsPanel3"
        '
        'grBudg
        '
        Me.grBudg.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grBudg.EmbeddedNavigator
        '
        Me.grBudg.EmbeddedNavigator.Name = ""
        Me.grBudg.Location = New System.Drawing.Point(0, 20)
        Me.grBudg.MainView = Me.grvBudg
        Me.grBudg.Name = "grBudg"
        Me.grBudg.Size = New System.Drawing.Size(522, 475)
        Me.grBudg.TabIndex = 9
        Me.grBudg.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvBudg})
        '
        'grvBudg
        '
        Me.grvBudg.ActiveFilterEnabled = False
        Me.grvBudg.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.pb_riga, Me.xx_ordin, Me.pb_codscbg, Me.xx_codscbg, Me.pb_ordin, Me.pb_codvoca, Me.xx_codvoca, Me.pb_formula, Me.pb_tipovoc, Me.pb_tipodatov, Me.pb_coddriv, Me.xx_coddriv, Me.pb_tipoconsu, Me.pb_gestqtab, Me.pb_darave, Me.pb_unmis})
        Me.grvBudg.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvBudg.Enabled = False
        Me.grvBudg.GridControl = Me.grBudg
        Me.grvBudg.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        Me.grvBudg.Name = "grvBudg"
        Me.grvBudg.NTSAllowDelete = True
        Me.grvBudg.NTSAllowInsert = True
        Me.grvBudg.NTSAllowUpdate = True
        Me.grvBudg.NTSMenuContext = Nothing
        Me.grvBudg.OptionsBehavior.Editable = False
        Me.grvBudg.OptionsCustomization.AllowRowSizing = True
        Me.grvBudg.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvBudg.OptionsNavigation.UseTabKey = False
        Me.grvBudg.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.grvBudg.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvBudg.OptionsView.ColumnAutoWidth = False
        Me.grvBudg.OptionsView.EnableAppearanceEvenRow = True
        Me.grvBudg.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvBudg.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvBudg.OptionsView.ShowGroupPanel = False
        Me.grvBudg.RowHeight = 16
        '
        'pb_riga
        '
        Me.pb_riga.AppearanceCell.Options.UseBackColor = True
        Me.pb_riga.AppearanceCell.Options.UseTextOptions = True
        Me.pb_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pb_riga.Caption = "Riga"
        Me.pb_riga.Enabled = True
        Me.pb_riga.FieldName = "pb_riga"
        Me.pb_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pb_riga.Name = "pb_riga"
        Me.pb_riga.NTSRepositoryComboBox = Nothing
        Me.pb_riga.NTSRepositoryItemCheck = Nothing
        Me.pb_riga.NTSRepositoryItemMemo = Nothing
        Me.pb_riga.NTSRepositoryItemText = Nothing
        Me.pb_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pb_riga.OptionsFilter.AllowFilter = False
        Me.pb_riga.Visible = True
        Me.pb_riga.VisibleIndex = 0
        '
        'xx_ordin
        '
        Me.xx_ordin.AppearanceCell.Options.UseBackColor = True
        Me.xx_ordin.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ordin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_ordin.Caption = "Ordine sezione"
        Me.xx_ordin.Enabled = True
        Me.xx_ordin.FieldName = "xx_ordin"
        Me.xx_ordin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ordin.Name = "xx_ordin"
        Me.xx_ordin.NTSRepositoryComboBox = Nothing
        Me.xx_ordin.NTSRepositoryItemCheck = Nothing
        Me.xx_ordin.NTSRepositoryItemMemo = Nothing
        Me.xx_ordin.NTSRepositoryItemText = Nothing
        Me.xx_ordin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_ordin.OptionsFilter.AllowFilter = False
        Me.xx_ordin.Visible = True
        Me.xx_ordin.VisibleIndex = 1
        '
        'pb_codscbg
        '
        Me.pb_codscbg.AppearanceCell.Options.UseBackColor = True
        Me.pb_codscbg.AppearanceCell.Options.UseTextOptions = True
        Me.pb_codscbg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pb_codscbg.Caption = "Codice sezione"
        Me.pb_codscbg.Enabled = True
        Me.pb_codscbg.FieldName = "pb_codscbg"
        Me.pb_codscbg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pb_codscbg.Name = "pb_codscbg"
        Me.pb_codscbg.NTSRepositoryComboBox = Nothing
        Me.pb_codscbg.NTSRepositoryItemCheck = Nothing
        Me.pb_codscbg.NTSRepositoryItemMemo = Nothing
        Me.pb_codscbg.NTSRepositoryItemText = Nothing
        Me.pb_codscbg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pb_codscbg.OptionsFilter.AllowFilter = False
        Me.pb_codscbg.Visible = True
        Me.pb_codscbg.VisibleIndex = 2
        '
        'xx_codscbg
        '
        Me.xx_codscbg.AppearanceCell.Options.UseBackColor = True
        Me.xx_codscbg.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codscbg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codscbg.Caption = "Descrizione sezione"
        Me.xx_codscbg.Enabled = True
        Me.xx_codscbg.FieldName = "xx_codscbg"
        Me.xx_codscbg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codscbg.Name = "xx_codscbg"
        Me.xx_codscbg.NTSRepositoryComboBox = Nothing
        Me.xx_codscbg.NTSRepositoryItemCheck = Nothing
        Me.xx_codscbg.NTSRepositoryItemMemo = Nothing
        Me.xx_codscbg.NTSRepositoryItemText = Nothing
        Me.xx_codscbg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codscbg.OptionsFilter.AllowFilter = False
        Me.xx_codscbg.Visible = True
        Me.xx_codscbg.VisibleIndex = 3
        '
        'pb_ordin
        '
        Me.pb_ordin.AppearanceCell.Options.UseBackColor = True
        Me.pb_ordin.AppearanceCell.Options.UseTextOptions = True
        Me.pb_ordin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pb_ordin.Caption = "Ordine riga"
        Me.pb_ordin.Enabled = True
        Me.pb_ordin.FieldName = "pb_ordin"
        Me.pb_ordin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pb_ordin.Name = "pb_ordin"
        Me.pb_ordin.NTSRepositoryComboBox = Nothing
        Me.pb_ordin.NTSRepositoryItemCheck = Nothing
        Me.pb_ordin.NTSRepositoryItemMemo = Nothing
        Me.pb_ordin.NTSRepositoryItemText = Nothing
        Me.pb_ordin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pb_ordin.OptionsFilter.AllowFilter = False
        Me.pb_ordin.Visible = True
        Me.pb_ordin.VisibleIndex = 4
        '
        'pb_codvoca
        '
        Me.pb_codvoca.AppearanceCell.Options.UseBackColor = True
        Me.pb_codvoca.AppearanceCell.Options.UseTextOptions = True
        Me.pb_codvoca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pb_codvoca.Caption = "Voce budget"
        Me.pb_codvoca.Enabled = True
        Me.pb_codvoca.FieldName = "pb_codvoca"
        Me.pb_codvoca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pb_codvoca.Name = "pb_codvoca"
        Me.pb_codvoca.NTSRepositoryComboBox = Nothing
        Me.pb_codvoca.NTSRepositoryItemCheck = Nothing
        Me.pb_codvoca.NTSRepositoryItemMemo = Nothing
        Me.pb_codvoca.NTSRepositoryItemText = Nothing
        Me.pb_codvoca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pb_codvoca.OptionsFilter.AllowFilter = False
        Me.pb_codvoca.Visible = True
        Me.pb_codvoca.VisibleIndex = 5
        '
        'xx_codvoca
        '
        Me.xx_codvoca.AppearanceCell.Options.UseBackColor = True
        Me.xx_codvoca.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codvoca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codvoca.Caption = "Descrizione voce"
        Me.xx_codvoca.Enabled = True
        Me.xx_codvoca.FieldName = "xx_codvoca"
        Me.xx_codvoca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codvoca.Name = "xx_codvoca"
        Me.xx_codvoca.NTSRepositoryComboBox = Nothing
        Me.xx_codvoca.NTSRepositoryItemCheck = Nothing
        Me.xx_codvoca.NTSRepositoryItemMemo = Nothing
        Me.xx_codvoca.NTSRepositoryItemText = Nothing
        Me.xx_codvoca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codvoca.OptionsFilter.AllowFilter = False
        Me.xx_codvoca.Visible = True
        Me.xx_codvoca.VisibleIndex = 6
        '
        'pb_formula
        '
        Me.pb_formula.AppearanceCell.Options.UseBackColor = True
        Me.pb_formula.AppearanceCell.Options.UseTextOptions = True
        Me.pb_formula.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pb_formula.Caption = "Formula"
        Me.pb_formula.Enabled = True
        Me.pb_formula.FieldName = "pb_formula"
        Me.pb_formula.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pb_formula.Name = "pb_formula"
        Me.pb_formula.NTSRepositoryComboBox = Nothing
        Me.pb_formula.NTSRepositoryItemCheck = Nothing
        Me.pb_formula.NTSRepositoryItemMemo = Nothing
        Me.pb_formula.NTSRepositoryItemText = Nothing
        Me.pb_formula.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pb_formula.OptionsFilter.AllowFilter = False
        Me.pb_formula.Visible = True
        Me.pb_formula.VisibleIndex = 7
        '
        'pb_tipovoc
        '
        Me.pb_tipovoc.AppearanceCell.Options.UseBackColor = True
        Me.pb_tipovoc.AppearanceCell.Options.UseTextOptions = True
        Me.pb_tipovoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pb_tipovoc.Caption = "Tipo voce"
        Me.pb_tipovoc.Enabled = True
        Me.pb_tipovoc.FieldName = "pb_tipovoc"
        Me.pb_tipovoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pb_tipovoc.Name = "pb_tipovoc"
        Me.pb_tipovoc.NTSRepositoryComboBox = Nothing
        Me.pb_tipovoc.NTSRepositoryItemCheck = Nothing
        Me.pb_tipovoc.NTSRepositoryItemMemo = Nothing
        Me.pb_tipovoc.NTSRepositoryItemText = Nothing
        Me.pb_tipovoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pb_tipovoc.OptionsFilter.AllowFilter = False
        Me.pb_tipovoc.Visible = True
        Me.pb_tipovoc.VisibleIndex = 8
        '
        'pb_tipodatov
        '
        Me.pb_tipodatov.AppearanceCell.Options.UseBackColor = True
        Me.pb_tipodatov.AppearanceCell.Options.UseTextOptions = True
        Me.pb_tipodatov.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pb_tipodatov.Caption = "Dato visualizzato"
        Me.pb_tipodatov.Enabled = True
        Me.pb_tipodatov.FieldName = "pb_tipodatov"
        Me.pb_tipodatov.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pb_tipodatov.Name = "pb_tipodatov"
        Me.pb_tipodatov.NTSRepositoryComboBox = Nothing
        Me.pb_tipodatov.NTSRepositoryItemCheck = Nothing
        Me.pb_tipodatov.NTSRepositoryItemMemo = Nothing
        Me.pb_tipodatov.NTSRepositoryItemText = Nothing
        Me.pb_tipodatov.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pb_tipodatov.OptionsFilter.AllowFilter = False
        Me.pb_tipodatov.Visible = True
        Me.pb_tipodatov.VisibleIndex = 9
        '
        'pb_coddriv
        '
        Me.pb_coddriv.AppearanceCell.Options.UseBackColor = True
        Me.pb_coddriv.AppearanceCell.Options.UseTextOptions = True
        Me.pb_coddriv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pb_coddriv.Caption = "Driver per raggr. in uscita"
        Me.pb_coddriv.Enabled = True
        Me.pb_coddriv.FieldName = "pb_coddriv"
        Me.pb_coddriv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pb_coddriv.Name = "pb_coddriv"
        Me.pb_coddriv.NTSRepositoryComboBox = Nothing
        Me.pb_coddriv.NTSRepositoryItemCheck = Nothing
        Me.pb_coddriv.NTSRepositoryItemMemo = Nothing
        Me.pb_coddriv.NTSRepositoryItemText = Nothing
        Me.pb_coddriv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pb_coddriv.OptionsFilter.AllowFilter = False
        Me.pb_coddriv.Visible = True
        Me.pb_coddriv.VisibleIndex = 10
        '
        'xx_coddriv
        '
        Me.xx_coddriv.AppearanceCell.Options.UseBackColor = True
        Me.xx_coddriv.AppearanceCell.Options.UseTextOptions = True
        Me.xx_coddriv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_coddriv.Caption = "Descrizione driver"
        Me.xx_coddriv.Enabled = True
        Me.xx_coddriv.FieldName = "xx_coddriv"
        Me.xx_coddriv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_coddriv.Name = "xx_coddriv"
        Me.xx_coddriv.NTSRepositoryComboBox = Nothing
        Me.xx_coddriv.NTSRepositoryItemCheck = Nothing
        Me.xx_coddriv.NTSRepositoryItemMemo = Nothing
        Me.xx_coddriv.NTSRepositoryItemText = Nothing
        Me.xx_coddriv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_coddriv.OptionsFilter.AllowFilter = False
        Me.xx_coddriv.Visible = True
        Me.xx_coddriv.VisibleIndex = 11
        '
        'pb_tipoconsu
        '
        Me.pb_tipoconsu.AppearanceCell.Options.UseBackColor = True
        Me.pb_tipoconsu.AppearanceCell.Options.UseTextOptions = True
        Me.pb_tipoconsu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pb_tipoconsu.Caption = "Valorizz. riga cons."
        Me.pb_tipoconsu.Enabled = True
        Me.pb_tipoconsu.FieldName = "pb_tipoconsu"
        Me.pb_tipoconsu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pb_tipoconsu.Name = "pb_tipoconsu"
        Me.pb_tipoconsu.NTSRepositoryComboBox = Nothing
        Me.pb_tipoconsu.NTSRepositoryItemCheck = Nothing
        Me.pb_tipoconsu.NTSRepositoryItemMemo = Nothing
        Me.pb_tipoconsu.NTSRepositoryItemText = Nothing
        Me.pb_tipoconsu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pb_tipoconsu.OptionsFilter.AllowFilter = False
        Me.pb_tipoconsu.Visible = True
        Me.pb_tipoconsu.VisibleIndex = 12
        '
        'pb_gestqtab
        '
        Me.pb_gestqtab.AppearanceCell.Options.UseBackColor = True
        Me.pb_gestqtab.AppearanceCell.Options.UseTextOptions = True
        Me.pb_gestqtab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pb_gestqtab.Caption = "Gest. qtà budget"
        Me.pb_gestqtab.Enabled = True
        Me.pb_gestqtab.FieldName = "pb_gestqtab"
        Me.pb_gestqtab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pb_gestqtab.Name = "pb_gestqtab"
        Me.pb_gestqtab.NTSRepositoryComboBox = Nothing
        Me.pb_gestqtab.NTSRepositoryItemCheck = Nothing
        Me.pb_gestqtab.NTSRepositoryItemMemo = Nothing
        Me.pb_gestqtab.NTSRepositoryItemText = Nothing
        Me.pb_gestqtab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pb_gestqtab.OptionsFilter.AllowFilter = False
        Me.pb_gestqtab.Visible = True
        Me.pb_gestqtab.VisibleIndex = 13
        '
        'pb_darave
        '
        Me.pb_darave.AppearanceCell.Options.UseBackColor = True
        Me.pb_darave.AppearanceCell.Options.UseTextOptions = True
        Me.pb_darave.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pb_darave.Caption = "Dare/Avere"
        Me.pb_darave.Enabled = True
        Me.pb_darave.FieldName = "pb_darave"
        Me.pb_darave.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pb_darave.Name = "pb_darave"
        Me.pb_darave.NTSRepositoryComboBox = Nothing
        Me.pb_darave.NTSRepositoryItemCheck = Nothing
        Me.pb_darave.NTSRepositoryItemMemo = Nothing
        Me.pb_darave.NTSRepositoryItemText = Nothing
        Me.pb_darave.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pb_darave.OptionsFilter.AllowFilter = False
        Me.pb_darave.Visible = True
        Me.pb_darave.VisibleIndex = 14
        '
        'pb_unmis
        '
        Me.pb_unmis.AppearanceCell.Options.UseBackColor = True
        Me.pb_unmis.AppearanceCell.Options.UseTextOptions = True
        Me.pb_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pb_unmis.Caption = "U.M."
        Me.pb_unmis.Enabled = True
        Me.pb_unmis.FieldName = "pb_unmis"
        Me.pb_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pb_unmis.Name = "pb_unmis"
        Me.pb_unmis.NTSRepositoryComboBox = Nothing
        Me.pb_unmis.NTSRepositoryItemCheck = Nothing
        Me.pb_unmis.NTSRepositoryItemMemo = Nothing
        Me.pb_unmis.NTSRepositoryItemText = Nothing
        Me.pb_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pb_unmis.OptionsFilter.AllowFilter = False
        Me.pb_unmis.Visible = True
        Me.pb_unmis.VisibleIndex = 15
        '
        'pnSchema
        '
        Me.pnSchema.AllowDrop = True
        Me.pnSchema.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnSchema.Appearance.Options.UseBackColor = True
        Me.pnSchema.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnSchema.Controls.Add(Me.lbRighe)
        Me.pnSchema.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnSchema.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnSchema.Location = New System.Drawing.Point(0, 0)
        Me.pnSchema.Name = "pnSchema"
        Me.pnSchema.Size = New System.Drawing.Size(522, 20)
        Me.pnSchema.TabIndex = 10
        '
        'lbRighe
        '
        Me.lbRighe.AutoSize = True
        Me.lbRighe.BackColor = System.Drawing.Color.Transparent
        Me.lbRighe.Location = New System.Drawing.Point(3, 4)
        Me.lbRighe.Name = "lbRighe"
        Me.lbRighe.NTSDbField = ""
        Me.lbRighe.Size = New System.Drawing.Size(114, 13)
        Me.lbRighe.TabIndex = 0
        Me.lbRighe.Text = "Righe schema budget:"
        Me.lbRighe.UseMnemonic = False
        '
        'pnRight
        '
        Me.pnRight.AllowDrop = True
        Me.pnRight.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnRight.Appearance.Options.UseBackColor = True
        Me.pnRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRight.Controls.Add(Me.grMesi)
        Me.pnRight.Controls.Add(Me.pnDown)
        Me.pnRight.Controls.Add(Me.pnDettaglio)
        Me.pnRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.Location = New System.Drawing.Point(522, 72)
        Me.pnRight.Name = "pnRight"
        Me.pnRight.Size = New System.Drawing.Size(411, 495)
        Me.pnRight.TabIndex = 12
        Me.pnRight.Text = "NtsPanel2"
        '
        'grMesi
        '
        Me.grMesi.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grMesi.EmbeddedNavigator
        '
        Me.grMesi.EmbeddedNavigator.Name = ""
        Me.grMesi.Location = New System.Drawing.Point(0, 20)
        Me.grMesi.MainView = Me.grvMesi
        Me.grMesi.Name = "grMesi"
        Me.grMesi.Size = New System.Drawing.Size(411, 331)
        Me.grMesi.TabIndex = 10
        Me.grMesi.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvMesi})
        '
        'grvMesi
        '
        Me.grvMesi.ActiveFilterEnabled = False
        Me.grvMesi.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_mese, Me.bu_qta, Me.bu_val, Me.bu_qtacon, Me.bu_valcon, Me.bu_dtoracalfp, Me.bu_dtoracalfc, Me.bu_dtoracalrp, Me.bu_dtoracalrc, Me.bu_dtoracalcons})
        Me.grvMesi.Enabled = True
        Me.grvMesi.GridControl = Me.grMesi
        Me.grvMesi.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        Me.grvMesi.Name = "grvMesi"
        Me.grvMesi.NTSAllowDelete = True
        Me.grvMesi.NTSAllowInsert = True
        Me.grvMesi.NTSAllowUpdate = True
        Me.grvMesi.NTSMenuContext = Nothing
        Me.grvMesi.OptionsCustomization.AllowRowSizing = True
        Me.grvMesi.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvMesi.OptionsNavigation.UseTabKey = False
        Me.grvMesi.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvMesi.OptionsView.ColumnAutoWidth = False
        Me.grvMesi.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvMesi.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvMesi.OptionsView.ShowGroupPanel = False
        Me.grvMesi.RowHeight = 14
        '
        'xx_mese
        '
        Me.xx_mese.AppearanceCell.Options.UseBackColor = True
        Me.xx_mese.AppearanceCell.Options.UseTextOptions = True
        Me.xx_mese.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_mese.Caption = "Mese"
        Me.xx_mese.Enabled = False
        Me.xx_mese.FieldName = "xx_mese"
        Me.xx_mese.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_mese.Name = "xx_mese"
        Me.xx_mese.NTSRepositoryComboBox = Nothing
        Me.xx_mese.NTSRepositoryItemCheck = Nothing
        Me.xx_mese.NTSRepositoryItemMemo = Nothing
        Me.xx_mese.NTSRepositoryItemText = Nothing
        Me.xx_mese.OptionsColumn.AllowEdit = False
        Me.xx_mese.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_mese.OptionsColumn.ReadOnly = True
        Me.xx_mese.OptionsFilter.AllowFilter = False
        Me.xx_mese.Visible = True
        Me.xx_mese.VisibleIndex = 0
        '
        'bu_qta
        '
        Me.bu_qta.AppearanceCell.Options.UseBackColor = True
        Me.bu_qta.AppearanceCell.Options.UseTextOptions = True
        Me.bu_qta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bu_qta.Caption = "Qta preventivo"
        Me.bu_qta.Enabled = True
        Me.bu_qta.FieldName = "bu_qta"
        Me.bu_qta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_qta.Name = "bu_qta"
        Me.bu_qta.NTSRepositoryComboBox = Nothing
        Me.bu_qta.NTSRepositoryItemCheck = Nothing
        Me.bu_qta.NTSRepositoryItemMemo = Nothing
        Me.bu_qta.NTSRepositoryItemText = Nothing
        Me.bu_qta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_qta.OptionsFilter.AllowFilter = False
        Me.bu_qta.Visible = True
        Me.bu_qta.VisibleIndex = 1
        '
        'bu_val
        '
        Me.bu_val.AppearanceCell.Options.UseBackColor = True
        Me.bu_val.AppearanceCell.Options.UseTextOptions = True
        Me.bu_val.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bu_val.Caption = "Val. preventivo"
        Me.bu_val.Enabled = True
        Me.bu_val.FieldName = "bu_val"
        Me.bu_val.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_val.Name = "bu_val"
        Me.bu_val.NTSRepositoryComboBox = Nothing
        Me.bu_val.NTSRepositoryItemCheck = Nothing
        Me.bu_val.NTSRepositoryItemMemo = Nothing
        Me.bu_val.NTSRepositoryItemText = Nothing
        Me.bu_val.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_val.OptionsFilter.AllowFilter = False
        Me.bu_val.Visible = True
        Me.bu_val.VisibleIndex = 2
        '
        'bu_qtacon
        '
        Me.bu_qtacon.AppearanceCell.Options.UseBackColor = True
        Me.bu_qtacon.AppearanceCell.Options.UseTextOptions = True
        Me.bu_qtacon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bu_qtacon.Caption = "Qta consuntivo"
        Me.bu_qtacon.Enabled = False
        Me.bu_qtacon.FieldName = "bu_qtacon"
        Me.bu_qtacon.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_qtacon.Name = "bu_qtacon"
        Me.bu_qtacon.NTSRepositoryComboBox = Nothing
        Me.bu_qtacon.NTSRepositoryItemCheck = Nothing
        Me.bu_qtacon.NTSRepositoryItemMemo = Nothing
        Me.bu_qtacon.NTSRepositoryItemText = Nothing
        Me.bu_qtacon.OptionsColumn.AllowEdit = False
        Me.bu_qtacon.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_qtacon.OptionsColumn.ReadOnly = True
        Me.bu_qtacon.OptionsFilter.AllowFilter = False
        Me.bu_qtacon.Visible = True
        Me.bu_qtacon.VisibleIndex = 3
        Me.bu_qtacon.Width = 50
        '
        'bu_valcon
        '
        Me.bu_valcon.AppearanceCell.Options.UseBackColor = True
        Me.bu_valcon.AppearanceCell.Options.UseTextOptions = True
        Me.bu_valcon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bu_valcon.Caption = "Val. consuntivo"
        Me.bu_valcon.Enabled = False
        Me.bu_valcon.FieldName = "bu_valcon"
        Me.bu_valcon.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_valcon.Name = "bu_valcon"
        Me.bu_valcon.NTSRepositoryComboBox = Nothing
        Me.bu_valcon.NTSRepositoryItemCheck = Nothing
        Me.bu_valcon.NTSRepositoryItemMemo = Nothing
        Me.bu_valcon.NTSRepositoryItemText = Nothing
        Me.bu_valcon.OptionsColumn.AllowEdit = False
        Me.bu_valcon.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_valcon.OptionsColumn.ReadOnly = True
        Me.bu_valcon.OptionsFilter.AllowFilter = False
        Me.bu_valcon.Visible = True
        Me.bu_valcon.VisibleIndex = 4
        Me.bu_valcon.Width = 50
        '
        'bu_dtoracalfp
        '
        Me.bu_dtoracalfp.AppearanceCell.Options.UseBackColor = True
        Me.bu_dtoracalfp.AppearanceCell.Options.UseTextOptions = True
        Me.bu_dtoracalfp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bu_dtoracalfp.Caption = "Formule per budget (dt ult. calc.)"
        Me.bu_dtoracalfp.Enabled = False
        Me.bu_dtoracalfp.FieldName = "bu_dtoracalfp"
        Me.bu_dtoracalfp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_dtoracalfp.Name = "bu_dtoracalfp"
        Me.bu_dtoracalfp.NTSRepositoryComboBox = Nothing
        Me.bu_dtoracalfp.NTSRepositoryItemCheck = Nothing
        Me.bu_dtoracalfp.NTSRepositoryItemMemo = Nothing
        Me.bu_dtoracalfp.NTSRepositoryItemText = Nothing
        Me.bu_dtoracalfp.OptionsColumn.AllowEdit = False
        Me.bu_dtoracalfp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_dtoracalfp.OptionsColumn.ReadOnly = True
        Me.bu_dtoracalfp.OptionsFilter.AllowFilter = False
        Me.bu_dtoracalfp.Visible = True
        Me.bu_dtoracalfp.VisibleIndex = 5
        '
        'bu_dtoracalfc
        '
        Me.bu_dtoracalfc.AppearanceCell.Options.UseBackColor = True
        Me.bu_dtoracalfc.AppearanceCell.Options.UseTextOptions = True
        Me.bu_dtoracalfc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bu_dtoracalfc.Caption = "Formule per consuntivo (dt ult. calc.)"
        Me.bu_dtoracalfc.Enabled = False
        Me.bu_dtoracalfc.FieldName = "bu_dtoracalfc"
        Me.bu_dtoracalfc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_dtoracalfc.Name = "bu_dtoracalfc"
        Me.bu_dtoracalfc.NTSRepositoryComboBox = Nothing
        Me.bu_dtoracalfc.NTSRepositoryItemCheck = Nothing
        Me.bu_dtoracalfc.NTSRepositoryItemMemo = Nothing
        Me.bu_dtoracalfc.NTSRepositoryItemText = Nothing
        Me.bu_dtoracalfc.OptionsColumn.AllowEdit = False
        Me.bu_dtoracalfc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_dtoracalfc.OptionsColumn.ReadOnly = True
        Me.bu_dtoracalfc.OptionsFilter.AllowFilter = False
        Me.bu_dtoracalfc.Visible = True
        Me.bu_dtoracalfc.VisibleIndex = 6
        '
        'bu_dtoracalrp
        '
        Me.bu_dtoracalrp.AppearanceCell.Options.UseBackColor = True
        Me.bu_dtoracalrp.AppearanceCell.Options.UseTextOptions = True
        Me.bu_dtoracalrp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bu_dtoracalrp.Caption = "Ribaltamenti per budget (dt ult. calc.)"
        Me.bu_dtoracalrp.Enabled = False
        Me.bu_dtoracalrp.FieldName = "bu_dtoracalrp"
        Me.bu_dtoracalrp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_dtoracalrp.Name = "bu_dtoracalrp"
        Me.bu_dtoracalrp.NTSRepositoryComboBox = Nothing
        Me.bu_dtoracalrp.NTSRepositoryItemCheck = Nothing
        Me.bu_dtoracalrp.NTSRepositoryItemMemo = Nothing
        Me.bu_dtoracalrp.NTSRepositoryItemText = Nothing
        Me.bu_dtoracalrp.OptionsColumn.AllowEdit = False
        Me.bu_dtoracalrp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_dtoracalrp.OptionsColumn.ReadOnly = True
        Me.bu_dtoracalrp.OptionsFilter.AllowFilter = False
        Me.bu_dtoracalrp.Visible = True
        Me.bu_dtoracalrp.VisibleIndex = 7
        '
        'bu_dtoracalrc
        '
        Me.bu_dtoracalrc.AppearanceCell.Options.UseBackColor = True
        Me.bu_dtoracalrc.AppearanceCell.Options.UseTextOptions = True
        Me.bu_dtoracalrc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bu_dtoracalrc.Caption = "Ribaltamenti per consuntivo (dt ult. calc.)"
        Me.bu_dtoracalrc.Enabled = False
        Me.bu_dtoracalrc.FieldName = "bu_dtoracalrc"
        Me.bu_dtoracalrc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_dtoracalrc.Name = "bu_dtoracalrc"
        Me.bu_dtoracalrc.NTSRepositoryComboBox = Nothing
        Me.bu_dtoracalrc.NTSRepositoryItemCheck = Nothing
        Me.bu_dtoracalrc.NTSRepositoryItemMemo = Nothing
        Me.bu_dtoracalrc.NTSRepositoryItemText = Nothing
        Me.bu_dtoracalrc.OptionsColumn.AllowEdit = False
        Me.bu_dtoracalrc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_dtoracalrc.OptionsColumn.ReadOnly = True
        Me.bu_dtoracalrc.OptionsFilter.AllowFilter = False
        Me.bu_dtoracalrc.Visible = True
        Me.bu_dtoracalrc.VisibleIndex = 8
        '
        'bu_dtoracalcons
        '
        Me.bu_dtoracalcons.AppearanceCell.Options.UseBackColor = True
        Me.bu_dtoracalcons.AppearanceCell.Options.UseTextOptions = True
        Me.bu_dtoracalcons.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bu_dtoracalcons.Caption = "Consuntivo per mesi (dt ult. calc.)"
        Me.bu_dtoracalcons.Enabled = False
        Me.bu_dtoracalcons.FieldName = "bu_dtoracalcons"
        Me.bu_dtoracalcons.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_dtoracalcons.Name = "bu_dtoracalcons"
        Me.bu_dtoracalcons.NTSRepositoryComboBox = Nothing
        Me.bu_dtoracalcons.NTSRepositoryItemCheck = Nothing
        Me.bu_dtoracalcons.NTSRepositoryItemMemo = Nothing
        Me.bu_dtoracalcons.NTSRepositoryItemText = Nothing
        Me.bu_dtoracalcons.OptionsColumn.AllowEdit = False
        Me.bu_dtoracalcons.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_dtoracalcons.OptionsColumn.ReadOnly = True
        Me.bu_dtoracalcons.OptionsFilter.AllowFilter = False
        Me.bu_dtoracalcons.Visible = True
        Me.bu_dtoracalcons.VisibleIndex = 9
        '
        'pnDown
        '
        Me.pnDown.AllowDrop = True
        Me.pnDown.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDown.Appearance.Options.UseBackColor = True
        Me.pnDown.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDown.Controls.Add(Me.lbXx_note)
        Me.pnDown.Controls.Add(Me.edXx_note)
        Me.pnDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnDown.Location = New System.Drawing.Point(0, 351)
        Me.pnDown.Name = "pnDown"
        Me.pnDown.Size = New System.Drawing.Size(411, 144)
        Me.pnDown.TabIndex = 12
        Me.pnDown.Text = "NtsPanel4"
        '
        'lbXx_note
        '
        Me.lbXx_note.AutoSize = True
        Me.lbXx_note.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_note.Location = New System.Drawing.Point(3, 4)
        Me.lbXx_note.Name = "lbXx_note"
        Me.lbXx_note.NTSDbField = ""
        Me.lbXx_note.Size = New System.Drawing.Size(34, 13)
        Me.lbXx_note.TabIndex = 4
        Me.lbXx_note.Text = "Note:"
        Me.lbXx_note.UseMnemonic = False
        '
        'edXx_note
        '
        Me.edXx_note.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edXx_note.Cursor = System.Windows.Forms.Cursors.Default
        Me.edXx_note.Location = New System.Drawing.Point(0, 20)
        Me.edXx_note.Name = "edXx_note"
        Me.edXx_note.NTSDbField = ""
        Me.edXx_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXx_note.Size = New System.Drawing.Size(411, 124)
        Me.edXx_note.TabIndex = 0
        '
        'pnDettaglio
        '
        Me.pnDettaglio.AllowDrop = True
        Me.pnDettaglio.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDettaglio.Appearance.Options.UseBackColor = True
        Me.pnDettaglio.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDettaglio.Controls.Add(Me.lbEsco)
        Me.pnDettaglio.Controls.Add(Me.lbDettaglio)
        Me.pnDettaglio.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDettaglio.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDettaglio.Location = New System.Drawing.Point(0, 0)
        Me.pnDettaglio.Name = "pnDettaglio"
        Me.pnDettaglio.Size = New System.Drawing.Size(411, 20)
        Me.pnDettaglio.TabIndex = 11
        Me.pnDettaglio.Text = "NtsPanel1"
        '
        'lbEsco
        '
        Me.lbEsco.AutoSize = True
        Me.lbEsco.BackColor = System.Drawing.Color.Transparent
        Me.lbEsco.Location = New System.Drawing.Point(168, 3)
        Me.lbEsco.Name = "lbEsco"
        Me.lbEsco.NTSDbField = ""
        Me.lbEsco.Size = New System.Drawing.Size(69, 13)
        Me.lbEsco.TabIndex = 1
        Me.lbEsco.Text = "Esercizio ***"
        Me.lbEsco.UseMnemonic = False
        '
        'lbDettaglio
        '
        Me.lbDettaglio.AutoSize = True
        Me.lbDettaglio.BackColor = System.Drawing.Color.Transparent
        Me.lbDettaglio.Location = New System.Drawing.Point(3, 4)
        Me.lbDettaglio.Name = "lbDettaglio"
        Me.lbDettaglio.NTSDbField = ""
        Me.lbDettaglio.Size = New System.Drawing.Size(130, 13)
        Me.lbDettaglio.TabIndex = 0
        Me.lbDettaglio.Text = "Dettaglio schema budget:"
        Me.lbDettaglio.UseMnemonic = False
        '
        'pnDatiBudget
        '
        Me.pnDatiBudget.AllowDrop = True
        Me.pnDatiBudget.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiBudget.Appearance.Options.UseBackColor = True
        Me.pnDatiBudget.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiBudget.Controls.Add(Me.lbDescTcdc)
        Me.pnDatiBudget.Controls.Add(Me.lbDescEscg)
        Me.pnDatiBudget.Controls.Add(Me.lbDescTipo)
        Me.pnDatiBudget.Controls.Add(Me.lbDescDica)
        Me.pnDatiBudget.Controls.Add(Me.edDica)
        Me.pnDatiBudget.Controls.Add(Me.edTipo)
        Me.pnDatiBudget.Controls.Add(Me.edRev)
        Me.pnDatiBudget.Controls.Add(Me.edTcdc)
        Me.pnDatiBudget.Controls.Add(Me.edEscg)
        Me.pnDatiBudget.Controls.Add(Me.edGrua)
        Me.pnDatiBudget.Controls.Add(Me.lbTcdc)
        Me.pnDatiBudget.Controls.Add(Me.lbRev)
        Me.pnDatiBudget.Controls.Add(Me.lbDica)
        Me.pnDatiBudget.Controls.Add(Me.lbEscg)
        Me.pnDatiBudget.Controls.Add(Me.lbGrua)
        Me.pnDatiBudget.Controls.Add(Me.lbDescGrua)
        Me.pnDatiBudget.Controls.Add(Me.lbTipo)
        Me.pnDatiBudget.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDatiBudget.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDatiBudget.Location = New System.Drawing.Point(0, 0)
        Me.pnDatiBudget.Name = "pnDatiBudget"
        Me.pnDatiBudget.Size = New System.Drawing.Size(933, 72)
        Me.pnDatiBudget.TabIndex = 13
        Me.pnDatiBudget.Text = "NtsPanel1"
        '
        'lbDescTcdc
        '
        Me.lbDescTcdc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDescTcdc.BackColor = System.Drawing.Color.Transparent
        Me.lbDescTcdc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescTcdc.Location = New System.Drawing.Point(651, 25)
        Me.lbDescTcdc.Name = "lbDescTcdc"
        Me.lbDescTcdc.NTSDbField = ""
        Me.lbDescTcdc.Size = New System.Drawing.Size(270, 20)
        Me.lbDescTcdc.TabIndex = 18
        Me.lbDescTcdc.Text = "Descrizione tcdc"
        Me.lbDescTcdc.UseMnemonic = False
        '
        'lbDescEscg
        '
        Me.lbDescEscg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDescEscg.BackColor = System.Drawing.Color.Transparent
        Me.lbDescEscg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescEscg.Location = New System.Drawing.Point(193, 47)
        Me.lbDescEscg.Name = "lbDescEscg"
        Me.lbDescEscg.NTSDbField = ""
        Me.lbDescEscg.Size = New System.Drawing.Size(263, 20)
        Me.lbDescEscg.TabIndex = 17
        Me.lbDescEscg.Text = "Descrizione escg"
        Me.lbDescEscg.UseMnemonic = False
        '
        'lbDescTipo
        '
        Me.lbDescTipo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDescTipo.BackColor = System.Drawing.Color.Transparent
        Me.lbDescTipo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescTipo.Location = New System.Drawing.Point(193, 3)
        Me.lbDescTipo.Name = "lbDescTipo"
        Me.lbDescTipo.NTSDbField = ""
        Me.lbDescTipo.Size = New System.Drawing.Size(263, 20)
        Me.lbDescTipo.TabIndex = 16
        Me.lbDescTipo.Text = "Descrizione tipo"
        Me.lbDescTipo.UseMnemonic = False
        '
        'lbDescDica
        '
        Me.lbDescDica.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDescDica.BackColor = System.Drawing.Color.Transparent
        Me.lbDescDica.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescDica.Location = New System.Drawing.Point(651, 3)
        Me.lbDescDica.Name = "lbDescDica"
        Me.lbDescDica.NTSDbField = ""
        Me.lbDescDica.Size = New System.Drawing.Size(270, 20)
        Me.lbDescDica.TabIndex = 15
        Me.lbDescDica.Text = "Descrizione dica"
        Me.lbDescDica.UseMnemonic = False
        '
        'edDica
        '
        Me.edDica.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDica.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDica.Enabled = False
        Me.edDica.Location = New System.Drawing.Point(575, 3)
        Me.edDica.Name = "edDica"
        Me.edDica.NTSDbField = ""
        Me.edDica.NTSForzaVisZoom = False
        Me.edDica.NTSOldValue = ""
        Me.edDica.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDica.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDica.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDica.Properties.MaxLength = 65536
        Me.edDica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDica.Size = New System.Drawing.Size(70, 20)
        Me.edDica.TabIndex = 14
        '
        'edTipo
        '
        Me.edTipo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTipo.Enabled = False
        Me.edTipo.Location = New System.Drawing.Point(117, 3)
        Me.edTipo.Name = "edTipo"
        Me.edTipo.NTSDbField = ""
        Me.edTipo.NTSForzaVisZoom = False
        Me.edTipo.NTSOldValue = ""
        Me.edTipo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTipo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTipo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTipo.Properties.MaxLength = 65536
        Me.edTipo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTipo.Size = New System.Drawing.Size(70, 20)
        Me.edTipo.TabIndex = 13
        '
        'edRev
        '
        Me.edRev.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edRev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRev.Enabled = False
        Me.edRev.Location = New System.Drawing.Point(575, 47)
        Me.edRev.Name = "edRev"
        Me.edRev.NTSDbField = ""
        Me.edRev.NTSFormat = "0"
        Me.edRev.NTSForzaVisZoom = False
        Me.edRev.NTSOldValue = ""
        Me.edRev.Properties.Appearance.Options.UseTextOptions = True
        Me.edRev.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRev.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRev.Properties.MaxLength = 65536
        Me.edRev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRev.Size = New System.Drawing.Size(70, 20)
        Me.edRev.TabIndex = 12
        '
        'edTcdc
        '
        Me.edTcdc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edTcdc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTcdc.Enabled = False
        Me.edTcdc.Location = New System.Drawing.Point(575, 25)
        Me.edTcdc.Name = "edTcdc"
        Me.edTcdc.NTSDbField = ""
        Me.edTcdc.NTSFormat = "0"
        Me.edTcdc.NTSForzaVisZoom = False
        Me.edTcdc.NTSOldValue = ""
        Me.edTcdc.Properties.Appearance.Options.UseTextOptions = True
        Me.edTcdc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTcdc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTcdc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTcdc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTcdc.Properties.MaxLength = 65536
        Me.edTcdc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTcdc.Size = New System.Drawing.Size(70, 20)
        Me.edTcdc.TabIndex = 11
        '
        'edEscg
        '
        Me.edEscg.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEscg.Enabled = False
        Me.edEscg.Location = New System.Drawing.Point(117, 47)
        Me.edEscg.Name = "edEscg"
        Me.edEscg.NTSDbField = ""
        Me.edEscg.NTSFormat = "0"
        Me.edEscg.NTSForzaVisZoom = False
        Me.edEscg.NTSOldValue = ""
        Me.edEscg.Properties.Appearance.Options.UseTextOptions = True
        Me.edEscg.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEscg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEscg.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEscg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEscg.Properties.MaxLength = 65536
        Me.edEscg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEscg.Size = New System.Drawing.Size(70, 20)
        Me.edEscg.TabIndex = 10
        '
        'edGrua
        '
        Me.edGrua.Cursor = System.Windows.Forms.Cursors.Default
        Me.edGrua.Enabled = False
        Me.edGrua.Location = New System.Drawing.Point(117, 25)
        Me.edGrua.Name = "edGrua"
        Me.edGrua.NTSDbField = ""
        Me.edGrua.NTSFormat = "0"
        Me.edGrua.NTSForzaVisZoom = False
        Me.edGrua.NTSOldValue = ""
        Me.edGrua.Properties.Appearance.Options.UseTextOptions = True
        Me.edGrua.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edGrua.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edGrua.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edGrua.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edGrua.Properties.MaxLength = 65536
        Me.edGrua.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edGrua.Size = New System.Drawing.Size(70, 20)
        Me.edGrua.TabIndex = 9
        '
        'lbTcdc
        '
        Me.lbTcdc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTcdc.AutoSize = True
        Me.lbTcdc.BackColor = System.Drawing.Color.Transparent
        Me.lbTcdc.Location = New System.Drawing.Point(462, 28)
        Me.lbTcdc.Name = "lbTcdc"
        Me.lbTcdc.NTSDbField = ""
        Me.lbTcdc.Size = New System.Drawing.Size(49, 13)
        Me.lbTcdc.TabIndex = 8
        Me.lbTcdc.Text = "Tipologia"
        Me.lbTcdc.UseMnemonic = False
        '
        'lbRev
        '
        Me.lbRev.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbRev.AutoSize = True
        Me.lbRev.BackColor = System.Drawing.Color.Transparent
        Me.lbRev.Location = New System.Drawing.Point(462, 50)
        Me.lbRev.Name = "lbRev"
        Me.lbRev.NTSDbField = ""
        Me.lbRev.Size = New System.Drawing.Size(53, 13)
        Me.lbRev.TabIndex = 7
        Me.lbRev.Text = "Revisione"
        Me.lbRev.UseMnemonic = False
        '
        'lbDica
        '
        Me.lbDica.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDica.AutoSize = True
        Me.lbDica.BackColor = System.Drawing.Color.Transparent
        Me.lbDica.Location = New System.Drawing.Point(462, 6)
        Me.lbDica.Name = "lbDica"
        Me.lbDica.NTSDbField = ""
        Me.lbDica.Size = New System.Drawing.Size(110, 13)
        Me.lbDica.TabIndex = 6
        Me.lbDica.Text = "Aggregazione budget"
        Me.lbDica.UseMnemonic = False
        '
        'lbEscg
        '
        Me.lbEscg.AutoSize = True
        Me.lbEscg.BackColor = System.Drawing.Color.Transparent
        Me.lbEscg.Location = New System.Drawing.Point(4, 50)
        Me.lbEscg.Name = "lbEscg"
        Me.lbEscg.NTSDbField = ""
        Me.lbEscg.Size = New System.Drawing.Size(96, 13)
        Me.lbEscg.TabIndex = 5
        Me.lbEscg.Text = "Esercizio di gruppo"
        Me.lbEscg.UseMnemonic = False
        '
        'lbGrua
        '
        Me.lbGrua.AutoSize = True
        Me.lbGrua.BackColor = System.Drawing.Color.Transparent
        Me.lbGrua.Location = New System.Drawing.Point(4, 28)
        Me.lbGrua.Name = "lbGrua"
        Me.lbGrua.NTSDbField = ""
        Me.lbGrua.Size = New System.Drawing.Size(76, 13)
        Me.lbGrua.TabIndex = 4
        Me.lbGrua.Text = "Codice gruppo"
        Me.lbGrua.UseMnemonic = False
        '
        'lbDescGrua
        '
        Me.lbDescGrua.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDescGrua.BackColor = System.Drawing.Color.Transparent
        Me.lbDescGrua.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescGrua.Location = New System.Drawing.Point(193, 25)
        Me.lbDescGrua.Name = "lbDescGrua"
        Me.lbDescGrua.NTSDbField = ""
        Me.lbDescGrua.Size = New System.Drawing.Size(263, 20)
        Me.lbDescGrua.TabIndex = 3
        Me.lbDescGrua.Text = "Descrizione grua"
        Me.lbDescGrua.UseMnemonic = False
        '
        'lbTipo
        '
        Me.lbTipo.AutoSize = True
        Me.lbTipo.BackColor = System.Drawing.Color.Transparent
        Me.lbTipo.Location = New System.Drawing.Point(4, 6)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.NTSDbField = ""
        Me.lbTipo.Size = New System.Drawing.Size(39, 13)
        Me.lbTipo.TabIndex = 0
        Me.lbTipo.Text = "TipoRk"
        Me.lbTipo.UseMnemonic = False
        '
        'tlbCalcFormule
        '
        Me.tlbCalcFormule.Caption = "Calcola formule"
        Me.tlbCalcFormule.Id = 32
        Me.tlbCalcFormule.Name = "tlbCalcFormule"
        Me.tlbCalcFormule.NTSIsCheckBox = False
        Me.tlbCalcFormule.Visible = True
        '
        'FRMCXBUDG
        '
        Me.ClientSize = New System.Drawing.Size(933, 597)
        Me.Controls.Add(Me.pnAll)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMCXBUDG"
        Me.Text = "GESTIONE BUDGET"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLeft.ResumeLayout(False)
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        CType(Me.grBudg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvBudg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnSchema, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnSchema.ResumeLayout(False)
        Me.pnSchema.PerformLayout()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRight.ResumeLayout(False)
        CType(Me.grMesi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvMesi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDown.ResumeLayout(False)
        Me.pnDown.PerformLayout()
        CType(Me.edXx_note.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDettaglio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDettaglio.ResumeLayout(False)
        Me.pnDettaglio.PerformLayout()
        CType(Me.pnDatiBudget, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDatiBudget.ResumeLayout(False)
        Me.pnDatiBudget.PerformLayout()
        CType(Me.edDica.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTipo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTcdc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEscg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edGrua.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
