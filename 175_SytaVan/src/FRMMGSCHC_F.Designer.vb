Partial Class FRMMGSCHC_F
    Inherits FRM__CHIL

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaGriglia As SytaVan.NTSBarButtonItem
    Public WithEvents lbAlmaga As SytaVan.NTSLabel
    Public WithEvents lbAlconto As SytaVan.NTSLabel
    Public WithEvents lbDamaga As SytaVan.NTSLabel
    Public WithEvents lbAldata As SytaVan.NTSLabel
    Public WithEvents lbAgente As SytaVan.NTSLabel
    Public WithEvents lbCausa As SytaVan.NTSLabel
    Public WithEvents lbDaconto As SytaVan.NTSLabel
    Public WithEvents lbDadata As SytaVan.NTSLabel
    Public WithEvents edDadata As SytaVan.NTSTextBoxData
    Public WithEvents edAldata As SytaVan.NTSTextBoxData
    Public WithEvents edSerie As SytaVan.NTSTextBoxStr
    Public WithEvents edAgente As SytaVan.NTSTextBoxNum
    Public WithEvents edCausa As SytaVan.NTSTextBoxNum
    Public WithEvents edAlconto As SytaVan.NTSTextBoxNum
    Public WithEvents edDaconto As SytaVan.NTSTextBoxNum
    Public WithEvents edAlmaga As SytaVan.NTSTextBoxNum
    Public WithEvents edDamaga As SytaVan.NTSTextBoxNum
    Public WithEvents cbTipodoc As SytaVan.NTSComboBox
    Public WithEvents ckTipodoc As SytaVan.NTSCheckBox
    Public WithEvents fmClifor As SytaVan.NTSGroupBox
    Public WithEvents opFornitori As SytaVan.NTSRadioButton
    Public WithEvents opClienti As SytaVan.NTSRadioButton
    Public WithEvents NtsButton1 As SytaVan.NTSButton
    Public WithEvents lbDesagente As SytaVan.NTSLabel
    Public WithEvents lbDescausa As SytaVan.NTSLabel
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents ckSerie As SytaVan.NTSCheckBox

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGSCHC_F))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbStampa = New SytaVan.NTSBarButtonItem
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem
        Me.tlbStampaGriglia = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.ckSerie = New SytaVan.NTSCheckBox
        Me.lbDadata = New SytaVan.NTSLabel
        Me.lbDaconto = New SytaVan.NTSLabel
        Me.lbCausa = New SytaVan.NTSLabel
        Me.lbDesagente = New SytaVan.NTSLabel
        Me.lbAgente = New SytaVan.NTSLabel
        Me.lbDescausa = New SytaVan.NTSLabel
        Me.fmClifor = New SytaVan.NTSGroupBox
        Me.opFornitori = New SytaVan.NTSRadioButton
        Me.opClienti = New SytaVan.NTSRadioButton
        Me.NtsButton1 = New SytaVan.NTSButton
        Me.lbAldata = New SytaVan.NTSLabel
        Me.cbTipodoc = New SytaVan.NTSComboBox
        Me.ckTipodoc = New SytaVan.NTSCheckBox
        Me.edSerie = New SytaVan.NTSTextBoxStr
        Me.lbDamaga = New SytaVan.NTSLabel
        Me.lbAlconto = New SytaVan.NTSLabel
        Me.edAgente = New SytaVan.NTSTextBoxNum
        Me.lbAlmaga = New SytaVan.NTSLabel
        Me.edCausa = New SytaVan.NTSTextBoxNum
        Me.edAldata = New SytaVan.NTSTextBoxData
        Me.edDadata = New SytaVan.NTSTextBoxData
        Me.edDamaga = New SytaVan.NTSTextBoxNum
        Me.edAlconto = New SytaVan.NTSTextBoxNum
        Me.edAlmaga = New SytaVan.NTSTextBoxNum
        Me.edDaconto = New SytaVan.NTSTextBoxNum
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmClifor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmClifor.SuspendLayout()
        CType(Me.opFornitori.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opClienti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipodoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckTipodoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAgente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCausa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAldata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDadata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDamaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAlconto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAlmaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaconto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbStampaGriglia})
        Me.NtsBarManager1.MaxItemId = 8
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaGriglia), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.Id = 0
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "StampaVideo"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.Id = 1
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbStampaGriglia
        '
        Me.tlbStampaGriglia.Caption = "Stampa su griglia"
        Me.tlbStampaGriglia.Glyph = CType(resources.GetObject("tlbStampaGriglia.Glyph"), System.Drawing.Image)
        Me.tlbStampaGriglia.Id = 7
        Me.tlbStampaGriglia.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F11)
        Me.tlbStampaGriglia.Name = "tlbStampaGriglia"
        Me.tlbStampaGriglia.Visible = True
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
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 5
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta Stampante"
        Me.tlbImpostaStampante.Id = 6
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 2
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 3
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'ckSerie
        '
        Me.ckSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckSerie.Location = New System.Drawing.Point(354, 106)
        Me.ckSerie.Name = "ckSerie"
        Me.ckSerie.NTSCheckValue = "S"
        Me.ckSerie.NTSUnCheckValue = "N"
        Me.ckSerie.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckSerie.Properties.Appearance.Options.UseBackColor = True
        Me.ckSerie.Properties.Caption = "Serie"
        Me.ckSerie.Size = New System.Drawing.Size(45, 19)
        Me.ckSerie.TabIndex = 42
        '
        'lbDadata
        '
        Me.lbDadata.AutoSize = True
        Me.lbDadata.BackColor = System.Drawing.Color.Transparent
        Me.lbDadata.Location = New System.Drawing.Point(13, 42)
        Me.lbDadata.Name = "lbDadata"
        Me.lbDadata.NTSDbField = ""
        Me.lbDadata.Size = New System.Drawing.Size(55, 13)
        Me.lbDadata.TabIndex = 0
        Me.lbDadata.Text = "Dalla data"
        Me.lbDadata.Tooltip = ""
        Me.lbDadata.UseMnemonic = False
        '
        'lbDaconto
        '
        Me.lbDaconto.AutoSize = True
        Me.lbDaconto.BackColor = System.Drawing.Color.Transparent
        Me.lbDaconto.Location = New System.Drawing.Point(12, 86)
        Me.lbDaconto.Name = "lbDaconto"
        Me.lbDaconto.NTSDbField = ""
        Me.lbDaconto.Size = New System.Drawing.Size(52, 13)
        Me.lbDaconto.TabIndex = 1
        Me.lbDaconto.Text = "Dal conto"
        Me.lbDaconto.Tooltip = ""
        Me.lbDaconto.UseMnemonic = False
        '
        'lbCausa
        '
        Me.lbCausa.AutoSize = True
        Me.lbCausa.BackColor = System.Drawing.Color.Transparent
        Me.lbCausa.Location = New System.Drawing.Point(13, 130)
        Me.lbCausa.Name = "lbCausa"
        Me.lbCausa.NTSDbField = ""
        Me.lbCausa.Size = New System.Drawing.Size(45, 13)
        Me.lbCausa.TabIndex = 2
        Me.lbCausa.Text = "Causale"
        Me.lbCausa.Tooltip = ""
        Me.lbCausa.UseMnemonic = False
        '
        'lbDesagente
        '
        Me.lbDesagente.BackColor = System.Drawing.Color.Transparent
        Me.lbDesagente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesagente.Location = New System.Drawing.Point(230, 151)
        Me.lbDesagente.Name = "lbDesagente"
        Me.lbDesagente.NTSDbField = ""
        Me.lbDesagente.Size = New System.Drawing.Size(302, 20)
        Me.lbDesagente.TabIndex = 31
        Me.lbDesagente.Tooltip = ""
        Me.lbDesagente.UseMnemonic = False
        '
        'lbAgente
        '
        Me.lbAgente.AutoSize = True
        Me.lbAgente.BackColor = System.Drawing.Color.Transparent
        Me.lbAgente.Location = New System.Drawing.Point(13, 152)
        Me.lbAgente.Name = "lbAgente"
        Me.lbAgente.NTSDbField = ""
        Me.lbAgente.Size = New System.Drawing.Size(42, 13)
        Me.lbAgente.TabIndex = 3
        Me.lbAgente.Text = "Agente"
        Me.lbAgente.Tooltip = ""
        Me.lbAgente.UseMnemonic = False
        '
        'lbDescausa
        '
        Me.lbDescausa.BackColor = System.Drawing.Color.Transparent
        Me.lbDescausa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescausa.Location = New System.Drawing.Point(230, 127)
        Me.lbDescausa.Name = "lbDescausa"
        Me.lbDescausa.NTSDbField = ""
        Me.lbDescausa.Size = New System.Drawing.Size(302, 20)
        Me.lbDescausa.TabIndex = 30
        Me.lbDescausa.Tooltip = ""
        Me.lbDescausa.UseMnemonic = False
        '
        'fmClifor
        '
        Me.fmClifor.AllowDrop = True
        Me.fmClifor.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmClifor.Appearance.Options.UseBackColor = True
        Me.fmClifor.Controls.Add(Me.opFornitori)
        Me.fmClifor.Controls.Add(Me.opClienti)
        Me.fmClifor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.fmClifor.Location = New System.Drawing.Point(15, 182)
        Me.fmClifor.Name = "fmClifor"
        Me.fmClifor.ShowCaption = False
        Me.fmClifor.Size = New System.Drawing.Size(135, 49)
        Me.fmClifor.TabIndex = 29
        '
        'opFornitori
        '
        Me.opFornitori.Cursor = System.Windows.Forms.Cursors.Default
        Me.opFornitori.Location = New System.Drawing.Point(14, 25)
        Me.opFornitori.Name = "opFornitori"
        Me.opFornitori.NTSCheckValue = "S"
        Me.opFornitori.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opFornitori.Properties.Appearance.Options.UseBackColor = True
        Me.opFornitori.Properties.Caption = "Fornitori"
        Me.opFornitori.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.opFornitori.Size = New System.Drawing.Size(77, 19)
        Me.opFornitori.TabIndex = 1
        '
        'opClienti
        '
        Me.opClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.opClienti.EditValue = True
        Me.opClienti.Location = New System.Drawing.Point(14, 5)
        Me.opClienti.Name = "opClienti"
        Me.opClienti.NTSCheckValue = "S"
        Me.opClienti.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opClienti.Properties.Appearance.Options.UseBackColor = True
        Me.opClienti.Properties.Caption = "Clienti"
        Me.opClienti.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.opClienti.Size = New System.Drawing.Size(77, 19)
        Me.opClienti.TabIndex = 0
        '
        'NtsButton1
        '
        Me.NtsButton1.ImageText = ""
        Me.NtsButton1.Location = New System.Drawing.Point(170, 208)
        Me.NtsButton1.Name = "NtsButton1"
        Me.NtsButton1.Size = New System.Drawing.Size(167, 23)
        Me.NtsButton1.TabIndex = 28
        Me.NtsButton1.Text = "Seleziona articoli"
        '
        'lbAldata
        '
        Me.lbAldata.AutoSize = True
        Me.lbAldata.BackColor = System.Drawing.Color.Transparent
        Me.lbAldata.Location = New System.Drawing.Point(351, 42)
        Me.lbAldata.Name = "lbAldata"
        Me.lbAldata.NTSDbField = ""
        Me.lbAldata.Size = New System.Drawing.Size(48, 13)
        Me.lbAldata.TabIndex = 6
        Me.lbAldata.Text = "alla data"
        Me.lbAldata.Tooltip = ""
        Me.lbAldata.UseMnemonic = False
        '
        'cbTipodoc
        '
        Me.cbTipodoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipodoc.DataSource = Nothing
        Me.cbTipodoc.DisplayMember = ""
        Me.cbTipodoc.Enabled = False
        Me.cbTipodoc.Location = New System.Drawing.Point(170, 105)
        Me.cbTipodoc.Name = "cbTipodoc"
        Me.cbTipodoc.NTSDbField = ""
        Me.cbTipodoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipodoc.Properties.DropDownRows = 30
        Me.cbTipodoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTipodoc.SelectedValue = ""
        Me.cbTipodoc.Size = New System.Drawing.Size(167, 20)
        Me.cbTipodoc.TabIndex = 27
        Me.cbTipodoc.ValueMember = ""
        '
        'ckTipodoc
        '
        Me.ckTipodoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckTipodoc.Location = New System.Drawing.Point(16, 106)
        Me.ckTipodoc.Name = "ckTipodoc"
        Me.ckTipodoc.NTSCheckValue = "S"
        Me.ckTipodoc.NTSUnCheckValue = "N"
        Me.ckTipodoc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTipodoc.Properties.Appearance.Options.UseBackColor = True
        Me.ckTipodoc.Properties.Caption = "Tipo documento"
        Me.ckTipodoc.Size = New System.Drawing.Size(107, 19)
        Me.ckTipodoc.TabIndex = 26
        '
        'edSerie
        '
        Me.edSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerie.Location = New System.Drawing.Point(432, 105)
        Me.edSerie.Name = "edSerie"
        Me.edSerie.NTSDbField = ""
        Me.edSerie.NTSForzaVisZoom = False
        Me.edSerie.NTSOldValue = ""
        Me.edSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSerie.Properties.MaxLength = 65536
        Me.edSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerie.Size = New System.Drawing.Size(45, 20)
        Me.edSerie.TabIndex = 25
        '
        'lbDamaga
        '
        Me.lbDamaga.AutoSize = True
        Me.lbDamaga.BackColor = System.Drawing.Color.Transparent
        Me.lbDamaga.Location = New System.Drawing.Point(13, 64)
        Me.lbDamaga.Name = "lbDamaga"
        Me.lbDamaga.NTSDbField = ""
        Me.lbDamaga.Size = New System.Drawing.Size(75, 13)
        Me.lbDamaga.TabIndex = 9
        Me.lbDamaga.Text = "Dal magazzino"
        Me.lbDamaga.Tooltip = ""
        Me.lbDamaga.UseMnemonic = False
        '
        'lbAlconto
        '
        Me.lbAlconto.AutoSize = True
        Me.lbAlconto.BackColor = System.Drawing.Color.Transparent
        Me.lbAlconto.Location = New System.Drawing.Point(351, 86)
        Me.lbAlconto.Name = "lbAlconto"
        Me.lbAlconto.NTSDbField = ""
        Me.lbAlconto.Size = New System.Drawing.Size(45, 13)
        Me.lbAlconto.TabIndex = 11
        Me.lbAlconto.Text = "al conto"
        Me.lbAlconto.Tooltip = ""
        Me.lbAlconto.UseMnemonic = False
        '
        'edAgente
        '
        Me.edAgente.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAgente.EditValue = "0"
        Me.edAgente.Location = New System.Drawing.Point(170, 149)
        Me.edAgente.Name = "edAgente"
        Me.edAgente.NTSDbField = ""
        Me.edAgente.NTSFormat = "0"
        Me.edAgente.NTSForzaVisZoom = False
        Me.edAgente.NTSOldValue = ""
        Me.edAgente.Properties.Appearance.Options.UseTextOptions = True
        Me.edAgente.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAgente.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAgente.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAgente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAgente.Properties.MaxLength = 65536
        Me.edAgente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAgente.Size = New System.Drawing.Size(54, 20)
        Me.edAgente.TabIndex = 22
        '
        'lbAlmaga
        '
        Me.lbAlmaga.AutoSize = True
        Me.lbAlmaga.BackColor = System.Drawing.Color.Transparent
        Me.lbAlmaga.Location = New System.Drawing.Point(351, 64)
        Me.lbAlmaga.Name = "lbAlmaga"
        Me.lbAlmaga.NTSDbField = ""
        Me.lbAlmaga.Size = New System.Drawing.Size(68, 13)
        Me.lbAlmaga.TabIndex = 12
        Me.lbAlmaga.Text = "al magazzino"
        Me.lbAlmaga.Tooltip = ""
        Me.lbAlmaga.UseMnemonic = False
        '
        'edCausa
        '
        Me.edCausa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCausa.EditValue = "0"
        Me.edCausa.Location = New System.Drawing.Point(170, 127)
        Me.edCausa.Name = "edCausa"
        Me.edCausa.NTSDbField = ""
        Me.edCausa.NTSFormat = "0"
        Me.edCausa.NTSForzaVisZoom = False
        Me.edCausa.NTSOldValue = ""
        Me.edCausa.Properties.Appearance.Options.UseTextOptions = True
        Me.edCausa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCausa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCausa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCausa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCausa.Properties.MaxLength = 65536
        Me.edCausa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCausa.Size = New System.Drawing.Size(54, 20)
        Me.edCausa.TabIndex = 21
        '
        'edAldata
        '
        Me.edAldata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAldata.Location = New System.Drawing.Point(432, 39)
        Me.edAldata.Name = "edAldata"
        Me.edAldata.NTSDbField = ""
        Me.edAldata.NTSForzaVisZoom = False
        Me.edAldata.NTSOldValue = ""
        Me.edAldata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAldata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAldata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAldata.Properties.MaxLength = 65536
        Me.edAldata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAldata.Size = New System.Drawing.Size(100, 20)
        Me.edAldata.TabIndex = 13
        '
        'edDadata
        '
        Me.edDadata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDadata.Location = New System.Drawing.Point(170, 39)
        Me.edDadata.Name = "edDadata"
        Me.edDadata.NTSDbField = ""
        Me.edDadata.NTSForzaVisZoom = False
        Me.edDadata.NTSOldValue = ""
        Me.edDadata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDadata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDadata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDadata.Properties.MaxLength = 65536
        Me.edDadata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDadata.Size = New System.Drawing.Size(100, 20)
        Me.edDadata.TabIndex = 14
        '
        'edDamaga
        '
        Me.edDamaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDamaga.EditValue = "0"
        Me.edDamaga.Location = New System.Drawing.Point(170, 61)
        Me.edDamaga.Name = "edDamaga"
        Me.edDamaga.NTSDbField = ""
        Me.edDamaga.NTSFormat = "0"
        Me.edDamaga.NTSForzaVisZoom = False
        Me.edDamaga.NTSOldValue = ""
        Me.edDamaga.Properties.Appearance.Options.UseTextOptions = True
        Me.edDamaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDamaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDamaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDamaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDamaga.Properties.MaxLength = 65536
        Me.edDamaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDamaga.Size = New System.Drawing.Size(54, 20)
        Me.edDamaga.TabIndex = 15
        '
        'edAlconto
        '
        Me.edAlconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAlconto.EditValue = "999999999"
        Me.edAlconto.Location = New System.Drawing.Point(432, 83)
        Me.edAlconto.Name = "edAlconto"
        Me.edAlconto.NTSDbField = ""
        Me.edAlconto.NTSFormat = "0"
        Me.edAlconto.NTSForzaVisZoom = False
        Me.edAlconto.NTSOldValue = "999999999"
        Me.edAlconto.Properties.Appearance.Options.UseTextOptions = True
        Me.edAlconto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAlconto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAlconto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAlconto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAlconto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAlconto.Size = New System.Drawing.Size(100, 20)
        Me.edAlconto.TabIndex = 18
        '
        'edAlmaga
        '
        Me.edAlmaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAlmaga.EditValue = "9999"
        Me.edAlmaga.Location = New System.Drawing.Point(432, 61)
        Me.edAlmaga.Name = "edAlmaga"
        Me.edAlmaga.NTSDbField = ""
        Me.edAlmaga.NTSFormat = "0"
        Me.edAlmaga.NTSForzaVisZoom = False
        Me.edAlmaga.NTSOldValue = "9999"
        Me.edAlmaga.Properties.Appearance.Options.UseTextOptions = True
        Me.edAlmaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAlmaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAlmaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAlmaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAlmaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAlmaga.Size = New System.Drawing.Size(54, 20)
        Me.edAlmaga.TabIndex = 16
        '
        'edDaconto
        '
        Me.edDaconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaconto.EditValue = "0"
        Me.edDaconto.Location = New System.Drawing.Point(170, 83)
        Me.edDaconto.Name = "edDaconto"
        Me.edDaconto.NTSDbField = ""
        Me.edDaconto.NTSFormat = "0"
        Me.edDaconto.NTSForzaVisZoom = False
        Me.edDaconto.NTSOldValue = ""
        Me.edDaconto.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaconto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaconto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaconto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaconto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDaconto.Properties.MaxLength = 65536
        Me.edDaconto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaconto.Size = New System.Drawing.Size(100, 20)
        Me.edDaconto.TabIndex = 17
        '
        'FRMMGSCHC_F
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(549, 243)
        Me.Controls.Add(Me.ckSerie)
        Me.Controls.Add(Me.lbDadata)
        Me.Controls.Add(Me.edDadata)
        Me.Controls.Add(Me.edDaconto)
        Me.Controls.Add(Me.lbDaconto)
        Me.Controls.Add(Me.edAlmaga)
        Me.Controls.Add(Me.edAlconto)
        Me.Controls.Add(Me.lbCausa)
        Me.Controls.Add(Me.edDamaga)
        Me.Controls.Add(Me.lbDesagente)
        Me.Controls.Add(Me.lbAgente)
        Me.Controls.Add(Me.lbDescausa)
        Me.Controls.Add(Me.edAldata)
        Me.Controls.Add(Me.edCausa)
        Me.Controls.Add(Me.fmClifor)
        Me.Controls.Add(Me.lbAlmaga)
        Me.Controls.Add(Me.edAgente)
        Me.Controls.Add(Me.NtsButton1)
        Me.Controls.Add(Me.lbAlconto)
        Me.Controls.Add(Me.lbAldata)
        Me.Controls.Add(Me.cbTipodoc)
        Me.Controls.Add(Me.ckTipodoc)
        Me.Controls.Add(Me.lbDamaga)
        Me.Controls.Add(Me.edSerie)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMMGSCHC_F"
        Me.Text = "STAMPA/VISUALIZZAZIONE SCHEDE CLIENTI/FORNITORI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmClifor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmClifor.ResumeLayout(False)
        Me.fmClifor.PerformLayout()
        CType(Me.opFornitori.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opClienti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipodoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckTipodoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAgente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCausa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAldata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDadata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDamaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAlconto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAlmaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaconto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
