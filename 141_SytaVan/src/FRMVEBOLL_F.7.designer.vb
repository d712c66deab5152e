Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_XX
Imports System.Math
Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart12()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL_F))
        Me.edEt_tipobf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_tipobf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_tipobf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_tipobf.Properties.AutoHeight = False
        Me.edEt_tipobf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_tipobf.Properties.MaxLength = 65536
        Me.edEt_tipobf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_tipobf.Size = New System.Drawing.Size(53, 20)
        Me.edEt_tipobf.TabIndex = 47
        '
        'edEt_scont2
        '
        Me.edEt_scont2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scont2.EditValue = "0"
        Me.edEt_scont2.Location = New System.Drawing.Point(352, 159)
        Me.edEt_scont2.Name = "edEt_scont2"
        Me.edEt_scont2.NTSDbField = ""
        Me.edEt_scont2.NTSFormat = "0"
        Me.edEt_scont2.NTSForzaVisZoom = False
        Me.edEt_scont2.NTSOldValue = ""
        Me.edEt_scont2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scont2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scont2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scont2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scont2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scont2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scont2.Properties.AutoHeight = False
        Me.edEt_scont2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_scont2.Properties.MaxLength = 65536
        Me.edEt_scont2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scont2.Size = New System.Drawing.Size(44, 20)
        Me.edEt_scont2.TabIndex = 51
        '
        'edEt_riferim
        '
        Me.edEt_riferim.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_riferim.EditValue = ""
        Me.edEt_riferim.Location = New System.Drawing.Point(106, 115)
        Me.edEt_riferim.Name = "edEt_riferim"
        Me.edEt_riferim.NTSDbField = ""
        Me.edEt_riferim.NTSForzaVisZoom = False
        Me.edEt_riferim.NTSOldValue = ""
        Me.edEt_riferim.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_riferim.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_riferim.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_riferim.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_riferim.Properties.AutoHeight = False
        Me.edEt_riferim.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_riferim.Properties.MaxLength = 65536
        Me.edEt_riferim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_riferim.Size = New System.Drawing.Size(454, 20)
        Me.edEt_riferim.TabIndex = 57
        '
        'edEt_scont1
        '
        Me.edEt_scont1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scont1.EditValue = "0"
        Me.edEt_scont1.Location = New System.Drawing.Point(303, 159)
        Me.edEt_scont1.Name = "edEt_scont1"
        Me.edEt_scont1.NTSDbField = ""
        Me.edEt_scont1.NTSFormat = "0"
        Me.edEt_scont1.NTSForzaVisZoom = False
        Me.edEt_scont1.NTSOldValue = ""
        Me.edEt_scont1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scont1.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scont1.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scont1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scont1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scont1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scont1.Properties.AutoHeight = False
        Me.edEt_scont1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_scont1.Properties.MaxLength = 65536
        Me.edEt_scont1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scont1.Size = New System.Drawing.Size(44, 20)
        Me.edEt_scont1.TabIndex = 50
        '
        'lbEt_riferim
        '
        Me.lbEt_riferim.AutoSize = True
        Me.lbEt_riferim.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_riferim.Location = New System.Drawing.Point(7, 118)
        Me.lbEt_riferim.Name = "lbEt_riferim"
        Me.lbEt_riferim.NTSDbField = ""
        Me.lbEt_riferim.Size = New System.Drawing.Size(58, 13)
        Me.lbEt_riferim.TabIndex = 4
        Me.lbEt_riferim.Text = "Riferimenti"
        Me.lbEt_riferim.Tooltip = ""
        Me.lbEt_riferim.UseMnemonic = False
        '
        'lbXx_codagen
        '
        Me.lbXx_codagen.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codagen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codagen.Location = New System.Drawing.Point(165, 137)
        Me.lbXx_codagen.Name = "lbXx_codagen"
        Me.lbXx_codagen.NTSDbField = ""
        Me.lbXx_codagen.Size = New System.Drawing.Size(395, 20)
        Me.lbXx_codagen.TabIndex = 50
        Me.lbXx_codagen.Tooltip = ""
        Me.lbXx_codagen.UseMnemonic = False
        '
        'edEt_magaz
        '
        Me.edEt_magaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_magaz.EditValue = "0"
        Me.edEt_magaz.Location = New System.Drawing.Point(106, 225)
        Me.edEt_magaz.Name = "edEt_magaz"
        Me.edEt_magaz.NTSDbField = ""
        Me.edEt_magaz.NTSFormat = "0"
        Me.edEt_magaz.NTSForzaVisZoom = False
        Me.edEt_magaz.NTSOldValue = ""
        Me.edEt_magaz.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_magaz.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_magaz.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_magaz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_magaz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_magaz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_magaz.Properties.AutoHeight = False
        Me.edEt_magaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_magaz.Properties.MaxLength = 65536
        Me.edEt_magaz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_magaz.Size = New System.Drawing.Size(53, 20)
        Me.edEt_magaz.TabIndex = 51
        '
        'lbEt_codagen
        '
        Me.lbEt_codagen.AutoSize = True
        Me.lbEt_codagen.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codagen.Location = New System.Drawing.Point(7, 140)
        Me.lbEt_codagen.Name = "lbEt_codagen"
        Me.lbEt_codagen.NTSDbField = ""
        Me.lbEt_codagen.Size = New System.Drawing.Size(42, 13)
        Me.lbEt_codagen.TabIndex = 1
        Me.lbEt_codagen.Text = "Agente"
        Me.lbEt_codagen.Tooltip = ""
        Me.lbEt_codagen.UseMnemonic = False
        '
        'edEt_codagen
        '
        Me.edEt_codagen.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codagen.EditValue = "0"
        Me.edEt_codagen.Location = New System.Drawing.Point(106, 137)
        Me.edEt_codagen.Name = "edEt_codagen"
        Me.edEt_codagen.NTSDbField = ""
        Me.edEt_codagen.NTSFormat = "0"
        Me.edEt_codagen.NTSForzaVisZoom = False
        Me.edEt_codagen.NTSOldValue = ""
        Me.edEt_codagen.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codagen.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codagen.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codagen.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codagen.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codagen.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codagen.Properties.AutoHeight = False
        Me.edEt_codagen.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codagen.Properties.MaxLength = 65536
        Me.edEt_codagen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codagen.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codagen.TabIndex = 48
        '
        'lbEt_magaz
        '
        Me.lbEt_magaz.AutoSize = True
        Me.lbEt_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magaz.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_magaz.Location = New System.Drawing.Point(7, 228)
        Me.lbEt_magaz.Name = "lbEt_magaz"
        Me.lbEt_magaz.NTSDbField = ""
        Me.lbEt_magaz.Size = New System.Drawing.Size(77, 13)
        Me.lbEt_magaz.TabIndex = 2
        Me.lbEt_magaz.Text = "Magazzino 1"
        Me.lbEt_magaz.Tooltip = ""
        Me.lbEt_magaz.UseMnemonic = False
        '
        'lbXx_magaz
        '
        Me.lbXx_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magaz.Location = New System.Drawing.Point(162, 225)
        Me.lbXx_magaz.Name = "lbXx_magaz"
        Me.lbXx_magaz.NTSDbField = ""
        Me.lbXx_magaz.Size = New System.Drawing.Size(398, 20)
        Me.lbXx_magaz.TabIndex = 53
        Me.lbXx_magaz.Tooltip = ""
        Me.lbXx_magaz.UseMnemonic = False
        '
        'pnTestataSx
        '
        Me.pnTestataSx.AllowDrop = True
        Me.pnTestataSx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataSx.Appearance.Options.UseBackColor = True
        Me.pnTestataSx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataSx.Controls.Add(Me.cmdDatiTesta2)
        Me.pnTestataSx.Controls.Add(Me.cmdDatiTesta1)
        Me.pnTestataSx.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestataSx.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnTestataSx.Location = New System.Drawing.Point(0, 0)
        Me.pnTestataSx.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTestataSx.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTestataSx.Name = "pnTestataSx"
        Me.pnTestataSx.NTSActiveTrasparency = True
        Me.pnTestataSx.Size = New System.Drawing.Size(149, 649)
        Me.pnTestataSx.TabIndex = 0
        '
        'cmdDatiTesta2
        '
        Me.cmdDatiTesta2.ImagePath = ""
        Me.cmdDatiTesta2.ImageText = ""
        Me.cmdDatiTesta2.Location = New System.Drawing.Point(3, 36)
        Me.cmdDatiTesta2.Name = "cmdDatiTesta2"
        Me.cmdDatiTesta2.NTSContextMenu = Nothing
        Me.cmdDatiTesta2.Size = New System.Drawing.Size(140, 28)
        Me.cmdDatiTesta2.TabIndex = 127
        Me.cmdDatiTesta2.Text = "Altri dati Testata"
        '
        'cmdDatiTesta1
        '
        Me.cmdDatiTesta1.ImagePath = ""
        Me.cmdDatiTesta1.ImageText = ""
        Me.cmdDatiTesta1.Location = New System.Drawing.Point(3, 6)
        Me.cmdDatiTesta1.Name = "cmdDatiTesta1"
        Me.cmdDatiTesta1.NTSContextMenu = Nothing
        Me.cmdDatiTesta1.Size = New System.Drawing.Size(140, 28)
        Me.cmdDatiTesta1.TabIndex = 126
        Me.cmdDatiTesta1.Text = "Dati principali"
        '
        'tsBoll
        '
        Me.tsBoll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsBoll.Location = New System.Drawing.Point(0, 62)
        Me.tsBoll.Name = "tsBoll"
        Me.tsBoll.SelectedTabPage = Me.TabPage2
        Me.tsBoll.Size = New System.Drawing.Size(732, 679)
        Me.tsBoll.TabIndex = 45
        Me.tsBoll.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage5})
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbApri, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbRecordCancella, Me.tlbRecordRipristina, Me.tlbMnuRecord, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbStampaPdf, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbNuovoDocDaPrec, Me.tlbStampaEtichetteRiga, Me.tlbStampaEtichetteFinale, Me.tlbDatiContabiliSintetici, Me.tlbMnuFile, Me.tlbNoteRiga, Me.tlbSelRigheOrdini, Me.tlbSelOrdini, Me.tlbModifNumDoc, Me.tlbImpostaFileTerm, Me.tlbNumerazioni, Me.tlbTabBolli, Me.tlbRicalcolaColliQta, Me.tlbCopiaRiga, Me.tlbIncollaRiga, Me.tlbSeleziona, Me.tlbSelezDaTerm, Me.tlbScarCollegati, Me.tlbLavCollegate, Me.tlbApriDB, Me.tlbPrecMov, Me.tlbSalvaCondPart, Me.tlbVisDispVariante, Me.tlbInsRiga, Me.tlbNavigazDoc, Me.tlbSelezAcconti, Me.tlbRegCassa, Me.tlbRettificaTotdoc, Me.tlbRicFiscDaRiem, Me.tlbScaricaMagaz, Me.tlbIntegraRighe, Me.tlbRigheOrdBarcode, Me.tlbApriOrdineCollegato, Me.tlbApriNotaCollegata, Me.tlbApriBollaCtoLavcollegata, Me.tlbApriCarProdCollegato, Me.tlbApriConfiguratore, Me.tlbGiub, Me.tlbSiub, Me.tlbSchedatrasporto, Me.tlbOrdinaRighe, Me.tlbOrdinaRigheRiga, Me.tlbOrdinaRigheCodiceArticolo, Me.tlbOrdinaRigheDescrizione, Me.tlbEmail, Me.tlbSalvanuovo, Me.tlbRiapriDopoSalva, Me.tlbExport, Me.tlbImport, Me.tlbSelectDeselect, Me.tlbDaLista, Me.tlbRiordinarighe, Me.tlbApriDocPrec, Me.tlbApriDocSucc, Me.tlbConfRegCassa, Me.tlbCancRigheSel, Me.tlbRicalcPrzScnPro, Me.tlbAggCorrFF})
        Me.NtsBarManager1.MaxItemId = 126
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDocPrec, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDocSucc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelOrdini), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelRigheOrdini), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbMnuFile, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbMnuRecord), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.GlyphPath = ""
        Me.tlbApri.Id = 1
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Id = 2
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 4
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 3
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 5
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbApriDocPrec
        '
        Me.tlbApriDocPrec.Caption = "Passa a documento precedente"
        Me.tlbApriDocPrec.Glyph = CType(resources.GetObject("tlbApriDocPrec.Glyph"), System.Drawing.Image)
        Me.tlbApriDocPrec.GlyphPath = ""
        Me.tlbApriDocPrec.Id = 120
        Me.tlbApriDocPrec.Name = "tlbApriDocPrec"
        Me.tlbApriDocPrec.Visible = True
        '
        'tlbApriDocSucc
        '
        Me.tlbApriDocSucc.Caption = "Passa a documento successivo"
        Me.tlbApriDocSucc.Glyph = CType(resources.GetObject("tlbApriDocSucc.Glyph"), System.Drawing.Image)
        Me.tlbApriDocSucc.GlyphPath = ""
        Me.tlbApriDocSucc.Id = 121
        Me.tlbApriDocSucc.Name = "tlbApriDocSucc"
        Me.tlbApriDocSucc.Visible = True
        '
        'tlbRecordCancella
        '
        Me.tlbRecordCancella.Caption = "Cancella riga"
        Me.tlbRecordCancella.Glyph = CType(resources.GetObject("tlbRecordCancella.Glyph"), System.Drawing.Image)
        Me.tlbRecordCancella.GlyphPath = ""
        Me.tlbRecordCancella.Id = 6
        Me.tlbRecordCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4)
        Me.tlbRecordCancella.Name = "tlbRecordCancella"
        Me.tlbRecordCancella.Visible = True
        '
        'tlbRecordRipristina
        '
        Me.tlbRecordRipristina.Caption = "Ripristina riga"
        Me.tlbRecordRipristina.Glyph = CType(resources.GetObject("tlbRecordRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRecordRipristina.GlyphPath = ""
        Me.tlbRecordRipristina.Id = 7
        Me.tlbRecordRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8)
        Me.tlbRecordRipristina.Name = "tlbRecordRipristina"
        Me.tlbRecordRipristina.Visible = True
        '
        'tlbSelOrdini
        '
        Me.tlbSelOrdini.Caption = "Seleziona Ordini"
        Me.tlbSelOrdini.Glyph = CType(resources.GetObject("tlbSelOrdini.Glyph"), System.Drawing.Image)
        Me.tlbSelOrdini.GlyphPath = ""
        Me.tlbSelOrdini.Id = 30
        Me.tlbSelOrdini.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F3)
        Me.tlbSelOrdini.Name = "tlbSelOrdini"
        Me.tlbSelOrdini.Visible = True
        '
        'tlbSelRigheOrdini
        '
        Me.tlbSelRigheOrdini.Caption = "Seleziona righe d'ordine"
        Me.tlbSelRigheOrdini.Glyph = CType(resources.GetObject("tlbSelRigheOrdini.Glyph"), System.Drawing.Image)
        Me.tlbSelRigheOrdini.GlyphPath = ""
        Me.tlbSelRigheOrdini.Id = 29
        Me.tlbSelRigheOrdini.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4)
        Me.tlbSelRigheOrdini.Name = "tlbSelRigheOrdini"
        Me.tlbSelRigheOrdini.Visible = True
        '
        'tlbMnuFile
        '
        Me.tlbMnuFile.Caption = "&Testata"
        Me.tlbMnuFile.GlyphPath = ""
        Me.tlbMnuFile.Id = 24
        Me.tlbMnuFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovoDocDaPrec), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDatiContabiliSintetici), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbModifNumDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRettificaTotdoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicalcPrzScnPro), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicFiscDaRiem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAggCorrFF), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNavigazDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSchedatrasporto, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEmail)})
        Me.tlbMnuFile.Name = "tlbMnuFile"
        Me.tlbMnuFile.Visible = True
        '
        'tlbNuovoDocDaPrec
        '
        Me.tlbNuovoDocDaPrec.Caption = "Nuovo documento da precedente"
        Me.tlbNuovoDocDaPrec.GlyphPath = ""
        Me.tlbNuovoDocDaPrec.Id = 17
        Me.tlbNuovoDocDaPrec.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2)
        Me.tlbNuovoDocDaPrec.Name = "tlbNuovoDocDaPrec"
        Me.tlbNuovoDocDaPrec.Visible = True
        '
        'tlbDatiContabiliSintetici
        '
        Me.tlbDatiContabiliSintetici.Caption = "Dati contabili sintetici"
        Me.tlbDatiContabiliSintetici.GlyphPath = ""
        Me.tlbDatiContabiliSintetici.Id = 23
        Me.tlbDatiContabiliSintetici.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D)
        Me.tlbDatiContabiliSintetici.Name = "tlbDatiContabiliSintetici"
        Me.tlbDatiContabiliSintetici.Visible = True
        '
        'tlbModifNumDoc
        '
        Me.tlbModifNumDoc.Caption = "Modifica tipo/numero documento"
        Me.tlbModifNumDoc.GlyphPath = ""
        Me.tlbModifNumDoc.Id = 33
        Me.tlbModifNumDoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M)
        Me.tlbModifNumDoc.Name = "tlbModifNumDoc"
        Me.tlbModifNumDoc.NTSIsCheckBox = False
        Me.tlbModifNumDoc.Visible = True
        '
        'tlbRettificaTotdoc
        '
        Me.tlbRettificaTotdoc.Caption = "Rettifica totale documento"
        Me.tlbRettificaTotdoc.GlyphPath = ""
        Me.tlbRettificaTotdoc.Id = 76
        Me.tlbRettificaTotdoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J)
        Me.tlbRettificaTotdoc.Name = "tlbRettificaTotdoc"
        Me.tlbRettificaTotdoc.NTSIsCheckBox = False
        Me.tlbRettificaTotdoc.Visible = True
        '
        'tlbRicalcPrzScnPro
        '
        Me.tlbRicalcPrzScnPro.Caption = "Ricalcola prezzi/sconti/provvigioni"
        Me.tlbRicalcPrzScnPro.GlyphPath = ""
        Me.tlbRicalcPrzScnPro.Id = 124
        Me.tlbRicalcPrzScnPro.Name = "tlbRicalcPrzScnPro"
        Me.tlbRicalcPrzScnPro.Visible = True
        '
        'tlbRicFiscDaRiem
        '
        Me.tlbRicFiscDaRiem.Caption = "Selez. ricevute fisc. da riemettere"
        Me.tlbRicFiscDaRiem.GlyphPath = ""
        Me.tlbRicFiscDaRiem.Id = 81
        Me.tlbRicFiscDaRiem.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y)
        Me.tlbRicFiscDaRiem.Name = "tlbRicFiscDaRiem"
        Me.tlbRicFiscDaRiem.NTSIsCheckBox = False
        Me.tlbRicFiscDaRiem.Visible = True
        '
        'tlbAggCorrFF
        '
        Me.tlbAggCorrFF.Caption = "Aggiungi Corrispettivo a Fattura Figurativa"
        Me.tlbAggCorrFF.GlyphPath = ""
        Me.tlbAggCorrFF.Id = 125
        Me.tlbAggCorrFF.Name = "tlbAggCorrFF"
        Me.tlbAggCorrFF.NTSIsCheckBox = False
        Me.tlbAggCorrFF.Visible = True
        '
        'tlbNavigazDoc
        '
        Me.tlbNavigazDoc.Caption = "Navigazione documenti"
        Me.tlbNavigazDoc.GlyphPath = ""
        Me.tlbNavigazDoc.Id = 66
        Me.tlbNavigazDoc.Name = "tlbNavigazDoc"
        Me.tlbNavigazDoc.NTSIsCheckBox = False
        Me.tlbNavigazDoc.Visible = True
        '
        'tlbSchedatrasporto
        '
        Me.tlbSchedatrasporto.Caption = "Scheda di trasporto"
        Me.tlbSchedatrasporto.GlyphPath = ""
        Me.tlbSchedatrasporto.Id = 97
        Me.tlbSchedatrasporto.Name = "tlbSchedatrasporto"
        Me.tlbSchedatrasporto.NTSIsCheckBox = False
        Me.tlbSchedatrasporto.Visible = True
        '
        'tlbEmail
        '
        Me.tlbEmail.Caption = "Visualizza e-mail scambiate"
        Me.tlbEmail.GlyphPath = ""
        Me.tlbEmail.Id = 103
        Me.tlbEmail.Name = "tlbEmail"
        Me.tlbEmail.Visible = True
        '
        'tlbMnuRecord
        '
        Me.tlbMnuRecord.Caption = "&Menu Riga"
        Me.tlbMnuRecord.GlyphPath = ""
        Me.tlbMnuRecord.Id = 8
        Me.tlbMnuRecord.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecMov), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbScarCollegati, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbLavCollegate), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSeleziona, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNoteRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCopiaRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIncollaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInsRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisDispVariante), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicalcolaColliQta, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvaCondPart), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancRigheSel)})
        Me.tlbMnuRecord.Name = "tlbMnuRecord"
        Me.tlbMnuRecord.Visible = True
        '
        'tlbPrecMov
        '
        Me.tlbPrecMov.Caption = "Mostra precedenti movimenti"
        Me.tlbPrecMov.GlyphPath = ""
        Me.tlbPrecMov.Id = 57
        Me.tlbPrecMov.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5)
        Me.tlbPrecMov.Name = "tlbPrecMov"
        Me.tlbPrecMov.NTSIsCheckBox = False
        Me.tlbPrecMov.Visible = True
        '
        'tlbScarCollegati
        '
        Me.tlbScarCollegati.Caption = "Scarichi collegati"
        Me.tlbScarCollegati.GlyphPath = ""
        Me.tlbScarCollegati.Id = 53
        Me.tlbScarCollegati.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8)
        Me.tlbScarCollegati.Name = "tlbScarCollegati"
        Me.tlbScarCollegati.NTSIsCheckBox = False
        Me.tlbScarCollegati.Visible = True
        '
        'tlbLavCollegate
        '
        Me.tlbLavCollegate.Caption = "Lavorazioni collegate"
        Me.tlbLavCollegate.GlyphPath = ""
        Me.tlbLavCollegate.Id = 54
        Me.tlbLavCollegate.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9)
        Me.tlbLavCollegate.Name = "tlbLavCollegate"
        Me.tlbLavCollegate.NTSIsCheckBox = False
        Me.tlbLavCollegate.Visible = True
        '
        'tlbSeleziona
        '
        Me.tlbSeleziona.Caption = "SELEZIONA"
        Me.tlbSeleziona.GlyphPath = ""
        Me.tlbSeleziona.Id = 47
        Me.tlbSeleziona.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRigheOrdBarcode), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezAcconti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbScaricaMagaz), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIntegraRighe), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezDaTerm, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDaLista), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImport), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbExport), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelectDeselect), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGiub, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSiub)})
        Me.tlbSeleziona.Name = "tlbSeleziona"
        Me.tlbSeleziona.Visible = True
        '
        'tlbRigheOrdBarcode
        '
        Me.tlbRigheOrdBarcode.Caption = "Righe d'ordine con barcode"
        Me.tlbRigheOrdBarcode.GlyphPath = ""
        Me.tlbRigheOrdBarcode.Id = 85
        Me.tlbRigheOrdBarcode.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Insert)
        Me.tlbRigheOrdBarcode.Name = "tlbRigheOrdBarcode"
        Me.tlbRigheOrdBarcode.NTSIsCheckBox = False
        Me.tlbRigheOrdBarcode.Visible = True
        '
        'tlbSelezAcconti
        '
        Me.tlbSelezAcconti.Caption = "Precedenti acconti"
        Me.tlbSelezAcconti.GlyphPath = ""
        Me.tlbSelezAcconti.Id = 73
        Me.tlbSelezAcconti.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W)
        Me.tlbSelezAcconti.Name = "tlbSelezAcconti"
        Me.tlbSelezAcconti.NTSIsCheckBox = False
        Me.tlbSelezAcconti.Visible = True
        '
        'tlbScaricaMagaz
        '
        Me.tlbScaricaMagaz.Caption = "Scarica giacenze di magazzino"
        Me.tlbScaricaMagaz.GlyphPath = ""
        Me.tlbScaricaMagaz.Id = 83
        Me.tlbScaricaMagaz.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O)
        Me.tlbScaricaMagaz.Name = "tlbScaricaMagaz"
        Me.tlbScaricaMagaz.NTSIsCheckBox = False
        Me.tlbScaricaMagaz.Visible = True
        '
        'tlbIntegraRighe
        '
        Me.tlbIntegraRighe.Caption = "Integra righe"
        Me.tlbIntegraRighe.GlyphPath = ""
        Me.tlbIntegraRighe.Id = 84
        Me.tlbIntegraRighe.Name = "tlbIntegraRighe"
        Me.tlbIntegraRighe.NTSIsCheckBox = False
        Me.tlbIntegraRighe.Visible = True
        '
        'tlbSelezDaTerm
        '
        Me.tlbSelezDaTerm.Caption = "Da terminale"
        Me.tlbSelezDaTerm.GlyphPath = ""
        Me.tlbSelezDaTerm.Id = 50
        Me.tlbSelezDaTerm.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K)
        Me.tlbSelezDaTerm.Name = "tlbSelezDaTerm"
        Me.tlbSelezDaTerm.NTSIsCheckBox = False
        Me.tlbSelezDaTerm.Visible = True
        '
        'tlbDaLista
        '
        Me.tlbDaLista.Caption = "Da lista selezionata"
        Me.tlbDaLista.GlyphPath = ""
        Me.tlbDaLista.Id = 110
        Me.tlbDaLista.Name = "tlbDaLista"
        Me.tlbDaLista.Visible = True
        '
        'tlbImport
        '
        Me.tlbImport.Caption = "Importa righe"
        Me.tlbImport.GlyphPath = ""
        Me.tlbImport.Id = 108
        Me.tlbImport.Name = "tlbImport"
        Me.tlbImport.Visible = True
        '
        'tlbExport
        '
        Me.tlbExport.Caption = "Esporta righe selezionate"
        Me.tlbExport.GlyphPath = ""
        Me.tlbExport.Id = 107
        Me.tlbExport.Name = "tlbExport"
        Me.tlbExport.Visible = True
        '
        'tlbSelectDeselect
        '
        Me.tlbSelectDeselect.Caption = "Seleziona\deseleziona le righe da esportare"
        Me.tlbSelectDeselect.GlyphPath = ""
        Me.tlbSelectDeselect.Id = 109
        Me.tlbSelectDeselect.Name = "tlbSelectDeselect"
        Me.tlbSelectDeselect.Visible = True
        '
        'tlbGiub
        '
        Me.tlbGiub.Caption = "Giacenza ubicazioni"
        Me.tlbGiub.GlyphPath = ""
        Me.tlbGiub.Id = 95
        Me.tlbGiub.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F5)
        Me.tlbGiub.Name = "tlbGiub"
        Me.tlbGiub.Visible = True
        '
        'tlbSiub
        '
        Me.tlbSiub.Caption = "Situazione ubicazioni"
        Me.tlbSiub.GlyphPath = ""
        Me.tlbSiub.Id = 96
        Me.tlbSiub.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F6)
        Me.tlbSiub.Name = "tlbSiub"
        Me.tlbSiub.Visible = True
        '
        'tlbNoteRiga
        '
        Me.tlbNoteRiga.Caption = "&Note Riga"
        Me.tlbNoteRiga.GlyphPath = ""
        Me.tlbNoteRiga.Id = 25
        Me.tlbNoteRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z)
        Me.tlbNoteRiga.Name = "tlbNoteRiga"
        Me.tlbNoteRiga.NTSIsCheckBox = False
        Me.tlbNoteRiga.Visible = True
        '
        'tlbCopiaRiga
        '
        Me.tlbCopiaRiga.Caption = "Copia riga"
        Me.tlbCopiaRiga.GlyphPath = ""
        Me.tlbCopiaRiga.Id = 45
        Me.tlbCopiaRiga.Name = "tlbCopiaRiga"
        Me.tlbCopiaRiga.NTSIsCheckBox = False
        Me.tlbCopiaRiga.Visible = True
        '
        'tlbIncollaRiga
        '
        Me.tlbIncollaRiga.Caption = "Incolla riga"
        Me.tlbIncollaRiga.GlyphPath = ""
        Me.tlbIncollaRiga.Id = 46
        Me.tlbIncollaRiga.Name = "tlbIncollaRiga"
        Me.tlbIncollaRiga.NTSIsCheckBox = False
        Me.tlbIncollaRiga.Visible = True
        '
        'tlbInsRiga
        '
        Me.tlbInsRiga.Caption = "Inserisci riga"
        Me.tlbInsRiga.GlyphPath = ""
        Me.tlbInsRiga.Id = 65
        Me.tlbInsRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12)
        Me.tlbInsRiga.Name = "tlbInsRiga"
        Me.tlbInsRiga.NTSIsCheckBox = False
        Me.tlbInsRiga.Visible = True
        '
        'tlbVisDispVariante
        '
        Me.tlbVisDispVariante.GlyphPath = ""
        Me.tlbVisDispVariante.Id = 119
        Me.tlbVisDispVariante.Name = "tlbVisDispVariante"
        Me.tlbVisDispVariante.NTSIsCheckBox = False
        Me.tlbVisDispVariante.Visible = True
        '
        'tlbRicalcolaColliQta
        '
        Me.tlbRicalcolaColliQta.Caption = "Ricalcola colli da quantità"
        Me.tlbRicalcolaColliQta.GlyphPath = ""
        Me.tlbRicalcolaColliQta.Id = 42
        Me.tlbRicalcolaColliQta.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbRicalcolaColliQta.Name = "tlbRicalcolaColliQta"
        Me.tlbRicalcolaColliQta.NTSIsCheckBox = False
        Me.tlbRicalcolaColliQta.Visible = True
        '
        'tlbSalvaCondPart
        '
        Me.tlbSalvaCondPart.Caption = "Salva condizioni particolari"
        Me.tlbSalvaCondPart.GlyphPath = ""
        Me.tlbSalvaCondPart.Id = 61
        Me.tlbSalvaCondPart.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6)
        Me.tlbSalvaCondPart.Name = "tlbSalvaCondPart"
        Me.tlbSalvaCondPart.NTSIsCheckBox = False
        Me.tlbSalvaCondPart.Visible = True
        '
        'tlbCancRigheSel
        '
        Me.tlbCancRigheSel.Caption = "Cancella righe selezionate"
        Me.tlbCancRigheSel.GlyphPath = ""
        Me.tlbCancRigheSel.Id = 123
        Me.tlbCancRigheSel.Name = "tlbCancRigheSel"
        Me.tlbCancRigheSel.NTSIsCheckBox = False
        Me.tlbCancRigheSel.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 15
    End Sub
End Class
