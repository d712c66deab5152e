Partial Class FRMVEPNSX
    Inherits FRM__CHIL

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

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEPNSX))
        Me.NtsBarManager1 = New NTSBarManager
        Me.tlbMain = New NTSBar
        Me.tlbElabora = New NTSBarButtonItem
        Me.tlbZoom = New NTSBarButtonItem
        Me.tlbIntegr = New NTSBarButtonItem
        Me.tlbGuida = New NTSBarButtonItem
        Me.tlbEsci = New NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.edEscomp = New NTSTextBoxNum
        Me.lbEscomp = New NTSLabel
        Me.lbXx_escomp = New NTSLabel
        Me.edDatreg = New NTSTextBoxData
        Me.lbDatreg = New NTSLabel
        Me.fmDocumentiDacontabilizzare = New NTSGroupBox
        Me.lbXx_codtpbf = New NTSLabel
        Me.edCodtpbf = New NTSTextBoxNum
        Me.lbCodtpbf = New NTSLabel
        Me.fmOpzioni = New NTSGroupBox
        Me.ckAnalitica = New NTSCheckBox
        Me.ckRielab = New NTSCheckBox
        Me.edNumerofin = New NTSTextBoxNum
        Me.lbBarrafin = New NTSLabel
        Me.lbSeriefin = New NTSLabel
        Me.edSeriefin = New NTSTextBoxStr
        Me.edNumeroini = New NTSTextBoxNum
        Me.lbBarraini = New NTSLabel
        Me.lbSerieini = New NTSLabel
        Me.edSerieini = New NTSTextBoxStr
        Me.lbDatfin = New NTSLabel
        Me.edDatfin = New NTSTextBoxData
        Me.lbDatini = New NTSLabel
        Me.edDatini = New NTSTextBoxData
        Me.edAnno = New NTSTextBoxNum
        Me.lbAnno = New NTSLabel
        Me.fmSelezioneTipoDocumento = New NTSGroupBox
        Me.ckTipoRkMResicli = New NTSCheckBox
        Me.ckTipoRkBResiforn = New NTSCheckBox
        Me.ckTiporkM = New NTSCheckBox
        Me.ckTiporkB = New NTSCheckBox
        Me.ckStorno = New NTSCheckBox
        Me.lbEscompSt = New NTSLabel
        Me.edEscompSt = New NTSTextBoxNum
        Me.lbXx_escompst = New NTSLabel
        Me.edDatregst = New NTSTextBoxData
        Me.lbDatregst = New NTSLabel
        Me.fmRegistrazioniDiStorno = New NTSGroupBox
        Me.lbStatus = New NTSLabel
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEscomp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatreg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDocumentiDacontabilizzare, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDocumentiDacontabilizzare.SuspendLayout()
        CType(Me.edCodtpbf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmOpzioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmOpzioni.SuspendLayout()
        CType(Me.ckAnalitica.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRielab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumerofin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSeriefin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumeroini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerieini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmSelezioneTipoDocumento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmSelezioneTipoDocumento.SuspendLayout()
        CType(Me.ckTipoRkMResicli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckTipoRkBResiforn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckTiporkM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckTiporkB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckStorno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEscompSt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatregst.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmRegistrazioniDiStorno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmRegistrazioniDiStorno.SuspendLayout()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbElabora, Me.tlbZoom, Me.tlbIntegr, Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 5
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbElabora), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIntegr), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbElabora
        '
        Me.tlbElabora.Caption = "tlbElabora"
        Me.tlbElabora.Glyph = CType(resources.GetObject("tlbElabora.Glyph"), System.Drawing.Image)
        Me.tlbElabora.Id = 0
        Me.tlbElabora.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbElabora.Name = "tlbElabora"
        Me.tlbElabora.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "tlbZoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 1
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbIntegr
        '
        Me.tlbIntegr.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbIntegr.Caption = "tlbIntegr"
        Me.tlbIntegr.Glyph = CType(resources.GetObject("tlbIntegr.Glyph"), System.Drawing.Image)
        Me.tlbIntegr.Id = 2
        Me.tlbIntegr.Name = "tlbIntegr"
        Me.tlbIntegr.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "tlbGuida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 3
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "tlbEsci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 4
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'edEscomp
        '
        Me.edEscomp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEscomp.EditValue = ""
        Me.edEscomp.Location = New System.Drawing.Point(201, 36)
        Me.edEscomp.Name = "edEscomp"
        Me.edEscomp.NTSDbField = ""
        Me.edEscomp.NTSFormat = "0"
        Me.edEscomp.NTSForzaVisZoom = False
        Me.edEscomp.NTSOldValue = ""
        Me.edEscomp.Properties.Appearance.Options.UseTextOptions = True
        Me.edEscomp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEscomp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEscomp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEscomp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEscomp.Properties.MaxLength = 65536
        Me.edEscomp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEscomp.Size = New System.Drawing.Size(59, 20)
        Me.edEscomp.TabIndex = 9
        '
        'lbEscomp
        '
        Me.lbEscomp.AutoSize = True
        Me.lbEscomp.BackColor = System.Drawing.Color.Transparent
        Me.lbEscomp.Location = New System.Drawing.Point(16, 39)
        Me.lbEscomp.Name = "lbEscomp"
        Me.lbEscomp.NTSDbField = ""
        Me.lbEscomp.Size = New System.Drawing.Size(120, 13)
        Me.lbEscomp.TabIndex = 8
        Me.lbEscomp.Text = "Esercizio di competenza"
        Me.lbEscomp.Tooltip = ""
        Me.lbEscomp.UseMnemonic = False
        '
        'lbXx_escomp
        '
        Me.lbXx_escomp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_escomp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_escomp.Location = New System.Drawing.Point(266, 36)
        Me.lbXx_escomp.Name = "lbXx_escomp"
        Me.lbXx_escomp.NTSDbField = ""
        Me.lbXx_escomp.Size = New System.Drawing.Size(365, 20)
        Me.lbXx_escomp.TabIndex = 520
        Me.lbXx_escomp.Tooltip = ""
        Me.lbXx_escomp.UseMnemonic = False
        '
        'edDatreg
        '
        Me.edDatreg.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatreg.EditValue = ""
        Me.edDatreg.Location = New System.Drawing.Point(201, 57)
        Me.edDatreg.Name = "edDatreg"
        Me.edDatreg.NTSDbField = ""
        Me.edDatreg.NTSForzaVisZoom = False
        Me.edDatreg.NTSOldValue = ""
        Me.edDatreg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatreg.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatreg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDatreg.Properties.MaxLength = 65536
        Me.edDatreg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatreg.Size = New System.Drawing.Size(89, 20)
        Me.edDatreg.TabIndex = 521
        '
        'lbDatreg
        '
        Me.lbDatreg.AutoSize = True
        Me.lbDatreg.BackColor = System.Drawing.Color.Transparent
        Me.lbDatreg.Location = New System.Drawing.Point(16, 60)
        Me.lbDatreg.Name = "lbDatreg"
        Me.lbDatreg.NTSDbField = ""
        Me.lbDatreg.Size = New System.Drawing.Size(106, 13)
        Me.lbDatreg.TabIndex = 522
        Me.lbDatreg.Text = "Data di registrazione"
        Me.lbDatreg.Tooltip = ""
        Me.lbDatreg.UseMnemonic = False
        '
        'fmDocumentiDacontabilizzare
        '
        Me.fmDocumentiDacontabilizzare.AllowDrop = True
        Me.fmDocumentiDacontabilizzare.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDocumentiDacontabilizzare.Appearance.Options.UseBackColor = True
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.lbXx_codtpbf)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.edCodtpbf)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.lbCodtpbf)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.fmOpzioni)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.edNumerofin)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.lbBarrafin)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.lbSeriefin)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.edSeriefin)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.edNumeroini)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.lbBarraini)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.lbSerieini)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.edSerieini)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.lbDatfin)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.edDatfin)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.lbDatini)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.edDatini)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.edAnno)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.lbAnno)
        Me.fmDocumentiDacontabilizzare.Controls.Add(Me.fmSelezioneTipoDocumento)
        Me.fmDocumentiDacontabilizzare.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDocumentiDacontabilizzare.Location = New System.Drawing.Point(19, 160)
        Me.fmDocumentiDacontabilizzare.Name = "fmDocumentiDacontabilizzare"
        Me.fmDocumentiDacontabilizzare.Size = New System.Drawing.Size(670, 250)
        Me.fmDocumentiDacontabilizzare.TabIndex = 525
        Me.fmDocumentiDacontabilizzare.Text = "Selezione documenti da contabilizzare"
        '
        'lbXx_codtpbf
        '
        Me.lbXx_codtpbf.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codtpbf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codtpbf.Location = New System.Drawing.Point(248, 170)
        Me.lbXx_codtpbf.Name = "lbXx_codtpbf"
        Me.lbXx_codtpbf.NTSDbField = ""
        Me.lbXx_codtpbf.Size = New System.Drawing.Size(407, 20)
        Me.lbXx_codtpbf.TabIndex = 544
        Me.lbXx_codtpbf.Tooltip = ""
        Me.lbXx_codtpbf.UseMnemonic = False
        '
        'edCodtpbf
        '
        Me.edCodtpbf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodtpbf.EditValue = ""
        Me.edCodtpbf.Location = New System.Drawing.Point(182, 170)
        Me.edCodtpbf.Name = "edCodtpbf"
        Me.edCodtpbf.NTSDbField = ""
        Me.edCodtpbf.NTSFormat = "0"
        Me.edCodtpbf.NTSForzaVisZoom = False
        Me.edCodtpbf.NTSOldValue = ""
        Me.edCodtpbf.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodtpbf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodtpbf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodtpbf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodtpbf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodtpbf.Properties.MaxLength = 65536
        Me.edCodtpbf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodtpbf.Size = New System.Drawing.Size(59, 20)
        Me.edCodtpbf.TabIndex = 543
        '
        'lbCodtpbf
        '
        Me.lbCodtpbf.AutoSize = True
        Me.lbCodtpbf.BackColor = System.Drawing.Color.Transparent
        Me.lbCodtpbf.Location = New System.Drawing.Point(24, 173)
        Me.lbCodtpbf.Name = "lbCodtpbf"
        Me.lbCodtpbf.NTSDbField = ""
        Me.lbCodtpbf.Size = New System.Drawing.Size(141, 13)
        Me.lbCodtpbf.TabIndex = 542
        Me.lbCodtpbf.Text = "Tipo bolla/fattura (0 = tutti)"
        Me.lbCodtpbf.Tooltip = ""
        Me.lbCodtpbf.UseMnemonic = False
        '
        'fmOpzioni
        '
        Me.fmOpzioni.AllowDrop = True
        Me.fmOpzioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmOpzioni.Appearance.Options.UseBackColor = True
        Me.fmOpzioni.Controls.Add(Me.ckAnalitica)
        Me.fmOpzioni.Controls.Add(Me.ckRielab)
        Me.fmOpzioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmOpzioni.Location = New System.Drawing.Point(15, 192)
        Me.fmOpzioni.Name = "fmOpzioni"
        Me.fmOpzioni.ShowCaption = False
        Me.fmOpzioni.Size = New System.Drawing.Size(538, 48)
        Me.fmOpzioni.TabIndex = 541
        '
        'ckAnalitica
        '
        Me.ckAnalitica.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAnalitica.Location = New System.Drawing.Point(11, 23)
        Me.ckAnalitica.Name = "ckAnalitica"
        Me.ckAnalitica.NTSCheckValue = "S"
        Me.ckAnalitica.NTSUnCheckValue = "N"
        Me.ckAnalitica.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAnalitica.Properties.Appearance.Options.UseBackColor = True
        Me.ckAnalitica.Properties.Caption = "Genera movimenti di Contabilità Analitica associati"
        Me.ckAnalitica.Size = New System.Drawing.Size(269, 19)
        Me.ckAnalitica.TabIndex = 525
        '
        'ckRielab
        '
        Me.ckRielab.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRielab.Location = New System.Drawing.Point(11, 5)
        Me.ckRielab.Name = "ckRielab"
        Me.ckRielab.NTSCheckValue = "S"
        Me.ckRielab.NTSUnCheckValue = "N"
        Me.ckRielab.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRielab.Properties.Appearance.Options.UseBackColor = True
        Me.ckRielab.Properties.Caption = "Contabilizza anche documenti già contabilizzati in precedenza e cancella relative registrazioni"
        Me.ckRielab.Size = New System.Drawing.Size(470, 19)
        Me.ckRielab.TabIndex = 524
        '
        'edNumerofin
        '
        Me.edNumerofin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumerofin.EditValue = ""
        Me.edNumerofin.Location = New System.Drawing.Point(576, 149)
        Me.edNumerofin.Name = "edNumerofin"
        Me.edNumerofin.NTSDbField = ""
        Me.edNumerofin.NTSFormat = "0"
        Me.edNumerofin.NTSForzaVisZoom = False
        Me.edNumerofin.NTSOldValue = ""
        Me.edNumerofin.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumerofin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumerofin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumerofin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumerofin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNumerofin.Properties.MaxLength = 65536
        Me.edNumerofin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumerofin.Size = New System.Drawing.Size(79, 20)
        Me.edNumerofin.TabIndex = 540
        '
        'lbBarrafin
        '
        Me.lbBarrafin.AutoSize = True
        Me.lbBarrafin.BackColor = System.Drawing.Color.Transparent
        Me.lbBarrafin.Location = New System.Drawing.Point(559, 152)
        Me.lbBarrafin.Name = "lbBarrafin"
        Me.lbBarrafin.NTSDbField = ""
        Me.lbBarrafin.Size = New System.Drawing.Size(11, 13)
        Me.lbBarrafin.TabIndex = 539
        Me.lbBarrafin.Text = "/"
        Me.lbBarrafin.Tooltip = ""
        Me.lbBarrafin.UseMnemonic = False
        '
        'lbSeriefin
        '
        Me.lbSeriefin.AutoSize = True
        Me.lbSeriefin.BackColor = System.Drawing.Color.Transparent
        Me.lbSeriefin.Location = New System.Drawing.Point(351, 152)
        Me.lbSeriefin.Name = "lbSeriefin"
        Me.lbSeriefin.NTSDbField = ""
        Me.lbSeriefin.Size = New System.Drawing.Size(135, 13)
        Me.lbSeriefin.TabIndex = 538
        Me.lbSeriefin.Text = "a serie/numero documento"
        Me.lbSeriefin.Tooltip = ""
        Me.lbSeriefin.UseMnemonic = False
        '
        'edSeriefin
        '
        Me.edSeriefin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSeriefin.Location = New System.Drawing.Point(510, 149)
        Me.edSeriefin.Name = "edSeriefin"
        Me.edSeriefin.NTSDbField = ""
        Me.edSeriefin.NTSForzaVisZoom = False
        Me.edSeriefin.NTSOldValue = ""
        Me.edSeriefin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSeriefin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSeriefin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSeriefin.Properties.MaxLength = 65536
        Me.edSeriefin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSeriefin.Size = New System.Drawing.Size(45, 20)
        Me.edSeriefin.TabIndex = 537
        '
        'edNumeroini
        '
        Me.edNumeroini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumeroini.EditValue = ""
        Me.edNumeroini.Location = New System.Drawing.Point(248, 149)
        Me.edNumeroini.Name = "edNumeroini"
        Me.edNumeroini.NTSDbField = ""
        Me.edNumeroini.NTSFormat = "0"
        Me.edNumeroini.NTSForzaVisZoom = False
        Me.edNumeroini.NTSOldValue = ""
        Me.edNumeroini.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumeroini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumeroini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumeroini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumeroini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNumeroini.Properties.MaxLength = 65536
        Me.edNumeroini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumeroini.Size = New System.Drawing.Size(79, 20)
        Me.edNumeroini.TabIndex = 536
        '
        'lbBarraini
        '
        Me.lbBarraini.AutoSize = True
        Me.lbBarraini.BackColor = System.Drawing.Color.Transparent
        Me.lbBarraini.Location = New System.Drawing.Point(231, 152)
        Me.lbBarraini.Name = "lbBarraini"
        Me.lbBarraini.NTSDbField = ""
        Me.lbBarraini.Size = New System.Drawing.Size(11, 13)
        Me.lbBarraini.TabIndex = 535
        Me.lbBarraini.Text = "/"
        Me.lbBarraini.Tooltip = ""
        Me.lbBarraini.UseMnemonic = False
        '
        'lbSerieini
        '
        Me.lbSerieini.AutoSize = True
        Me.lbSerieini.BackColor = System.Drawing.Color.Transparent
        Me.lbSerieini.Location = New System.Drawing.Point(23, 152)
        Me.lbSerieini.Name = "lbSerieini"
        Me.lbSerieini.NTSDbField = ""
        Me.lbSerieini.Size = New System.Drawing.Size(142, 13)
        Me.lbSerieini.TabIndex = 534
        Me.lbSerieini.Text = "Da serie/numero documento"
        Me.lbSerieini.Tooltip = ""
        Me.lbSerieini.UseMnemonic = False
        '
        'edSerieini
        '
        Me.edSerieini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerieini.Location = New System.Drawing.Point(182, 149)
        Me.edSerieini.Name = "edSerieini"
        Me.edSerieini.NTSDbField = ""
        Me.edSerieini.NTSForzaVisZoom = False
        Me.edSerieini.NTSOldValue = ""
        Me.edSerieini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerieini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerieini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSerieini.Properties.MaxLength = 65536
        Me.edSerieini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerieini.Size = New System.Drawing.Size(45, 20)
        Me.edSerieini.TabIndex = 533
        '
        'lbDatfin
        '
        Me.lbDatfin.AutoSize = True
        Me.lbDatfin.BackColor = System.Drawing.Color.Transparent
        Me.lbDatfin.Location = New System.Drawing.Point(351, 131)
        Me.lbDatfin.Name = "lbDatfin"
        Me.lbDatfin.NTSDbField = ""
        Me.lbDatfin.Size = New System.Drawing.Size(94, 13)
        Me.lbDatfin.TabIndex = 532
        Me.lbDatfin.Text = "a data documento"
        Me.lbDatfin.Tooltip = ""
        Me.lbDatfin.UseMnemonic = False
        '
        'edDatfin
        '
        Me.edDatfin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edDatfin.EditValue = ""
        Me.edDatfin.Location = New System.Drawing.Point(510, 128)
        Me.edDatfin.Name = "edDatfin"
        Me.edDatfin.NTSDbField = ""
        Me.edDatfin.NTSForzaVisZoom = False
        Me.edDatfin.NTSOldValue = ""
        Me.edDatfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDatfin.Properties.MaxLength = 65536
        Me.edDatfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatfin.Size = New System.Drawing.Size(89, 20)
        Me.edDatfin.TabIndex = 531
        '
        'lbDatini
        '
        Me.lbDatini.AutoSize = True
        Me.lbDatini.BackColor = System.Drawing.Color.Transparent
        Me.lbDatini.Location = New System.Drawing.Point(23, 131)
        Me.lbDatini.Name = "lbDatini"
        Me.lbDatini.NTSDbField = ""
        Me.lbDatini.Size = New System.Drawing.Size(101, 13)
        Me.lbDatini.TabIndex = 530
        Me.lbDatini.Text = "Da data documento"
        Me.lbDatini.Tooltip = ""
        Me.lbDatini.UseMnemonic = False
        '
        'edDatini
        '
        Me.edDatini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatini.EditValue = ""
        Me.edDatini.Location = New System.Drawing.Point(182, 128)
        Me.edDatini.Name = "edDatini"
        Me.edDatini.NTSDbField = ""
        Me.edDatini.NTSForzaVisZoom = False
        Me.edDatini.NTSOldValue = ""
        Me.edDatini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDatini.Properties.MaxLength = 65536
        Me.edDatini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatini.Size = New System.Drawing.Size(89, 20)
        Me.edDatini.TabIndex = 529
        '
        'edAnno
        '
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.EditValue = ""
        Me.edAnno.Location = New System.Drawing.Point(182, 107)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.NTSDbField = ""
        Me.edAnno.NTSFormat = "0"
        Me.edAnno.NTSForzaVisZoom = False
        Me.edAnno.NTSOldValue = ""
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAnno.Properties.MaxLength = 65536
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(59, 20)
        Me.edAnno.TabIndex = 528
        '
        'lbAnno
        '
        Me.lbAnno.AutoSize = True
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(23, 110)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSDbField = ""
        Me.lbAnno.Size = New System.Drawing.Size(139, 13)
        Me.lbAnno.TabIndex = 527
        Me.lbAnno.Text = "Anno documento (0 = tutti)"
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        '
        'fmSelezioneTipoDocumento
        '
        Me.fmSelezioneTipoDocumento.AllowDrop = True
        Me.fmSelezioneTipoDocumento.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmSelezioneTipoDocumento.Appearance.Options.UseBackColor = True
        Me.fmSelezioneTipoDocumento.Controls.Add(Me.ckTipoRkMResicli)
        Me.fmSelezioneTipoDocumento.Controls.Add(Me.ckTipoRkBResiforn)
        Me.fmSelezioneTipoDocumento.Controls.Add(Me.ckTiporkM)
        Me.fmSelezioneTipoDocumento.Controls.Add(Me.ckTiporkB)
        Me.fmSelezioneTipoDocumento.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmSelezioneTipoDocumento.Location = New System.Drawing.Point(15, 23)
        Me.fmSelezioneTipoDocumento.Name = "fmSelezioneTipoDocumento"
        Me.fmSelezioneTipoDocumento.ShowCaption = False
        Me.fmSelezioneTipoDocumento.Size = New System.Drawing.Size(329, 82)
        Me.fmSelezioneTipoDocumento.TabIndex = 526
        '
        'ckTipoRkMResicli
        '
        Me.ckTipoRkMResicli.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckTipoRkMResicli.Location = New System.Drawing.Point(11, 59)
        Me.ckTipoRkMResicli.Name = "ckTipoRkMResicli"
        Me.ckTipoRkMResicli.NTSCheckValue = "S"
        Me.ckTipoRkMResicli.NTSUnCheckValue = "N"
        Me.ckTipoRkMResicli.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTipoRkMResicli.Properties.Appearance.Options.UseBackColor = True
        Me.ckTipoRkMResicli.Properties.Caption = "Resi Clienti - Note di accredito da emettere"
        Me.ckTipoRkMResicli.Size = New System.Drawing.Size(234, 19)
        Me.ckTipoRkMResicli.TabIndex = 527
        '
        'ckTipoRkBResiforn
        '
        Me.ckTipoRkBResiforn.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckTipoRkBResiforn.Location = New System.Drawing.Point(11, 41)
        Me.ckTipoRkBResiforn.Name = "ckTipoRkBResiforn"
        Me.ckTipoRkBResiforn.NTSCheckValue = "S"
        Me.ckTipoRkBResiforn.NTSUnCheckValue = "N"
        Me.ckTipoRkBResiforn.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTipoRkBResiforn.Properties.Appearance.Options.UseBackColor = True
        Me.ckTipoRkBResiforn.Properties.Caption = "Resi Fornitori - Note di accredito da ricevere"
        Me.ckTipoRkBResiforn.Size = New System.Drawing.Size(245, 19)
        Me.ckTipoRkBResiforn.TabIndex = 526
        '
        'ckTiporkM
        '
        Me.ckTiporkM.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckTiporkM.Location = New System.Drawing.Point(11, 23)
        Me.ckTiporkM.Name = "ckTiporkM"
        Me.ckTiporkM.NTSCheckValue = "S"
        Me.ckTiporkM.NTSUnCheckValue = "N"
        Me.ckTiporkM.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTiporkM.Properties.Appearance.Options.UseBackColor = True
        Me.ckTiporkM.Properties.Caption = "D.D.T. Ricevuti - Fatture da ricevere"
        Me.ckTiporkM.Size = New System.Drawing.Size(202, 19)
        Me.ckTiporkM.TabIndex = 525
        '
        'ckTiporkB
        '
        Me.ckTiporkB.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckTiporkB.Location = New System.Drawing.Point(11, 5)
        Me.ckTiporkB.Name = "ckTiporkB"
        Me.ckTiporkB.NTSCheckValue = "S"
        Me.ckTiporkB.NTSUnCheckValue = "N"
        Me.ckTiporkB.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTiporkB.Properties.Appearance.Options.UseBackColor = True
        Me.ckTiporkB.Properties.Caption = "D.D.T. Emessi - Fatture da emettere"
        Me.ckTiporkB.Size = New System.Drawing.Size(202, 19)
        Me.ckTiporkB.TabIndex = 524
        '
        'ckStorno
        '
        Me.ckStorno.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckStorno.Location = New System.Drawing.Point(5, 0)
        Me.ckStorno.Name = "ckStorno"
        Me.ckStorno.NTSCheckValue = "S"
        Me.ckStorno.NTSUnCheckValue = "N"
        Me.ckStorno.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckStorno.Properties.Appearance.Options.UseBackColor = True
        Me.ckStorno.Properties.Caption = "Genera registrazioni di storno"
        Me.ckStorno.Size = New System.Drawing.Size(174, 19)
        Me.ckStorno.TabIndex = 523
        '
        'lbEscompSt
        '
        Me.lbEscompSt.AutoSize = True
        Me.lbEscompSt.BackColor = System.Drawing.Color.Transparent
        Me.lbEscompSt.Enabled = False
        Me.lbEscompSt.Location = New System.Drawing.Point(23, 26)
        Me.lbEscompSt.Name = "lbEscompSt"
        Me.lbEscompSt.NTSDbField = ""
        Me.lbEscompSt.Size = New System.Drawing.Size(120, 13)
        Me.lbEscompSt.TabIndex = 524
        Me.lbEscompSt.Text = "Esercizio di competenza"
        Me.lbEscompSt.Tooltip = ""
        Me.lbEscompSt.UseMnemonic = False
        '
        'edEscompSt
        '
        Me.edEscompSt.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEscompSt.EditValue = ""
        Me.edEscompSt.Enabled = False
        Me.edEscompSt.Location = New System.Drawing.Point(182, 23)
        Me.edEscompSt.Name = "edEscompSt"
        Me.edEscompSt.NTSDbField = ""
        Me.edEscompSt.NTSFormat = "0"
        Me.edEscompSt.NTSForzaVisZoom = False
        Me.edEscompSt.NTSOldValue = ""
        Me.edEscompSt.Properties.Appearance.Options.UseTextOptions = True
        Me.edEscompSt.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEscompSt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEscompSt.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEscompSt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEscompSt.Properties.MaxLength = 65536
        Me.edEscompSt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEscompSt.Size = New System.Drawing.Size(59, 20)
        Me.edEscompSt.TabIndex = 525
        '
        'lbXx_escompst
        '
        Me.lbXx_escompst.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_escompst.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_escompst.Location = New System.Drawing.Point(247, 23)
        Me.lbXx_escompst.Name = "lbXx_escompst"
        Me.lbXx_escompst.NTSDbField = ""
        Me.lbXx_escompst.Size = New System.Drawing.Size(365, 20)
        Me.lbXx_escompst.TabIndex = 526
        Me.lbXx_escompst.Tooltip = ""
        Me.lbXx_escompst.UseMnemonic = False
        '
        'edDatregst
        '
        Me.edDatregst.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatregst.EditValue = ""
        Me.edDatregst.Enabled = False
        Me.edDatregst.Location = New System.Drawing.Point(182, 44)
        Me.edDatregst.Name = "edDatregst"
        Me.edDatregst.NTSDbField = ""
        Me.edDatregst.NTSForzaVisZoom = False
        Me.edDatregst.NTSOldValue = ""
        Me.edDatregst.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatregst.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatregst.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDatregst.Properties.MaxLength = 65536
        Me.edDatregst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatregst.Size = New System.Drawing.Size(89, 20)
        Me.edDatregst.TabIndex = 527
        '
        'lbDatregst
        '
        Me.lbDatregst.AutoSize = True
        Me.lbDatregst.BackColor = System.Drawing.Color.Transparent
        Me.lbDatregst.Enabled = False
        Me.lbDatregst.Location = New System.Drawing.Point(23, 47)
        Me.lbDatregst.Name = "lbDatregst"
        Me.lbDatregst.NTSDbField = ""
        Me.lbDatregst.Size = New System.Drawing.Size(106, 13)
        Me.lbDatregst.TabIndex = 528
        Me.lbDatregst.Text = "Data di registrazione"
        Me.lbDatregst.Tooltip = ""
        Me.lbDatregst.UseMnemonic = False
        '
        'fmRegistrazioniDiStorno
        '
        Me.fmRegistrazioniDiStorno.AllowDrop = True
        Me.fmRegistrazioniDiStorno.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmRegistrazioniDiStorno.Appearance.Options.UseBackColor = True
        Me.fmRegistrazioniDiStorno.Controls.Add(Me.lbDatregst)
        Me.fmRegistrazioniDiStorno.Controls.Add(Me.edDatregst)
        Me.fmRegistrazioniDiStorno.Controls.Add(Me.lbXx_escompst)
        Me.fmRegistrazioniDiStorno.Controls.Add(Me.edEscompSt)
        Me.fmRegistrazioniDiStorno.Controls.Add(Me.lbEscompSt)
        Me.fmRegistrazioniDiStorno.Controls.Add(Me.ckStorno)
        Me.fmRegistrazioniDiStorno.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmRegistrazioniDiStorno.Location = New System.Drawing.Point(19, 83)
        Me.fmRegistrazioniDiStorno.Name = "fmRegistrazioniDiStorno"
        Me.fmRegistrazioniDiStorno.Size = New System.Drawing.Size(670, 71)
        Me.fmRegistrazioniDiStorno.TabIndex = 524
        '
        'lbStatus
        '
        Me.lbStatus.BackColor = System.Drawing.Color.Transparent
        Me.lbStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbStatus.Location = New System.Drawing.Point(16, 421)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.NTSDbField = ""
        Me.lbStatus.Size = New System.Drawing.Size(668, 13)
        Me.lbStatus.TabIndex = 526
        Me.lbStatus.Text = "Pronto"
        Me.lbStatus.Tooltip = ""
        Me.lbStatus.UseMnemonic = False
        '
        'FRMVEPNSX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(709, 447)
        Me.Controls.Add(Me.lbStatus)
        Me.Controls.Add(Me.fmDocumentiDacontabilizzare)
        Me.Controls.Add(Me.fmRegistrazioniDiStorno)
        Me.Controls.Add(Me.lbDatreg)
        Me.Controls.Add(Me.edDatreg)
        Me.Controls.Add(Me.lbXx_escomp)
        Me.Controls.Add(Me.edEscomp)
        Me.Controls.Add(Me.lbEscomp)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FRMVEPNSX"
        Me.Text = "CONTABILIZZAZIONE STANZIAMENTI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEscomp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatreg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmDocumentiDacontabilizzare, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDocumentiDacontabilizzare.ResumeLayout(False)
        Me.fmDocumentiDacontabilizzare.PerformLayout()
        CType(Me.edCodtpbf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmOpzioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmOpzioni.ResumeLayout(False)
        Me.fmOpzioni.PerformLayout()
        CType(Me.ckAnalitica.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckRielab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumerofin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSeriefin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumeroini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerieini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatfin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmSelezioneTipoDocumento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmSelezioneTipoDocumento.ResumeLayout(False)
        Me.fmSelezioneTipoDocumento.PerformLayout()
        CType(Me.ckTipoRkMResicli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckTipoRkBResiforn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckTiporkM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckTiporkB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckStorno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEscompSt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatregst.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmRegistrazioniDiStorno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmRegistrazioniDiStorno.ResumeLayout(False)
        Me.fmRegistrazioniDiStorno.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbElabora As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbIntegr As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents edEscomp As NTSTextBoxNum
    Public WithEvents lbEscomp As NTSLabel
    Public WithEvents lbXx_escomp As NTSLabel
    Public WithEvents lbDatreg As NTSLabel
    Public WithEvents edDatreg As NTSTextBoxData
    Public WithEvents fmDocumentiDacontabilizzare As NTSGroupBox
    Public WithEvents fmRegistrazioniDiStorno As NTSGroupBox
    Public WithEvents lbDatregst As NTSLabel
    Public WithEvents edDatregst As NTSTextBoxData
    Public WithEvents lbXx_escompst As NTSLabel
    Public WithEvents edEscompSt As NTSTextBoxNum
    Public WithEvents lbEscompSt As NTSLabel
    Public WithEvents ckStorno As NTSCheckBox
    Public WithEvents fmSelezioneTipoDocumento As NTSGroupBox
    Public WithEvents ckTiporkB As NTSCheckBox
    Public WithEvents ckTiporkM As NTSCheckBox
    Public WithEvents ckTipoRkBResiforn As NTSCheckBox
    Public WithEvents ckTipoRkMResicli As NTSCheckBox
    Public WithEvents edAnno As NTSTextBoxNum
    Public WithEvents lbAnno As NTSLabel
    Public WithEvents lbDatini As NTSLabel
    Public WithEvents edDatini As NTSTextBoxData
    Public WithEvents lbDatfin As NTSLabel
    Public WithEvents edDatfin As NTSTextBoxData
    Public WithEvents lbSerieini As NTSLabel
    Public WithEvents edSerieini As NTSTextBoxStr
    Public WithEvents lbBarraini As NTSLabel
    Public WithEvents edNumeroini As NTSTextBoxNum
    Public WithEvents edNumerofin As NTSTextBoxNum
    Public WithEvents lbBarrafin As NTSLabel
    Public WithEvents lbSeriefin As NTSLabel
    Public WithEvents edSeriefin As NTSTextBoxStr
    Public WithEvents fmOpzioni As NTSGroupBox
    Public WithEvents ckAnalitica As NTSCheckBox
    Public WithEvents ckRielab As NTSCheckBox
    Public WithEvents lbXx_codtpbf As NTSLabel
    Public WithEvents edCodtpbf As NTSTextBoxNum
    Public WithEvents lbCodtpbf As NTSLabel
    Public WithEvents lbStatus As NTSLabel
End Class
