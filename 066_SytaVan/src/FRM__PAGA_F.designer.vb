Partial Class FRM__PAGA_F
    Inherits FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM__PAGA_F))
        Me.edTb_codpaga = New SytaVan.NTSTextBoxNum
        Me.lbTb_codpaga = New SytaVan.NTSLabel
        Me.lbTb_despaga = New SytaVan.NTSLabel
        Me.edTb_numrate = New SytaVan.NTSTextBoxNum
        Me.lbTb_numrate = New SytaVan.NTSLabel
        Me.edTb_gioiniz = New SytaVan.NTSTextBoxNum
        Me.edTb_gioperi = New SytaVan.NTSTextBoxNum
        Me.edTb_gioiniz2 = New SytaVan.NTSTextBoxNum
        Me.lbTb_gioiniz = New SytaVan.NTSLabel
        Me.lbTb_gioperi = New SytaVan.NTSLabel
        Me.lbTb_scopaga = New SytaVan.NTSLabel
        Me.lbTb_speinca = New SytaVan.NTSLabel
        Me.edTb_scopaga = New SytaVan.NTSTextBoxNum
        Me.edTb_speinca = New SytaVan.NTSTextBoxNum
        Me.lbTb_concassp = New SytaVan.NTSLabel
        Me.edTb_concassp = New SytaVan.NTSTextBoxNum
        Me.lbXx_concassp = New SytaVan.NTSLabel
        Me.lbTb_datafdec = New SytaVan.NTSLabel
        Me.cbTb_tippaga = New SytaVan.NTSComboBox
        Me.cbTb_decpaga = New SytaVan.NTSComboBox
        Me.edTb_datafdec = New SytaVan.NTSTextBoxData
        Me.edTb_despaga = New SytaVan.NTSTextBoxStr
        Me.ckTb_shiftm = New SytaVan.NTSCheckBox
        Me.lbTb_mesees = New SytaVan.NTSLabel
        Me.edTb_mesees1 = New SytaVan.NTSTextBoxNum
        Me.edTb_mesees2 = New SytaVan.NTSTextBoxNum
        Me.cbTb_prirata = New SytaVan.NTSComboBox
        Me.lbTb_giofiss = New SytaVan.NTSLabel
        Me.edTb_giofiss = New SytaVan.NTSTextBoxNum
        Me.fmCondPart = New SytaVan.NTSGroupBox
        Me.cbTb_tipp_6 = New SytaVan.NTSComboBox
        Me.cbTb_tipp_5 = New SytaVan.NTSComboBox
        Me.cbTb_tipp_4 = New SytaVan.NTSComboBox
        Me.cbTb_tipp_3 = New SytaVan.NTSComboBox
        Me.cbTb_tipp_2 = New SytaVan.NTSComboBox
        Me.cbTb_tipp_1 = New SytaVan.NTSComboBox
        Me.cbTb_base_6 = New SytaVan.NTSComboBox
        Me.cbTb_base_5 = New SytaVan.NTSComboBox
        Me.cbTb_base_4 = New SytaVan.NTSComboBox
        Me.cbTb_base_3 = New SytaVan.NTSComboBox
        Me.cbTb_base_2 = New SytaVan.NTSComboBox
        Me.lbDescrPart = New SytaVan.NTSLabel
        Me.edTb_desp_6 = New SytaVan.NTSTextBoxStr
        Me.lbGG = New SytaVan.NTSLabel
        Me.edTb_desp_5 = New SytaVan.NTSTextBoxStr
        Me.edTb_giorni_6 = New SytaVan.NTSTextBoxNum
        Me.edTb_desp_4 = New SytaVan.NTSTextBoxStr
        Me.edTb_giorni_5 = New SytaVan.NTSTextBoxNum
        Me.edTb_desp_3 = New SytaVan.NTSTextBoxStr
        Me.lbBaseQuota = New SytaVan.NTSLabel
        Me.edTb_desp_2 = New SytaVan.NTSTextBoxStr
        Me.edTb_giorni_4 = New SytaVan.NTSTextBoxNum
        Me.edTb_desp_1 = New SytaVan.NTSTextBoxStr
        Me.cbTb_base_1 = New SytaVan.NTSComboBox
        Me.edTb_giorni_3 = New SytaVan.NTSTextBoxNum
        Me.lbQuota = New SytaVan.NTSLabel
        Me.edTb_giorni_2 = New SytaVan.NTSTextBoxNum
        Me.lbTipo = New SytaVan.NTSLabel
        Me.edTb_giorni_1 = New SytaVan.NTSTextBoxNum
        Me.edTb_quota_6 = New SytaVan.NTSTextBoxNum
        Me.edTb_quota_5 = New SytaVan.NTSTextBoxNum
        Me.lbRata = New SytaVan.NTSLabel
        Me.edTb_quota_4 = New SytaVan.NTSTextBoxNum
        Me.lbSei = New SytaVan.NTSLabel
        Me.edTb_quota_3 = New SytaVan.NTSTextBoxNum
        Me.lbCinque = New SytaVan.NTSLabel
        Me.edTb_quota_2 = New SytaVan.NTSTextBoxNum
        Me.edTb_quota_1 = New SytaVan.NTSTextBoxNum
        Me.lbQuattro = New SytaVan.NTSLabel
        Me.lbTre = New SytaVan.NTSLabel
        Me.lbDue = New SytaVan.NTSLabel
        Me.lbUno = New SytaVan.NTSLabel
        Me.ckTb_flcondp = New SytaVan.NTSCheckBox
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbPrimo = New SytaVan.NTSBarButtonItem
        Me.tlbPrecedente = New SytaVan.NTSBarButtonItem
        Me.tlbSuccessivo = New SytaVan.NTSBarButtonItem
        Me.tlbUltimo = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbDesLingua = New SytaVan.NTSBarButtonItem
        Me.tlbCalcolaScadenze = New SytaVan.NTSBarButtonItem
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem
        Me.tlbStampa = New SytaVan.NTSBarButtonItem
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.lbTb_tippaga = New SytaVan.NTSLabel
        Me.lbTb_decpaga = New SytaVan.NTSLabel
        Me.lbTb_prirata = New SytaVan.NTSLabel
        Me.cbTb_ggcalend = New SytaVan.NTSComboBox
        Me.lbTb_ggcalend = New SytaVan.NTSLabel
        Me.tlbDuplica = New SytaVan.NTSBarButtonItem
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_codpaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_numrate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_gioiniz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_gioperi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_gioiniz2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_scopaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_speinca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_concassp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_tippaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_decpaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_datafdec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_despaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckTb_shiftm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_mesees1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_mesees2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_prirata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_giofiss.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmCondPart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmCondPart.SuspendLayout()
        CType(Me.cbTb_tipp_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_tipp_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_tipp_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_tipp_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_tipp_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_tipp_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_base_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_base_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_base_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_base_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_base_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_desp_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_desp_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_giorni_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_desp_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_giorni_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_desp_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_desp_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_giorni_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_desp_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_base_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_giorni_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_giorni_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_giorni_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_quota_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_quota_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_quota_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_quota_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_quota_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_quota_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckTb_flcondp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_ggcalend.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'edTb_codpaga
        '
        Me.edTb_codpaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_codpaga.EditValue = "0"
        Me.edTb_codpaga.Location = New System.Drawing.Point(139, 33)
        Me.edTb_codpaga.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.edTb_codpaga.Name = "edTb_codpaga"
        Me.edTb_codpaga.NTSDbField = ""
        Me.edTb_codpaga.NTSFormat = "0"
        Me.edTb_codpaga.NTSForzaVisZoom = False
        Me.edTb_codpaga.NTSOldValue = ""
        Me.edTb_codpaga.Properties.Appearance.BackColor = System.Drawing.Color.LightYellow
        Me.edTb_codpaga.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_codpaga.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_codpaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_codpaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_codpaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_codpaga.Properties.AutoHeight = False
        Me.edTb_codpaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_codpaga.Properties.MaxLength = 65536
        Me.edTb_codpaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_codpaga.Size = New System.Drawing.Size(48, 20)
        Me.edTb_codpaga.TabIndex = 0
        '
        'lbTb_codpaga
        '
        Me.lbTb_codpaga.AutoSize = True
        Me.lbTb_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_codpaga.Location = New System.Drawing.Point(10, 36)
        Me.lbTb_codpaga.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.lbTb_codpaga.Name = "lbTb_codpaga"
        Me.lbTb_codpaga.NTSDbField = ""
        Me.lbTb_codpaga.Size = New System.Drawing.Size(96, 13)
        Me.lbTb_codpaga.TabIndex = 9
        Me.lbTb_codpaga.Text = "Codice pagamento"
        Me.lbTb_codpaga.Tooltip = ""
        Me.lbTb_codpaga.UseMnemonic = False
        '
        'lbTb_despaga
        '
        Me.lbTb_despaga.AutoSize = True
        Me.lbTb_despaga.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_despaga.Location = New System.Drawing.Point(10, 58)
        Me.lbTb_despaga.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.lbTb_despaga.Name = "lbTb_despaga"
        Me.lbTb_despaga.NTSDbField = ""
        Me.lbTb_despaga.Size = New System.Drawing.Size(61, 13)
        Me.lbTb_despaga.TabIndex = 10
        Me.lbTb_despaga.Text = "Descrizione"
        Me.lbTb_despaga.Tooltip = ""
        Me.lbTb_despaga.UseMnemonic = False
        '
        'edTb_numrate
        '
        Me.edTb_numrate.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_numrate.EditValue = "0"
        Me.edTb_numrate.Location = New System.Drawing.Point(139, 143)
        Me.edTb_numrate.Name = "edTb_numrate"
        Me.edTb_numrate.NTSDbField = ""
        Me.edTb_numrate.NTSFormat = "0"
        Me.edTb_numrate.NTSForzaVisZoom = False
        Me.edTb_numrate.NTSOldValue = ""
        Me.edTb_numrate.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_numrate.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_numrate.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_numrate.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_numrate.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_numrate.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_numrate.Properties.AutoHeight = False
        Me.edTb_numrate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_numrate.Properties.MaxLength = 65536
        Me.edTb_numrate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_numrate.Size = New System.Drawing.Size(39, 20)
        Me.edTb_numrate.TabIndex = 5
        '
        'lbTb_numrate
        '
        Me.lbTb_numrate.AutoSize = True
        Me.lbTb_numrate.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_numrate.Location = New System.Drawing.Point(10, 145)
        Me.lbTb_numrate.Name = "lbTb_numrate"
        Me.lbTb_numrate.NTSDbField = ""
        Me.lbTb_numrate.Size = New System.Drawing.Size(67, 13)
        Me.lbTb_numrate.TabIndex = 11
        Me.lbTb_numrate.Text = "Numero rate"
        Me.lbTb_numrate.Tooltip = ""
        Me.lbTb_numrate.UseMnemonic = False
        '
        'edTb_gioiniz
        '
        Me.edTb_gioiniz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_gioiniz.EditValue = "0"
        Me.edTb_gioiniz.Location = New System.Drawing.Point(139, 165)
        Me.edTb_gioiniz.Name = "edTb_gioiniz"
        Me.edTb_gioiniz.NTSDbField = ""
        Me.edTb_gioiniz.NTSFormat = "0"
        Me.edTb_gioiniz.NTSForzaVisZoom = False
        Me.edTb_gioiniz.NTSOldValue = ""
        Me.edTb_gioiniz.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_gioiniz.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_gioiniz.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_gioiniz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_gioiniz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_gioiniz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_gioiniz.Properties.AutoHeight = False
        Me.edTb_gioiniz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_gioiniz.Properties.MaxLength = 65536
        Me.edTb_gioiniz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_gioiniz.Size = New System.Drawing.Size(39, 20)
        Me.edTb_gioiniz.TabIndex = 6
        '
        'edTb_gioperi
        '
        Me.edTb_gioperi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_gioperi.EditValue = "0"
        Me.edTb_gioperi.Location = New System.Drawing.Point(289, 165)
        Me.edTb_gioperi.Name = "edTb_gioperi"
        Me.edTb_gioperi.NTSDbField = ""
        Me.edTb_gioperi.NTSFormat = "0"
        Me.edTb_gioperi.NTSForzaVisZoom = False
        Me.edTb_gioperi.NTSOldValue = ""
        Me.edTb_gioperi.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_gioperi.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_gioperi.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_gioperi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_gioperi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_gioperi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_gioperi.Properties.AutoHeight = False
        Me.edTb_gioperi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_gioperi.Properties.MaxLength = 65536
        Me.edTb_gioperi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_gioperi.Size = New System.Drawing.Size(39, 20)
        Me.edTb_gioperi.TabIndex = 7
        '
        'edTb_gioiniz2
        '
        Me.edTb_gioiniz2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_gioiniz2.EditValue = "0"
        Me.edTb_gioiniz2.Location = New System.Drawing.Point(184, 165)
        Me.edTb_gioiniz2.Name = "edTb_gioiniz2"
        Me.edTb_gioiniz2.NTSDbField = ""
        Me.edTb_gioiniz2.NTSFormat = "0"
        Me.edTb_gioiniz2.NTSForzaVisZoom = False
        Me.edTb_gioiniz2.NTSOldValue = ""
        Me.edTb_gioiniz2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_gioiniz2.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_gioiniz2.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_gioiniz2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_gioiniz2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_gioiniz2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_gioiniz2.Properties.AutoHeight = False
        Me.edTb_gioiniz2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_gioiniz2.Properties.MaxLength = 65536
        Me.edTb_gioiniz2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_gioiniz2.Size = New System.Drawing.Size(39, 20)
        Me.edTb_gioiniz2.TabIndex = 8
        '
        'lbTb_gioiniz
        '
        Me.lbTb_gioiniz.AutoSize = True
        Me.lbTb_gioiniz.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_gioiniz.Location = New System.Drawing.Point(10, 168)
        Me.lbTb_gioiniz.Name = "lbTb_gioiniz"
        Me.lbTb_gioiniz.NTSDbField = ""
        Me.lbTb_gioiniz.Size = New System.Drawing.Size(122, 13)
        Me.lbTb_gioiniz.TabIndex = 12
        Me.lbTb_gioiniz.Text = "Decorrenza 1° e 2° rata"
        Me.lbTb_gioiniz.Tooltip = ""
        Me.lbTb_gioiniz.UseMnemonic = False
        '
        'lbTb_gioperi
        '
        Me.lbTb_gioperi.AutoSize = True
        Me.lbTb_gioperi.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_gioperi.Location = New System.Drawing.Point(227, 168)
        Me.lbTb_gioperi.Name = "lbTb_gioperi"
        Me.lbTb_gioperi.NTSDbField = ""
        Me.lbTb_gioperi.Size = New System.Drawing.Size(56, 13)
        Me.lbTb_gioperi.TabIndex = 15
        Me.lbTb_gioperi.Text = "Periodicità"
        Me.lbTb_gioperi.Tooltip = ""
        Me.lbTb_gioperi.UseMnemonic = False
        '
        'lbTb_scopaga
        '
        Me.lbTb_scopaga.AutoSize = True
        Me.lbTb_scopaga.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_scopaga.Location = New System.Drawing.Point(336, 168)
        Me.lbTb_scopaga.Name = "lbTb_scopaga"
        Me.lbTb_scopaga.NTSDbField = ""
        Me.lbTb_scopaga.Size = New System.Drawing.Size(79, 13)
        Me.lbTb_scopaga.TabIndex = 16
        Me.lbTb_scopaga.Text = "Sconto pagam."
        Me.lbTb_scopaga.Tooltip = ""
        Me.lbTb_scopaga.UseMnemonic = False
        '
        'lbTb_speinca
        '
        Me.lbTb_speinca.AutoSize = True
        Me.lbTb_speinca.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_speinca.Location = New System.Drawing.Point(469, 168)
        Me.lbTb_speinca.Name = "lbTb_speinca"
        Me.lbTb_speinca.NTSDbField = ""
        Me.lbTb_speinca.Size = New System.Drawing.Size(74, 13)
        Me.lbTb_speinca.TabIndex = 17
        Me.lbTb_speinca.Text = "Spese incasso"
        Me.lbTb_speinca.Tooltip = ""
        Me.lbTb_speinca.UseMnemonic = False
        '
        'edTb_scopaga
        '
        Me.edTb_scopaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_scopaga.EditValue = "0"
        Me.edTb_scopaga.Location = New System.Drawing.Point(419, 165)
        Me.edTb_scopaga.Name = "edTb_scopaga"
        Me.edTb_scopaga.NTSDbField = ""
        Me.edTb_scopaga.NTSFormat = "0"
        Me.edTb_scopaga.NTSForzaVisZoom = False
        Me.edTb_scopaga.NTSOldValue = ""
        Me.edTb_scopaga.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_scopaga.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_scopaga.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_scopaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_scopaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_scopaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_scopaga.Properties.AutoHeight = False
        Me.edTb_scopaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_scopaga.Properties.MaxLength = 65536
        Me.edTb_scopaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_scopaga.Size = New System.Drawing.Size(39, 20)
        Me.edTb_scopaga.TabIndex = 14
        '
        'edTb_speinca
        '
        Me.edTb_speinca.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_speinca.EditValue = "0"
        Me.edTb_speinca.Location = New System.Drawing.Point(549, 165)
        Me.edTb_speinca.Name = "edTb_speinca"
        Me.edTb_speinca.NTSDbField = ""
        Me.edTb_speinca.NTSFormat = "0"
        Me.edTb_speinca.NTSForzaVisZoom = False
        Me.edTb_speinca.NTSOldValue = ""
        Me.edTb_speinca.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_speinca.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_speinca.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_speinca.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_speinca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_speinca.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_speinca.Properties.AutoHeight = False
        Me.edTb_speinca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_speinca.Properties.MaxLength = 65536
        Me.edTb_speinca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_speinca.Size = New System.Drawing.Size(84, 20)
        Me.edTb_speinca.TabIndex = 15
        '
        'lbTb_concassp
        '
        Me.lbTb_concassp.AutoSize = True
        Me.lbTb_concassp.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_concassp.Location = New System.Drawing.Point(10, 190)
        Me.lbTb_concassp.Name = "lbTb_concassp"
        Me.lbTb_concassp.NTSDbField = ""
        Me.lbTb_concassp.Size = New System.Drawing.Size(253, 13)
        Me.lbTb_concassp.TabIndex = 14
        Me.lbTb_concassp.Text = "Contropartita vendite/acquisti per contabilizzazione"
        Me.lbTb_concassp.Tooltip = ""
        Me.lbTb_concassp.UseMnemonic = False
        '
        'edTb_concassp
        '
        Me.edTb_concassp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_concassp.EditValue = "0"
        Me.edTb_concassp.Location = New System.Drawing.Point(289, 187)
        Me.edTb_concassp.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.edTb_concassp.Name = "edTb_concassp"
        Me.edTb_concassp.NTSDbField = ""
        Me.edTb_concassp.NTSFormat = "0"
        Me.edTb_concassp.NTSForzaVisZoom = False
        Me.edTb_concassp.NTSOldValue = ""
        Me.edTb_concassp.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_concassp.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_concassp.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_concassp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_concassp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_concassp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_concassp.Properties.AutoHeight = False
        Me.edTb_concassp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_concassp.Properties.MaxLength = 65536
        Me.edTb_concassp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_concassp.Size = New System.Drawing.Size(54, 20)
        Me.edTb_concassp.TabIndex = 16
        '
        'lbXx_concassp
        '
        Me.lbXx_concassp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_concassp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_concassp.Location = New System.Drawing.Point(349, 187)
        Me.lbXx_concassp.Name = "lbXx_concassp"
        Me.lbXx_concassp.NTSDbField = ""
        Me.lbXx_concassp.Size = New System.Drawing.Size(284, 20)
        Me.lbXx_concassp.TabIndex = 18
        Me.lbXx_concassp.Text = "*********"
        Me.lbXx_concassp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_concassp.Tooltip = ""
        Me.lbXx_concassp.UseMnemonic = False
        '
        'lbTb_datafdec
        '
        Me.lbTb_datafdec.AutoSize = True
        Me.lbTb_datafdec.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_datafdec.Location = New System.Drawing.Point(10, 124)
        Me.lbTb_datafdec.Name = "lbTb_datafdec"
        Me.lbTb_datafdec.NTSDbField = ""
        Me.lbTb_datafdec.Size = New System.Drawing.Size(123, 13)
        Me.lbTb_datafdec.TabIndex = 25
        Me.lbTb_datafdec.Text = "Data fissa di decorrenza"
        Me.lbTb_datafdec.Tooltip = ""
        Me.lbTb_datafdec.UseMnemonic = False
        '
        'cbTb_tippaga
        '
        Me.cbTb_tippaga.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbTb_tippaga.DataSource = Nothing
        Me.cbTb_tippaga.DisplayMember = ""
        Me.cbTb_tippaga.Location = New System.Drawing.Point(139, 77)
        Me.cbTb_tippaga.Name = "cbTb_tippaga"
        Me.cbTb_tippaga.NTSDbField = ""
        Me.cbTb_tippaga.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_tippaga.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_tippaga.Properties.AutoHeight = False
        Me.cbTb_tippaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_tippaga.Properties.DropDownRows = 30
        Me.cbTb_tippaga.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_tippaga.SelectedValue = ""
        Me.cbTb_tippaga.Size = New System.Drawing.Size(149, 20)
        Me.cbTb_tippaga.TabIndex = 2
        Me.cbTb_tippaga.ValueMember = ""
        '
        'cbTb_decpaga
        '
        Me.cbTb_decpaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_decpaga.DataSource = Nothing
        Me.cbTb_decpaga.DisplayMember = ""
        Me.cbTb_decpaga.Location = New System.Drawing.Point(139, 99)
        Me.cbTb_decpaga.Name = "cbTb_decpaga"
        Me.cbTb_decpaga.NTSDbField = ""
        Me.cbTb_decpaga.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_decpaga.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_decpaga.Properties.AutoHeight = False
        Me.cbTb_decpaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_decpaga.Properties.DropDownRows = 30
        Me.cbTb_decpaga.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_decpaga.SelectedValue = ""
        Me.cbTb_decpaga.Size = New System.Drawing.Size(149, 20)
        Me.cbTb_decpaga.TabIndex = 3
        Me.cbTb_decpaga.ValueMember = ""
        '
        'edTb_datafdec
        '
        Me.edTb_datafdec.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_datafdec.EditValue = "01/01/2000"
        Me.edTb_datafdec.Location = New System.Drawing.Point(139, 121)
        Me.edTb_datafdec.Name = "edTb_datafdec"
        Me.edTb_datafdec.NTSDbField = ""
        Me.edTb_datafdec.NTSForzaVisZoom = False
        Me.edTb_datafdec.NTSOldValue = ""
        Me.edTb_datafdec.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_datafdec.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_datafdec.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_datafdec.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_datafdec.Properties.AutoHeight = False
        Me.edTb_datafdec.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_datafdec.Properties.MaxLength = 65536
        Me.edTb_datafdec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_datafdec.Size = New System.Drawing.Size(149, 20)
        Me.edTb_datafdec.TabIndex = 4
        '
        'edTb_despaga
        '
        Me.edTb_despaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_despaga.EditValue = ""
        Me.edTb_despaga.Location = New System.Drawing.Point(139, 55)
        Me.edTb_despaga.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.edTb_despaga.Name = "edTb_despaga"
        Me.edTb_despaga.NTSDbField = ""
        Me.edTb_despaga.NTSForzaVisZoom = False
        Me.edTb_despaga.NTSOldValue = ""
        Me.edTb_despaga.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.edTb_despaga.Properties.Appearance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edTb_despaga.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_despaga.Properties.Appearance.Options.UseForeColor = True
        Me.edTb_despaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_despaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_despaga.Properties.AutoHeight = False
        Me.edTb_despaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_despaga.Properties.MaxLength = 65536
        Me.edTb_despaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_despaga.Size = New System.Drawing.Size(494, 20)
        Me.edTb_despaga.TabIndex = 1
        '
        'ckTb_shiftm
        '
        Me.ckTb_shiftm.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckTb_shiftm.Location = New System.Drawing.Point(419, 143)
        Me.ckTb_shiftm.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.ckTb_shiftm.Name = "ckTb_shiftm"
        Me.ckTb_shiftm.NTSCheckValue = "S"
        Me.ckTb_shiftm.NTSUnCheckValue = "N"
        Me.ckTb_shiftm.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTb_shiftm.Properties.Appearance.Options.UseBackColor = True
        Me.ckTb_shiftm.Properties.AutoHeight = False
        Me.ckTb_shiftm.Properties.Caption = "S&posta di un mese le rate successive"
        Me.ckTb_shiftm.Size = New System.Drawing.Size(201, 19)
        Me.ckTb_shiftm.TabIndex = 13
        '
        'lbTb_mesees
        '
        Me.lbTb_mesees.AutoSize = True
        Me.lbTb_mesees.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_mesees.Location = New System.Drawing.Point(308, 124)
        Me.lbTb_mesees.Name = "lbTb_mesees"
        Me.lbTb_mesees.NTSDbField = ""
        Me.lbTb_mesees.Size = New System.Drawing.Size(62, 13)
        Me.lbTb_mesees.TabIndex = 31
        Me.lbTb_mesees.Tag = ""
        Me.lbTb_mesees.Text = "Mesi esclusi"
        Me.lbTb_mesees.Tooltip = ""
        Me.lbTb_mesees.UseMnemonic = False
        '
        'edTb_mesees1
        '
        Me.edTb_mesees1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_mesees1.EditValue = "0"
        Me.edTb_mesees1.Location = New System.Drawing.Point(419, 121)
        Me.edTb_mesees1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.edTb_mesees1.Name = "edTb_mesees1"
        Me.edTb_mesees1.NTSDbField = ""
        Me.edTb_mesees1.NTSFormat = "0"
        Me.edTb_mesees1.NTSForzaVisZoom = False
        Me.edTb_mesees1.NTSOldValue = ""
        Me.edTb_mesees1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_mesees1.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_mesees1.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_mesees1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_mesees1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_mesees1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_mesees1.Properties.AutoHeight = False
        Me.edTb_mesees1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_mesees1.Properties.MaxLength = 65536
        Me.edTb_mesees1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_mesees1.Size = New System.Drawing.Size(39, 20)
        Me.edTb_mesees1.TabIndex = 10
        '
        'edTb_mesees2
        '
        Me.edTb_mesees2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_mesees2.EditValue = "0"
        Me.edTb_mesees2.Location = New System.Drawing.Point(464, 121)
        Me.edTb_mesees2.Name = "edTb_mesees2"
        Me.edTb_mesees2.NTSDbField = ""
        Me.edTb_mesees2.NTSFormat = "0"
        Me.edTb_mesees2.NTSForzaVisZoom = False
        Me.edTb_mesees2.NTSOldValue = ""
        Me.edTb_mesees2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_mesees2.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_mesees2.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_mesees2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_mesees2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_mesees2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_mesees2.Properties.AutoHeight = False
        Me.edTb_mesees2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_mesees2.Properties.MaxLength = 65536
        Me.edTb_mesees2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_mesees2.Size = New System.Drawing.Size(39, 20)
        Me.edTb_mesees2.TabIndex = 11
        '
        'cbTb_prirata
        '
        Me.cbTb_prirata.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_prirata.DataSource = Nothing
        Me.cbTb_prirata.DisplayMember = ""
        Me.cbTb_prirata.Location = New System.Drawing.Point(419, 77)
        Me.cbTb_prirata.Name = "cbTb_prirata"
        Me.cbTb_prirata.NTSDbField = ""
        Me.cbTb_prirata.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_prirata.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_prirata.Properties.AutoHeight = False
        Me.cbTb_prirata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_prirata.Properties.DropDownRows = 30
        Me.cbTb_prirata.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_prirata.SelectedValue = ""
        Me.cbTb_prirata.Size = New System.Drawing.Size(214, 20)
        Me.cbTb_prirata.TabIndex = 9
        Me.cbTb_prirata.ValueMember = ""
        '
        'lbTb_giofiss
        '
        Me.lbTb_giofiss.AutoSize = True
        Me.lbTb_giofiss.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_giofiss.Location = New System.Drawing.Point(525, 124)
        Me.lbTb_giofiss.Name = "lbTb_giofiss"
        Me.lbTb_giofiss.NTSDbField = ""
        Me.lbTb_giofiss.Size = New System.Drawing.Size(63, 13)
        Me.lbTb_giofiss.TabIndex = 35
        Me.lbTb_giofiss.Tag = ""
        Me.lbTb_giofiss.Text = "Giorno fisso"
        Me.lbTb_giofiss.Tooltip = ""
        Me.lbTb_giofiss.UseMnemonic = False
        '
        'edTb_giofiss
        '
        Me.edTb_giofiss.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_giofiss.EditValue = "0"
        Me.edTb_giofiss.Location = New System.Drawing.Point(594, 121)
        Me.edTb_giofiss.Name = "edTb_giofiss"
        Me.edTb_giofiss.NTSDbField = ""
        Me.edTb_giofiss.NTSFormat = "0"
        Me.edTb_giofiss.NTSForzaVisZoom = False
        Me.edTb_giofiss.NTSOldValue = ""
        Me.edTb_giofiss.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_giofiss.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_giofiss.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_giofiss.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_giofiss.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_giofiss.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_giofiss.Properties.AutoHeight = False
        Me.edTb_giofiss.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_giofiss.Properties.MaxLength = 65536
        Me.edTb_giofiss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_giofiss.Size = New System.Drawing.Size(39, 20)
        Me.edTb_giofiss.TabIndex = 12
        '
        'fmCondPart
        '
        Me.fmCondPart.AllowDrop = True
        Me.fmCondPart.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmCondPart.Appearance.Options.UseBackColor = True
        Me.fmCondPart.Controls.Add(Me.cbTb_tipp_6)
        Me.fmCondPart.Controls.Add(Me.cbTb_tipp_5)
        Me.fmCondPart.Controls.Add(Me.cbTb_tipp_4)
        Me.fmCondPart.Controls.Add(Me.cbTb_tipp_3)
        Me.fmCondPart.Controls.Add(Me.cbTb_tipp_2)
        Me.fmCondPart.Controls.Add(Me.cbTb_tipp_1)
        Me.fmCondPart.Controls.Add(Me.cbTb_base_6)
        Me.fmCondPart.Controls.Add(Me.cbTb_base_5)
        Me.fmCondPart.Controls.Add(Me.cbTb_base_4)
        Me.fmCondPart.Controls.Add(Me.cbTb_base_3)
        Me.fmCondPart.Controls.Add(Me.cbTb_base_2)
        Me.fmCondPart.Controls.Add(Me.lbDescrPart)
        Me.fmCondPart.Controls.Add(Me.edTb_desp_6)
        Me.fmCondPart.Controls.Add(Me.lbGG)
        Me.fmCondPart.Controls.Add(Me.edTb_desp_5)
        Me.fmCondPart.Controls.Add(Me.edTb_giorni_6)
        Me.fmCondPart.Controls.Add(Me.edTb_desp_4)
        Me.fmCondPart.Controls.Add(Me.edTb_giorni_5)
        Me.fmCondPart.Controls.Add(Me.edTb_desp_3)
        Me.fmCondPart.Controls.Add(Me.lbBaseQuota)
        Me.fmCondPart.Controls.Add(Me.edTb_desp_2)
        Me.fmCondPart.Controls.Add(Me.edTb_giorni_4)
        Me.fmCondPart.Controls.Add(Me.edTb_desp_1)
        Me.fmCondPart.Controls.Add(Me.cbTb_base_1)
        Me.fmCondPart.Controls.Add(Me.edTb_giorni_3)
        Me.fmCondPart.Controls.Add(Me.lbQuota)
        Me.fmCondPart.Controls.Add(Me.edTb_giorni_2)
        Me.fmCondPart.Controls.Add(Me.lbTipo)
        Me.fmCondPart.Controls.Add(Me.edTb_giorni_1)
        Me.fmCondPart.Controls.Add(Me.edTb_quota_6)
        Me.fmCondPart.Controls.Add(Me.edTb_quota_5)
        Me.fmCondPart.Controls.Add(Me.lbRata)
        Me.fmCondPart.Controls.Add(Me.edTb_quota_4)
        Me.fmCondPart.Controls.Add(Me.lbSei)
        Me.fmCondPart.Controls.Add(Me.edTb_quota_3)
        Me.fmCondPart.Controls.Add(Me.lbCinque)
        Me.fmCondPart.Controls.Add(Me.edTb_quota_2)
        Me.fmCondPart.Controls.Add(Me.edTb_quota_1)
        Me.fmCondPart.Controls.Add(Me.lbQuattro)
        Me.fmCondPart.Controls.Add(Me.lbTre)
        Me.fmCondPart.Controls.Add(Me.lbDue)
        Me.fmCondPart.Controls.Add(Me.lbUno)
        Me.fmCondPart.Controls.Add(Me.ckTb_flcondp)
        Me.fmCondPart.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmCondPart.Location = New System.Drawing.Point(9, 210)
        Me.fmCondPart.Name = "fmCondPart"
        Me.fmCondPart.Size = New System.Drawing.Size(624, 173)
        Me.fmCondPart.TabIndex = 18
        '
        'cbTb_tipp_6
        '
        Me.cbTb_tipp_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_tipp_6.DataSource = Nothing
        Me.cbTb_tipp_6.DisplayMember = ""
        Me.cbTb_tipp_6.Location = New System.Drawing.Point(32, 146)
        Me.cbTb_tipp_6.Name = "cbTb_tipp_6"
        Me.cbTb_tipp_6.NTSDbField = ""
        Me.cbTb_tipp_6.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_tipp_6.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_tipp_6.Properties.AutoHeight = False
        Me.cbTb_tipp_6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_tipp_6.Properties.DropDownRows = 30
        Me.cbTb_tipp_6.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_tipp_6.SelectedValue = ""
        Me.cbTb_tipp_6.Size = New System.Drawing.Size(117, 20)
        Me.cbTb_tipp_6.TabIndex = 59
        Me.cbTb_tipp_6.ValueMember = ""
        '
        'cbTb_tipp_5
        '
        Me.cbTb_tipp_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_tipp_5.DataSource = Nothing
        Me.cbTb_tipp_5.DisplayMember = ""
        Me.cbTb_tipp_5.Location = New System.Drawing.Point(32, 124)
        Me.cbTb_tipp_5.Name = "cbTb_tipp_5"
        Me.cbTb_tipp_5.NTSDbField = ""
        Me.cbTb_tipp_5.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_tipp_5.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_tipp_5.Properties.AutoHeight = False
        Me.cbTb_tipp_5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_tipp_5.Properties.DropDownRows = 30
        Me.cbTb_tipp_5.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_tipp_5.SelectedValue = ""
        Me.cbTb_tipp_5.Size = New System.Drawing.Size(117, 20)
        Me.cbTb_tipp_5.TabIndex = 58
        Me.cbTb_tipp_5.ValueMember = ""
        '
        'cbTb_tipp_4
        '
        Me.cbTb_tipp_4.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.cbTb_tipp_4.DataSource = Nothing
        Me.cbTb_tipp_4.DisplayMember = ""
        Me.cbTb_tipp_4.Location = New System.Drawing.Point(32, 102)
        Me.cbTb_tipp_4.Name = "cbTb_tipp_4"
        Me.cbTb_tipp_4.NTSDbField = ""
        Me.cbTb_tipp_4.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_tipp_4.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_tipp_4.Properties.AutoHeight = False
        Me.cbTb_tipp_4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_tipp_4.Properties.DropDownRows = 30
        Me.cbTb_tipp_4.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_tipp_4.SelectedValue = ""
        Me.cbTb_tipp_4.Size = New System.Drawing.Size(117, 20)
        Me.cbTb_tipp_4.TabIndex = 57
        Me.cbTb_tipp_4.ValueMember = ""
        '
        'cbTb_tipp_3
        '
        Me.cbTb_tipp_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_tipp_3.DataSource = Nothing
        Me.cbTb_tipp_3.DisplayMember = ""
        Me.cbTb_tipp_3.Location = New System.Drawing.Point(32, 80)
        Me.cbTb_tipp_3.Name = "cbTb_tipp_3"
        Me.cbTb_tipp_3.NTSDbField = ""
        Me.cbTb_tipp_3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_tipp_3.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_tipp_3.Properties.AutoHeight = False
        Me.cbTb_tipp_3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_tipp_3.Properties.DropDownRows = 30
        Me.cbTb_tipp_3.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_tipp_3.SelectedValue = ""
        Me.cbTb_tipp_3.Size = New System.Drawing.Size(117, 20)
        Me.cbTb_tipp_3.TabIndex = 56
        Me.cbTb_tipp_3.ValueMember = ""
        '
        'cbTb_tipp_2
        '
        Me.cbTb_tipp_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_tipp_2.DataSource = Nothing
        Me.cbTb_tipp_2.DisplayMember = ""
        Me.cbTb_tipp_2.Location = New System.Drawing.Point(32, 58)
        Me.cbTb_tipp_2.Name = "cbTb_tipp_2"
        Me.cbTb_tipp_2.NTSDbField = ""
        Me.cbTb_tipp_2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_tipp_2.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_tipp_2.Properties.AutoHeight = False
        Me.cbTb_tipp_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_tipp_2.Properties.DropDownRows = 30
        Me.cbTb_tipp_2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_tipp_2.SelectedValue = ""
        Me.cbTb_tipp_2.Size = New System.Drawing.Size(117, 20)
        Me.cbTb_tipp_2.TabIndex = 55
        Me.cbTb_tipp_2.ValueMember = ""
        '
        'cbTb_tipp_1
        '
        Me.cbTb_tipp_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_tipp_1.DataSource = Nothing
        Me.cbTb_tipp_1.DisplayMember = ""
        Me.cbTb_tipp_1.Location = New System.Drawing.Point(32, 36)
        Me.cbTb_tipp_1.Name = "cbTb_tipp_1"
        Me.cbTb_tipp_1.NTSDbField = ""
        Me.cbTb_tipp_1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_tipp_1.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_tipp_1.Properties.AutoHeight = False
        Me.cbTb_tipp_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_tipp_1.Properties.DropDownRows = 30
        Me.cbTb_tipp_1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_tipp_1.SelectedValue = ""
        Me.cbTb_tipp_1.Size = New System.Drawing.Size(117, 20)
        Me.cbTb_tipp_1.TabIndex = 54
        Me.cbTb_tipp_1.ValueMember = ""
        '
        'cbTb_base_6
        '
        Me.cbTb_base_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_base_6.DataSource = Nothing
        Me.cbTb_base_6.DisplayMember = ""
        Me.cbTb_base_6.Location = New System.Drawing.Point(211, 146)
        Me.cbTb_base_6.Name = "cbTb_base_6"
        Me.cbTb_base_6.NTSDbField = ""
        Me.cbTb_base_6.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_base_6.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_base_6.Properties.AutoHeight = False
        Me.cbTb_base_6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_base_6.Properties.DropDownRows = 30
        Me.cbTb_base_6.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_base_6.SelectedValue = ""
        Me.cbTb_base_6.Size = New System.Drawing.Size(113, 20)
        Me.cbTb_base_6.TabIndex = 53
        Me.cbTb_base_6.ValueMember = ""
        '
        'cbTb_base_5
        '
        Me.cbTb_base_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_base_5.DataSource = Nothing
        Me.cbTb_base_5.DisplayMember = ""
        Me.cbTb_base_5.Location = New System.Drawing.Point(211, 124)
        Me.cbTb_base_5.Name = "cbTb_base_5"
        Me.cbTb_base_5.NTSDbField = ""
        Me.cbTb_base_5.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_base_5.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_base_5.Properties.AutoHeight = False
        Me.cbTb_base_5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_base_5.Properties.DropDownRows = 30
        Me.cbTb_base_5.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_base_5.SelectedValue = ""
        Me.cbTb_base_5.Size = New System.Drawing.Size(113, 20)
        Me.cbTb_base_5.TabIndex = 52
        Me.cbTb_base_5.ValueMember = ""
        '
        'cbTb_base_4
        '
        Me.cbTb_base_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_base_4.DataSource = Nothing
        Me.cbTb_base_4.DisplayMember = ""
        Me.cbTb_base_4.Location = New System.Drawing.Point(211, 102)
        Me.cbTb_base_4.Name = "cbTb_base_4"
        Me.cbTb_base_4.NTSDbField = ""
        Me.cbTb_base_4.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_base_4.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_base_4.Properties.AutoHeight = False
        Me.cbTb_base_4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_base_4.Properties.DropDownRows = 30
        Me.cbTb_base_4.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_base_4.SelectedValue = ""
        Me.cbTb_base_4.Size = New System.Drawing.Size(113, 20)
        Me.cbTb_base_4.TabIndex = 51
        Me.cbTb_base_4.ValueMember = ""
        '
        'cbTb_base_3
        '
        Me.cbTb_base_3.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.cbTb_base_3.DataSource = Nothing
        Me.cbTb_base_3.DisplayMember = ""
        Me.cbTb_base_3.Location = New System.Drawing.Point(211, 80)
        Me.cbTb_base_3.Name = "cbTb_base_3"
        Me.cbTb_base_3.NTSDbField = ""
        Me.cbTb_base_3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_base_3.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_base_3.Properties.AutoHeight = False
        Me.cbTb_base_3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_base_3.Properties.DropDownRows = 30
        Me.cbTb_base_3.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_base_3.SelectedValue = ""
        Me.cbTb_base_3.Size = New System.Drawing.Size(113, 20)
        Me.cbTb_base_3.TabIndex = 50
        Me.cbTb_base_3.ValueMember = ""
        '
        'cbTb_base_2
        '
        Me.cbTb_base_2.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.cbTb_base_2.DataSource = Nothing
        Me.cbTb_base_2.DisplayMember = ""
        Me.cbTb_base_2.Location = New System.Drawing.Point(211, 58)
        Me.cbTb_base_2.Name = "cbTb_base_2"
        Me.cbTb_base_2.NTSDbField = ""
        Me.cbTb_base_2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_base_2.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_base_2.Properties.AutoHeight = False
        Me.cbTb_base_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_base_2.Properties.DropDownRows = 30
        Me.cbTb_base_2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_base_2.SelectedValue = ""
        Me.cbTb_base_2.Size = New System.Drawing.Size(113, 20)
        Me.cbTb_base_2.TabIndex = 49
        Me.cbTb_base_2.ValueMember = ""
        '
        'lbDescrPart
        '
        Me.lbDescrPart.AutoSize = True
        Me.lbDescrPart.BackColor = System.Drawing.Color.Transparent
        Me.lbDescrPart.Location = New System.Drawing.Point(371, 20)
        Me.lbDescrPart.Name = "lbDescrPart"
        Me.lbDescrPart.NTSDbField = ""
        Me.lbDescrPart.Size = New System.Drawing.Size(61, 13)
        Me.lbDescrPart.TabIndex = 48
        Me.lbDescrPart.Tag = ""
        Me.lbDescrPart.Text = "Descrizione"
        Me.lbDescrPart.Tooltip = ""
        Me.lbDescrPart.UseMnemonic = False
        '
        'edTb_desp_6
        '
        Me.edTb_desp_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_desp_6.EditValue = ""
        Me.edTb_desp_6.Location = New System.Drawing.Point(367, 146)
        Me.edTb_desp_6.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.edTb_desp_6.Name = "edTb_desp_6"
        Me.edTb_desp_6.NTSDbField = ""
        Me.edTb_desp_6.NTSForzaVisZoom = False
        Me.edTb_desp_6.NTSOldValue = ""
        Me.edTb_desp_6.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.edTb_desp_6.Properties.Appearance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edTb_desp_6.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_desp_6.Properties.Appearance.Options.UseForeColor = True
        Me.edTb_desp_6.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_desp_6.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_desp_6.Properties.AutoHeight = False
        Me.edTb_desp_6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_desp_6.Properties.MaxLength = 65536
        Me.edTb_desp_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_desp_6.Size = New System.Drawing.Size(245, 20)
        Me.edTb_desp_6.TabIndex = 42
        '
        'lbGG
        '
        Me.lbGG.AutoSize = True
        Me.lbGG.BackColor = System.Drawing.Color.Transparent
        Me.lbGG.Location = New System.Drawing.Point(332, 20)
        Me.lbGG.Name = "lbGG"
        Me.lbGG.NTSDbField = ""
        Me.lbGG.Size = New System.Drawing.Size(21, 13)
        Me.lbGG.TabIndex = 47
        Me.lbGG.Tag = ""
        Me.lbGG.Text = "GG"
        Me.lbGG.Tooltip = ""
        Me.lbGG.UseMnemonic = False
        '
        'edTb_desp_5
        '
        Me.edTb_desp_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_desp_5.EditValue = ""
        Me.edTb_desp_5.Location = New System.Drawing.Point(367, 124)
        Me.edTb_desp_5.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.edTb_desp_5.Name = "edTb_desp_5"
        Me.edTb_desp_5.NTSDbField = ""
        Me.edTb_desp_5.NTSForzaVisZoom = False
        Me.edTb_desp_5.NTSOldValue = ""
        Me.edTb_desp_5.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.edTb_desp_5.Properties.Appearance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edTb_desp_5.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_desp_5.Properties.Appearance.Options.UseForeColor = True
        Me.edTb_desp_5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_desp_5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_desp_5.Properties.AutoHeight = False
        Me.edTb_desp_5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_desp_5.Properties.MaxLength = 65536
        Me.edTb_desp_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_desp_5.Size = New System.Drawing.Size(245, 20)
        Me.edTb_desp_5.TabIndex = 41
        '
        'edTb_giorni_6
        '
        Me.edTb_giorni_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_giorni_6.EditValue = "0"
        Me.edTb_giorni_6.Location = New System.Drawing.Point(330, 146)
        Me.edTb_giorni_6.Name = "edTb_giorni_6"
        Me.edTb_giorni_6.NTSDbField = ""
        Me.edTb_giorni_6.NTSFormat = "0"
        Me.edTb_giorni_6.NTSForzaVisZoom = False
        Me.edTb_giorni_6.NTSOldValue = ""
        Me.edTb_giorni_6.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_giorni_6.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_giorni_6.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_giorni_6.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_giorni_6.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_giorni_6.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_giorni_6.Properties.AutoHeight = False
        Me.edTb_giorni_6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_giorni_6.Properties.MaxLength = 65536
        Me.edTb_giorni_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_giorni_6.Size = New System.Drawing.Size(28, 20)
        Me.edTb_giorni_6.TabIndex = 11
        '
        'edTb_desp_4
        '
        Me.edTb_desp_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_desp_4.EditValue = ""
        Me.edTb_desp_4.Location = New System.Drawing.Point(367, 102)
        Me.edTb_desp_4.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.edTb_desp_4.Name = "edTb_desp_4"
        Me.edTb_desp_4.NTSDbField = ""
        Me.edTb_desp_4.NTSForzaVisZoom = False
        Me.edTb_desp_4.NTSOldValue = ""
        Me.edTb_desp_4.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.edTb_desp_4.Properties.Appearance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edTb_desp_4.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_desp_4.Properties.Appearance.Options.UseForeColor = True
        Me.edTb_desp_4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_desp_4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_desp_4.Properties.AutoHeight = False
        Me.edTb_desp_4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_desp_4.Properties.MaxLength = 65536
        Me.edTb_desp_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_desp_4.Size = New System.Drawing.Size(245, 20)
        Me.edTb_desp_4.TabIndex = 40
        '
        'edTb_giorni_5
        '
        Me.edTb_giorni_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_giorni_5.EditValue = "0"
        Me.edTb_giorni_5.Location = New System.Drawing.Point(330, 124)
        Me.edTb_giorni_5.Name = "edTb_giorni_5"
        Me.edTb_giorni_5.NTSDbField = ""
        Me.edTb_giorni_5.NTSFormat = "0"
        Me.edTb_giorni_5.NTSForzaVisZoom = False
        Me.edTb_giorni_5.NTSOldValue = ""
        Me.edTb_giorni_5.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_giorni_5.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_giorni_5.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_giorni_5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_giorni_5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_giorni_5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_giorni_5.Properties.AutoHeight = False
        Me.edTb_giorni_5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_giorni_5.Properties.MaxLength = 65536
        Me.edTb_giorni_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_giorni_5.Size = New System.Drawing.Size(28, 20)
        Me.edTb_giorni_5.TabIndex = 10
        '
        'edTb_desp_3
        '
        Me.edTb_desp_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_desp_3.EditValue = ""
        Me.edTb_desp_3.Location = New System.Drawing.Point(367, 80)
        Me.edTb_desp_3.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.edTb_desp_3.Name = "edTb_desp_3"
        Me.edTb_desp_3.NTSDbField = ""
        Me.edTb_desp_3.NTSForzaVisZoom = False
        Me.edTb_desp_3.NTSOldValue = ""
        Me.edTb_desp_3.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.edTb_desp_3.Properties.Appearance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edTb_desp_3.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_desp_3.Properties.Appearance.Options.UseForeColor = True
        Me.edTb_desp_3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_desp_3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_desp_3.Properties.AutoHeight = False
        Me.edTb_desp_3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_desp_3.Properties.MaxLength = 65536
        Me.edTb_desp_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_desp_3.Size = New System.Drawing.Size(245, 20)
        Me.edTb_desp_3.TabIndex = 39
        '
        'lbBaseQuota
        '
        Me.lbBaseQuota.AutoSize = True
        Me.lbBaseQuota.BackColor = System.Drawing.Color.Transparent
        Me.lbBaseQuota.Location = New System.Drawing.Point(213, 20)
        Me.lbBaseQuota.Name = "lbBaseQuota"
        Me.lbBaseQuota.NTSDbField = ""
        Me.lbBaseQuota.Size = New System.Drawing.Size(61, 13)
        Me.lbBaseQuota.TabIndex = 46
        Me.lbBaseQuota.Tag = ""
        Me.lbBaseQuota.Text = "Base quota"
        Me.lbBaseQuota.Tooltip = ""
        Me.lbBaseQuota.UseMnemonic = False
        '
        'edTb_desp_2
        '
        Me.edTb_desp_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_desp_2.EditValue = ""
        Me.edTb_desp_2.Location = New System.Drawing.Point(367, 58)
        Me.edTb_desp_2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.edTb_desp_2.Name = "edTb_desp_2"
        Me.edTb_desp_2.NTSDbField = ""
        Me.edTb_desp_2.NTSForzaVisZoom = False
        Me.edTb_desp_2.NTSOldValue = ""
        Me.edTb_desp_2.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.edTb_desp_2.Properties.Appearance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edTb_desp_2.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_desp_2.Properties.Appearance.Options.UseForeColor = True
        Me.edTb_desp_2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_desp_2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_desp_2.Properties.AutoHeight = False
        Me.edTb_desp_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_desp_2.Properties.MaxLength = 65536
        Me.edTb_desp_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_desp_2.Size = New System.Drawing.Size(245, 20)
        Me.edTb_desp_2.TabIndex = 38
        '
        'edTb_giorni_4
        '
        Me.edTb_giorni_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_giorni_4.EditValue = "0"
        Me.edTb_giorni_4.Location = New System.Drawing.Point(330, 102)
        Me.edTb_giorni_4.Name = "edTb_giorni_4"
        Me.edTb_giorni_4.NTSDbField = ""
        Me.edTb_giorni_4.NTSFormat = "0"
        Me.edTb_giorni_4.NTSForzaVisZoom = False
        Me.edTb_giorni_4.NTSOldValue = ""
        Me.edTb_giorni_4.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_giorni_4.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_giorni_4.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_giorni_4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_giorni_4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_giorni_4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_giorni_4.Properties.AutoHeight = False
        Me.edTb_giorni_4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_giorni_4.Properties.MaxLength = 65536
        Me.edTb_giorni_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_giorni_4.Size = New System.Drawing.Size(28, 20)
        Me.edTb_giorni_4.TabIndex = 9
        '
        'edTb_desp_1
        '
        Me.edTb_desp_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_desp_1.EditValue = ""
        Me.edTb_desp_1.Location = New System.Drawing.Point(367, 36)
        Me.edTb_desp_1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.edTb_desp_1.Name = "edTb_desp_1"
        Me.edTb_desp_1.NTSDbField = ""
        Me.edTb_desp_1.NTSForzaVisZoom = False
        Me.edTb_desp_1.NTSOldValue = ""
        Me.edTb_desp_1.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.edTb_desp_1.Properties.Appearance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edTb_desp_1.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_desp_1.Properties.Appearance.Options.UseForeColor = True
        Me.edTb_desp_1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_desp_1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_desp_1.Properties.AutoHeight = False
        Me.edTb_desp_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_desp_1.Properties.MaxLength = 65536
        Me.edTb_desp_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_desp_1.Size = New System.Drawing.Size(245, 20)
        Me.edTb_desp_1.TabIndex = 37
        '
        'cbTb_base_1
        '
        Me.cbTb_base_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_base_1.DataSource = Nothing
        Me.cbTb_base_1.DisplayMember = ""
        Me.cbTb_base_1.Location = New System.Drawing.Point(211, 36)
        Me.cbTb_base_1.Name = "cbTb_base_1"
        Me.cbTb_base_1.NTSDbField = ""
        Me.cbTb_base_1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_base_1.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_base_1.Properties.AutoHeight = False
        Me.cbTb_base_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_base_1.Properties.DropDownRows = 30
        Me.cbTb_base_1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_base_1.SelectedValue = ""
        Me.cbTb_base_1.Size = New System.Drawing.Size(113, 20)
        Me.cbTb_base_1.TabIndex = 36
        Me.cbTb_base_1.ValueMember = ""
        '
        'edTb_giorni_3
        '
        Me.edTb_giorni_3.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edTb_giorni_3.EditValue = "0"
        Me.edTb_giorni_3.Location = New System.Drawing.Point(330, 80)
        Me.edTb_giorni_3.Name = "edTb_giorni_3"
        Me.edTb_giorni_3.NTSDbField = ""
        Me.edTb_giorni_3.NTSFormat = "0"
        Me.edTb_giorni_3.NTSForzaVisZoom = False
        Me.edTb_giorni_3.NTSOldValue = ""
        Me.edTb_giorni_3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_giorni_3.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_giorni_3.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_giorni_3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_giorni_3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_giorni_3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_giorni_3.Properties.AutoHeight = False
        Me.edTb_giorni_3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_giorni_3.Properties.MaxLength = 65536
        Me.edTb_giorni_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_giorni_3.Size = New System.Drawing.Size(28, 20)
        Me.edTb_giorni_3.TabIndex = 8
        '
        'lbQuota
        '
        Me.lbQuota.AutoSize = True
        Me.lbQuota.BackColor = System.Drawing.Color.Transparent
        Me.lbQuota.Location = New System.Drawing.Point(151, 20)
        Me.lbQuota.Name = "lbQuota"
        Me.lbQuota.NTSDbField = ""
        Me.lbQuota.Size = New System.Drawing.Size(37, 13)
        Me.lbQuota.TabIndex = 45
        Me.lbQuota.Tag = ""
        Me.lbQuota.Text = "Quota"
        Me.lbQuota.Tooltip = ""
        Me.lbQuota.UseMnemonic = False
        '
        'edTb_giorni_2
        '
        Me.edTb_giorni_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_giorni_2.EditValue = "0"
        Me.edTb_giorni_2.Location = New System.Drawing.Point(330, 58)
        Me.edTb_giorni_2.Name = "edTb_giorni_2"
        Me.edTb_giorni_2.NTSDbField = ""
        Me.edTb_giorni_2.NTSFormat = "0"
        Me.edTb_giorni_2.NTSForzaVisZoom = False
        Me.edTb_giorni_2.NTSOldValue = ""
        Me.edTb_giorni_2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_giorni_2.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_giorni_2.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_giorni_2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_giorni_2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_giorni_2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_giorni_2.Properties.AutoHeight = False
        Me.edTb_giorni_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_giorni_2.Properties.MaxLength = 65536
        Me.edTb_giorni_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_giorni_2.Size = New System.Drawing.Size(28, 20)
        Me.edTb_giorni_2.TabIndex = 7
        '
        'lbTipo
        '
        Me.lbTipo.AutoSize = True
        Me.lbTipo.BackColor = System.Drawing.Color.Transparent
        Me.lbTipo.Location = New System.Drawing.Point(41, 20)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.NTSDbField = ""
        Me.lbTipo.Size = New System.Drawing.Size(27, 13)
        Me.lbTipo.TabIndex = 44
        Me.lbTipo.Tag = ""
        Me.lbTipo.Text = "Tipo"
        Me.lbTipo.Tooltip = ""
        Me.lbTipo.UseMnemonic = False
        '
        'edTb_giorni_1
        '
        Me.edTb_giorni_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_giorni_1.EditValue = "0"
        Me.edTb_giorni_1.Location = New System.Drawing.Point(330, 36)
        Me.edTb_giorni_1.Name = "edTb_giorni_1"
        Me.edTb_giorni_1.NTSDbField = ""
        Me.edTb_giorni_1.NTSFormat = "0"
        Me.edTb_giorni_1.NTSForzaVisZoom = False
        Me.edTb_giorni_1.NTSOldValue = ""
        Me.edTb_giorni_1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_giorni_1.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_giorni_1.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_giorni_1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_giorni_1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_giorni_1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_giorni_1.Properties.AutoHeight = False
        Me.edTb_giorni_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_giorni_1.Properties.MaxLength = 65536
        Me.edTb_giorni_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_giorni_1.Size = New System.Drawing.Size(28, 20)
        Me.edTb_giorni_1.TabIndex = 6
        '
        'edTb_quota_6
        '
        Me.edTb_quota_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_quota_6.EditValue = "0"
        Me.edTb_quota_6.Location = New System.Drawing.Point(155, 146)
        Me.edTb_quota_6.Name = "edTb_quota_6"
        Me.edTb_quota_6.NTSDbField = ""
        Me.edTb_quota_6.NTSFormat = "0"
        Me.edTb_quota_6.NTSForzaVisZoom = False
        Me.edTb_quota_6.NTSOldValue = ""
        Me.edTb_quota_6.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_quota_6.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_quota_6.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_quota_6.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_quota_6.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_quota_6.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_quota_6.Properties.AutoHeight = False
        Me.edTb_quota_6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_quota_6.Properties.MaxLength = 65536
        Me.edTb_quota_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_quota_6.Size = New System.Drawing.Size(50, 20)
        Me.edTb_quota_6.TabIndex = 20
        '
        'edTb_quota_5
        '
        Me.edTb_quota_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_quota_5.EditValue = "0"
        Me.edTb_quota_5.Location = New System.Drawing.Point(155, 124)
        Me.edTb_quota_5.Name = "edTb_quota_5"
        Me.edTb_quota_5.NTSDbField = ""
        Me.edTb_quota_5.NTSFormat = "0"
        Me.edTb_quota_5.NTSForzaVisZoom = False
        Me.edTb_quota_5.NTSOldValue = ""
        Me.edTb_quota_5.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_quota_5.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_quota_5.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_quota_5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_quota_5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_quota_5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_quota_5.Properties.AutoHeight = False
        Me.edTb_quota_5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_quota_5.Properties.MaxLength = 65536
        Me.edTb_quota_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_quota_5.Size = New System.Drawing.Size(50, 20)
        Me.edTb_quota_5.TabIndex = 19
        '
        'lbRata
        '
        Me.lbRata.AutoSize = True
        Me.lbRata.BackColor = System.Drawing.Color.Transparent
        Me.lbRata.Location = New System.Drawing.Point(5, 20)
        Me.lbRata.Name = "lbRata"
        Me.lbRata.NTSDbField = ""
        Me.lbRata.Size = New System.Drawing.Size(30, 13)
        Me.lbRata.TabIndex = 43
        Me.lbRata.Tag = ""
        Me.lbRata.Text = "Rata"
        Me.lbRata.Tooltip = ""
        Me.lbRata.UseMnemonic = False
        '
        'edTb_quota_4
        '
        Me.edTb_quota_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_quota_4.EditValue = "0"
        Me.edTb_quota_4.Location = New System.Drawing.Point(155, 102)
        Me.edTb_quota_4.Name = "edTb_quota_4"
        Me.edTb_quota_4.NTSDbField = ""
        Me.edTb_quota_4.NTSFormat = "0"
        Me.edTb_quota_4.NTSForzaVisZoom = False
        Me.edTb_quota_4.NTSOldValue = ""
        Me.edTb_quota_4.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_quota_4.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_quota_4.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_quota_4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_quota_4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_quota_4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_quota_4.Properties.AutoHeight = False
        Me.edTb_quota_4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_quota_4.Properties.MaxLength = 65536
        Me.edTb_quota_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_quota_4.Size = New System.Drawing.Size(50, 20)
        Me.edTb_quota_4.TabIndex = 18
        '
        'lbSei
        '
        Me.lbSei.AutoSize = True
        Me.lbSei.BackColor = System.Drawing.Color.Transparent
        Me.lbSei.Location = New System.Drawing.Point(7, 149)
        Me.lbSei.Name = "lbSei"
        Me.lbSei.NTSDbField = ""
        Me.lbSei.Size = New System.Drawing.Size(13, 13)
        Me.lbSei.TabIndex = 42
        Me.lbSei.Tag = ""
        Me.lbSei.Text = "6"
        Me.lbSei.Tooltip = ""
        Me.lbSei.UseMnemonic = False
        '
        'edTb_quota_3
        '
        Me.edTb_quota_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_quota_3.EditValue = "0"
        Me.edTb_quota_3.Location = New System.Drawing.Point(155, 80)
        Me.edTb_quota_3.Name = "edTb_quota_3"
        Me.edTb_quota_3.NTSDbField = ""
        Me.edTb_quota_3.NTSFormat = "0"
        Me.edTb_quota_3.NTSForzaVisZoom = False
        Me.edTb_quota_3.NTSOldValue = ""
        Me.edTb_quota_3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_quota_3.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_quota_3.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_quota_3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_quota_3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_quota_3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_quota_3.Properties.AutoHeight = False
        Me.edTb_quota_3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_quota_3.Properties.MaxLength = 65536
        Me.edTb_quota_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_quota_3.Size = New System.Drawing.Size(50, 20)
        Me.edTb_quota_3.TabIndex = 17
        '
        'lbCinque
        '
        Me.lbCinque.AutoSize = True
        Me.lbCinque.BackColor = System.Drawing.Color.Transparent
        Me.lbCinque.Location = New System.Drawing.Point(7, 127)
        Me.lbCinque.Name = "lbCinque"
        Me.lbCinque.NTSDbField = ""
        Me.lbCinque.Size = New System.Drawing.Size(13, 13)
        Me.lbCinque.TabIndex = 41
        Me.lbCinque.Tag = ""
        Me.lbCinque.Text = "5"
        Me.lbCinque.Tooltip = ""
        Me.lbCinque.UseMnemonic = False
        '
        'edTb_quota_2
        '
        Me.edTb_quota_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_quota_2.EditValue = "0"
        Me.edTb_quota_2.Location = New System.Drawing.Point(155, 58)
        Me.edTb_quota_2.Name = "edTb_quota_2"
        Me.edTb_quota_2.NTSDbField = ""
        Me.edTb_quota_2.NTSFormat = "0"
        Me.edTb_quota_2.NTSForzaVisZoom = False
        Me.edTb_quota_2.NTSOldValue = ""
        Me.edTb_quota_2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_quota_2.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_quota_2.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_quota_2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_quota_2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_quota_2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_quota_2.Properties.AutoHeight = False
        Me.edTb_quota_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_quota_2.Properties.MaxLength = 65536
        Me.edTb_quota_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_quota_2.Size = New System.Drawing.Size(50, 20)
        Me.edTb_quota_2.TabIndex = 16
        '
        'edTb_quota_1
        '
        Me.edTb_quota_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_quota_1.EditValue = "0"
        Me.edTb_quota_1.Location = New System.Drawing.Point(155, 36)
        Me.edTb_quota_1.Name = "edTb_quota_1"
        Me.edTb_quota_1.NTSDbField = ""
        Me.edTb_quota_1.NTSFormat = "0"
        Me.edTb_quota_1.NTSForzaVisZoom = False
        Me.edTb_quota_1.NTSOldValue = ""
        Me.edTb_quota_1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_quota_1.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_quota_1.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_quota_1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_quota_1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_quota_1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_quota_1.Properties.AutoHeight = False
        Me.edTb_quota_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_quota_1.Properties.MaxLength = 65536
        Me.edTb_quota_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_quota_1.Size = New System.Drawing.Size(50, 20)
        Me.edTb_quota_1.TabIndex = 15
        '
        'lbQuattro
        '
        Me.lbQuattro.AutoSize = True
        Me.lbQuattro.BackColor = System.Drawing.Color.Transparent
        Me.lbQuattro.Location = New System.Drawing.Point(7, 105)
        Me.lbQuattro.Name = "lbQuattro"
        Me.lbQuattro.NTSDbField = ""
        Me.lbQuattro.Size = New System.Drawing.Size(13, 13)
        Me.lbQuattro.TabIndex = 40
        Me.lbQuattro.Tag = ""
        Me.lbQuattro.Text = "4"
        Me.lbQuattro.Tooltip = ""
        Me.lbQuattro.UseMnemonic = False
        '
        'lbTre
        '
        Me.lbTre.AutoSize = True
        Me.lbTre.BackColor = System.Drawing.Color.Transparent
        Me.lbTre.Location = New System.Drawing.Point(7, 83)
        Me.lbTre.Name = "lbTre"
        Me.lbTre.NTSDbField = ""
        Me.lbTre.Size = New System.Drawing.Size(13, 13)
        Me.lbTre.TabIndex = 39
        Me.lbTre.Tag = ""
        Me.lbTre.Text = "3"
        Me.lbTre.Tooltip = ""
        Me.lbTre.UseMnemonic = False
        '
        'lbDue
        '
        Me.lbDue.AutoSize = True
        Me.lbDue.BackColor = System.Drawing.Color.Transparent
        Me.lbDue.Location = New System.Drawing.Point(7, 61)
        Me.lbDue.Name = "lbDue"
        Me.lbDue.NTSDbField = ""
        Me.lbDue.Size = New System.Drawing.Size(13, 13)
        Me.lbDue.TabIndex = 38
        Me.lbDue.Tag = ""
        Me.lbDue.Text = "2"
        Me.lbDue.Tooltip = ""
        Me.lbDue.UseMnemonic = False
        '
        'lbUno
        '
        Me.lbUno.AutoSize = True
        Me.lbUno.BackColor = System.Drawing.Color.Transparent
        Me.lbUno.Location = New System.Drawing.Point(7, 39)
        Me.lbUno.Name = "lbUno"
        Me.lbUno.NTSDbField = ""
        Me.lbUno.Size = New System.Drawing.Size(13, 13)
        Me.lbUno.TabIndex = 37
        Me.lbUno.Tag = ""
        Me.lbUno.Text = "1"
        Me.lbUno.Tooltip = ""
        Me.lbUno.UseMnemonic = False
        '
        'ckTb_flcondp
        '
        Me.ckTb_flcondp.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckTb_flcondp.Location = New System.Drawing.Point(6, 1)
        Me.ckTb_flcondp.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.ckTb_flcondp.Name = "ckTb_flcondp"
        Me.ckTb_flcondp.NTSCheckValue = "S"
        Me.ckTb_flcondp.NTSUnCheckValue = "N"
        Me.ckTb_flcondp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTb_flcondp.Properties.Appearance.Options.UseBackColor = True
        Me.ckTb_flcondp.Properties.AutoHeight = False
        Me.ckTb_flcondp.Properties.Caption = "Condizioni particolari:"
        Me.ckTb_flcondp.Size = New System.Drawing.Size(125, 19)
        Me.ckTb_flcondp.TabIndex = 0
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbPrimo, Me.tlbPrecedente, Me.tlbSuccessivo, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbUltimo, Me.tlbStrumenti, Me.tlbDesLingua, Me.tlbCalcolaScadenze, Me.tlbImpostaStampante, Me.tlbDuplica})
        Me.NtsBarManager1.MaxItemId = 27
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDuplica), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrimo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecedente), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSuccessivo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbUltimo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbPrimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys))
        Me.tlbPrimo.Name = "tlbPrimo"
        Me.tlbPrimo.Visible = True
        '
        'tlbPrecedente
        '
        Me.tlbPrecedente.Caption = "Precedente"
        Me.tlbPrecedente.Glyph = CType(resources.GetObject("tlbPrecedente.Glyph"), System.Drawing.Image)
        Me.tlbPrecedente.GlyphPath = ""
        Me.tlbPrecedente.Id = 6
        Me.tlbPrecedente.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys))
        Me.tlbPrecedente.Name = "tlbPrecedente"
        Me.tlbPrecedente.Visible = True
        '
        'tlbSuccessivo
        '
        Me.tlbSuccessivo.Caption = "Successivo"
        Me.tlbSuccessivo.Glyph = CType(resources.GetObject("tlbSuccessivo.Glyph"), System.Drawing.Image)
        Me.tlbSuccessivo.GlyphPath = ""
        Me.tlbSuccessivo.Id = 7
        Me.tlbSuccessivo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys))
        Me.tlbSuccessivo.Name = "tlbSuccessivo"
        Me.tlbSuccessivo.Visible = True
        '
        'tlbUltimo
        '
        Me.tlbUltimo.Caption = "Ultimo"
        Me.tlbUltimo.Glyph = CType(resources.GetObject("tlbUltimo.Glyph"), System.Drawing.Image)
        Me.tlbUltimo.GlyphPath = ""
        Me.tlbUltimo.Id = 20
        Me.tlbUltimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys))
        Me.tlbUltimo.Name = "tlbUltimo"
        Me.tlbUltimo.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 22
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDesLingua), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCalcolaScadenze), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tlbStrumenti.Visible = True
        '
        'tlbDesLingua
        '
        Me.tlbDesLingua.Caption = "Descrizioni in lingua"
        Me.tlbDesLingua.GlyphPath = ""
        Me.tlbDesLingua.Id = 23
        Me.tlbDesLingua.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys))
        Me.tlbDesLingua.Name = "tlbDesLingua"
        Me.tlbDesLingua.Visible = True
        '
        'tlbCalcolaScadenze
        '
        Me.tlbCalcolaScadenze.Caption = "Calcola scadenze"
        Me.tlbCalcolaScadenze.GlyphPath = ""
        Me.tlbCalcolaScadenze.Id = 24
        Me.tlbCalcolaScadenze.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbCalcolaScadenze.Name = "tlbCalcolaScadenze"
        Me.tlbCalcolaScadenze.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta stampante"
        Me.tlbImpostaStampante.GlyphPath = ""
        Me.tlbImpostaStampante.Id = 25
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.GlyphPath = ""
        Me.tlbStampa.Id = 16
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.GlyphPath = ""
        Me.tlbStampaVideo.Id = 17
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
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
        'lbTb_tippaga
        '
        Me.lbTb_tippaga.AutoSize = True
        Me.lbTb_tippaga.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tippaga.Location = New System.Drawing.Point(10, 79)
        Me.lbTb_tippaga.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.lbTb_tippaga.Name = "lbTb_tippaga"
        Me.lbTb_tippaga.NTSDbField = ""
        Me.lbTb_tippaga.Size = New System.Drawing.Size(84, 13)
        Me.lbTb_tippaga.TabIndex = 36
        Me.lbTb_tippaga.Text = "Tipo pagamento"
        Me.lbTb_tippaga.Tooltip = ""
        Me.lbTb_tippaga.UseMnemonic = False
        '
        'lbTb_decpaga
        '
        Me.lbTb_decpaga.AutoSize = True
        Me.lbTb_decpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_decpaga.Location = New System.Drawing.Point(10, 102)
        Me.lbTb_decpaga.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.lbTb_decpaga.Name = "lbTb_decpaga"
        Me.lbTb_decpaga.NTSDbField = ""
        Me.lbTb_decpaga.Size = New System.Drawing.Size(75, 13)
        Me.lbTb_decpaga.TabIndex = 37
        Me.lbTb_decpaga.Text = "Tipo scadenza"
        Me.lbTb_decpaga.Tooltip = ""
        Me.lbTb_decpaga.UseMnemonic = False
        '
        'lbTb_prirata
        '
        Me.lbTb_prirata.AutoSize = True
        Me.lbTb_prirata.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_prirata.Location = New System.Drawing.Point(308, 80)
        Me.lbTb_prirata.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.lbTb_prirata.Name = "lbTb_prirata"
        Me.lbTb_prirata.NTSDbField = ""
        Me.lbTb_prirata.Size = New System.Drawing.Size(91, 13)
        Me.lbTb_prirata.TabIndex = 39
        Me.lbTb_prirata.Text = "Eccezione 1° rata"
        Me.lbTb_prirata.Tooltip = ""
        Me.lbTb_prirata.UseMnemonic = False
        '
        'cbTb_ggcalend
        '
        Me.cbTb_ggcalend.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_ggcalend.DataSource = Nothing
        Me.cbTb_ggcalend.DisplayMember = ""
        Me.cbTb_ggcalend.Location = New System.Drawing.Point(419, 99)
        Me.cbTb_ggcalend.Name = "cbTb_ggcalend"
        Me.cbTb_ggcalend.NTSDbField = ""
        Me.cbTb_ggcalend.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_ggcalend.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_ggcalend.Properties.AutoHeight = False
        Me.cbTb_ggcalend.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_ggcalend.Properties.DropDownRows = 30
        Me.cbTb_ggcalend.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_ggcalend.SelectedValue = ""
        Me.cbTb_ggcalend.Size = New System.Drawing.Size(214, 20)
        Me.cbTb_ggcalend.TabIndex = 47
        Me.cbTb_ggcalend.ValueMember = ""
        '
        'lbTb_ggcalend
        '
        Me.lbTb_ggcalend.AutoSize = True
        Me.lbTb_ggcalend.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_ggcalend.Location = New System.Drawing.Point(308, 102)
        Me.lbTb_ggcalend.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.lbTb_ggcalend.Name = "lbTb_ggcalend"
        Me.lbTb_ggcalend.NTSDbField = ""
        Me.lbTb_ggcalend.Size = New System.Drawing.Size(105, 13)
        Me.lbTb_ggcalend.TabIndex = 48
        Me.lbTb_ggcalend.Text = "Scadenza max entro"
        Me.lbTb_ggcalend.Tooltip = ""
        Me.lbTb_ggcalend.UseMnemonic = False
        '
        'tlbDuplica
        '
        Me.tlbDuplica.Caption = "Duplica"
        Me.tlbDuplica.Glyph = CType(resources.GetObject("tlbDuplica.Glyph"), System.Drawing.Image)
        Me.tlbDuplica.GlyphPath = ""
        Me.tlbDuplica.Id = 26
        Me.tlbDuplica.Name = "tlbDuplica"
        Me.tlbDuplica.Visible = True
        '
        'FRM__PAGA_F
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(646, 390)
        Me.Controls.Add(Me.cbTb_ggcalend)
        Me.Controls.Add(Me.lbTb_ggcalend)
        Me.Controls.Add(Me.lbTb_prirata)
        Me.Controls.Add(Me.lbTb_decpaga)
        Me.Controls.Add(Me.lbTb_tippaga)
        Me.Controls.Add(Me.fmCondPart)
        Me.Controls.Add(Me.edTb_concassp)
        Me.Controls.Add(Me.edTb_giofiss)
        Me.Controls.Add(Me.lbTb_giofiss)
        Me.Controls.Add(Me.cbTb_prirata)
        Me.Controls.Add(Me.edTb_mesees2)
        Me.Controls.Add(Me.edTb_mesees1)
        Me.Controls.Add(Me.lbTb_mesees)
        Me.Controls.Add(Me.ckTb_shiftm)
        Me.Controls.Add(Me.edTb_despaga)
        Me.Controls.Add(Me.edTb_datafdec)
        Me.Controls.Add(Me.cbTb_decpaga)
        Me.Controls.Add(Me.cbTb_tippaga)
        Me.Controls.Add(Me.lbTb_datafdec)
        Me.Controls.Add(Me.lbXx_concassp)
        Me.Controls.Add(Me.lbTb_concassp)
        Me.Controls.Add(Me.edTb_speinca)
        Me.Controls.Add(Me.edTb_scopaga)
        Me.Controls.Add(Me.lbTb_speinca)
        Me.Controls.Add(Me.lbTb_scopaga)
        Me.Controls.Add(Me.lbTb_gioperi)
        Me.Controls.Add(Me.lbTb_gioiniz)
        Me.Controls.Add(Me.edTb_gioiniz2)
        Me.Controls.Add(Me.edTb_gioperi)
        Me.Controls.Add(Me.edTb_gioiniz)
        Me.Controls.Add(Me.lbTb_numrate)
        Me.Controls.Add(Me.edTb_numrate)
        Me.Controls.Add(Me.lbTb_despaga)
        Me.Controls.Add(Me.lbTb_codpaga)
        Me.Controls.Add(Me.edTb_codpaga)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FRM__PAGA_F"
        Me.Text = "FORME DI PAGAMENTO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_codpaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_numrate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_gioiniz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_gioperi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_gioiniz2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_scopaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_speinca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_concassp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_tippaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_decpaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_datafdec.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_despaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckTb_shiftm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_mesees1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_mesees2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_prirata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_giofiss.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmCondPart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmCondPart.ResumeLayout(False)
        Me.fmCondPart.PerformLayout()
        CType(Me.cbTb_tipp_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_tipp_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_tipp_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_tipp_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_tipp_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_tipp_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_base_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_base_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_base_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_base_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_base_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_desp_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_desp_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_giorni_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_desp_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_giorni_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_desp_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_desp_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_giorni_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_desp_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_base_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_giorni_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_giorni_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_giorni_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_quota_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_quota_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_quota_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_quota_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_quota_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_quota_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckTb_flcondp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_ggcalend.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
