Partial Class FRMCSDALE
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCSDALE))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem
        Me.edCodlead = New SytaVan.NTSTextBoxNum
        Me.edTitolo = New SytaVan.NTSTextBoxStr
        Me.edSiglaric = New SytaVan.NTSTextBoxStr
        Me.lbCodlead = New SytaVan.NTSLabel
        Me.lbTitolo = New SytaVan.NTSLabel
        Me.lbSiglaric = New SytaVan.NTSLabel
        Me.edDescr1 = New SytaVan.NTSTextBoxStr
        Me.edDescr2 = New SytaVan.NTSTextBoxStr
        Me.lbDescr1 = New SytaVan.NTSLabel
        Me.edCap = New SytaVan.NTSTextBoxStr
        Me.edCitta = New SytaVan.NTSTextBoxStr
        Me.edProv = New SytaVan.NTSTextBoxStr
        Me.lbCap = New SytaVan.NTSLabel
        Me.edStato = New SytaVan.NTSTextBoxStr
        Me.lbXx_stato = New SytaVan.NTSLabel
        Me.edCodfis = New SytaVan.NTSTextBoxStr
        Me.edPariva = New SytaVan.NTSTextBoxStr
        Me.lbStato = New SytaVan.NTSLabel
        Me.lbCodfis = New SytaVan.NTSLabel
        Me.edOpinc = New SytaVan.NTSTextBoxNum
        Me.lbXx_opinc = New SytaVan.NTSLabel
        Me.lbTelef = New SytaVan.NTSLabel
        Me.edTelef = New SytaVan.NTSTextBoxStr
        Me.lbFaxtlx = New SytaVan.NTSLabel
        Me.edFaxtlx = New SytaVan.NTSTextBoxStr
        Me.lbCell = New SytaVan.NTSLabel
        Me.edCell = New SytaVan.NTSTextBoxStr
        Me.lbEmail = New SytaVan.NTSLabel
        Me.edEmail = New SytaVan.NTSTextBoxStr
        Me.lbUsaem = New SytaVan.NTSLabel
        Me.edUsaem = New SytaVan.NTSTextBoxStr
        Me.lbOpinc = New SytaVan.NTSLabel
        Me.edStatus = New SytaVan.NTSTextBoxStr
        Me.lbStatus = New SytaVan.NTSLabel
        Me.edZona = New SytaVan.NTSTextBoxNum
        Me.lbXx_zona = New SytaVan.NTSLabel
        Me.lbZona = New SytaVan.NTSLabel
        Me.lbCateg = New SytaVan.NTSLabel
        Me.lbXx_categ = New SytaVan.NTSLabel
        Me.edCateg = New SytaVan.NTSTextBoxNum
        Me.lbAgente = New SytaVan.NTSLabel
        Me.lbXx_agente = New SytaVan.NTSLabel
        Me.edAgente = New SytaVan.NTSTextBoxNum
        Me.lbAgente2 = New SytaVan.NTSLabel
        Me.lbXx_agente2 = New SytaVan.NTSLabel
        Me.edAgente2 = New SytaVan.NTSTextBoxNum
        Me.lbCodcana = New SytaVan.NTSLabel
        Me.lbXx_codcana = New SytaVan.NTSLabel
        Me.edCodcana = New SytaVan.NTSTextBoxNum
        Me.lbCodpartn = New SytaVan.NTSLabel
        Me.lbXx_codpartn = New SytaVan.NTSLabel
        Me.edCodpartn = New SytaVan.NTSTextBoxNum
        Me.lbCodperv = New SytaVan.NTSLabel
        Me.lbXx_codperv = New SytaVan.NTSLabel
        Me.edCodperv = New SytaVan.NTSTextBoxNum
        Me.lbAbi = New SytaVan.NTSLabel
        Me.edAbi = New SytaVan.NTSTextBoxNum
        Me.lbCab = New SytaVan.NTSLabel
        Me.edCab = New SytaVan.NTSTextBoxNum
        Me.edBanc1 = New SytaVan.NTSTextBoxStr
        Me.edBanc2 = New SytaVan.NTSTextBoxStr
        Me.lbListino = New SytaVan.NTSLabel
        Me.lbXx_listino = New SytaVan.NTSLabel
        Me.edListino = New SytaVan.NTSTextBoxNum
        Me.lbClascon = New SytaVan.NTSLabel
        Me.lbXx_clascon = New SytaVan.NTSLabel
        Me.edClascon = New SytaVan.NTSTextBoxNum
        Me.edNote = New SytaVan.NTSTextBoxStr
        Me.lbNote = New SytaVan.NTSLabel
        Me.fmSito = New SytaVan.NTSGroupBox
        Me.lbWebpwd = New SytaVan.NTSLabel
        Me.edWebpwd = New SytaVan.NTSTextBoxStr
        Me.lbWebuid = New SytaVan.NTSLabel
        Me.edWebuid = New SytaVan.NTSTextBoxStr
        Me.lbWebsite = New SytaVan.NTSLabel
        Me.edWebsite = New SytaVan.NTSTextBoxStr
        Me.lbContatt = New SytaVan.NTSLabel
        Me.edContatt = New SytaVan.NTSTextBoxStr
        Me.lbPrivacy = New SytaVan.NTSLabel
        Me.edPrivacy = New SytaVan.NTSTextBoxStr
        Me.ckNonint = New SytaVan.NTSCheckBox
        Me.ckContattato = New SytaVan.NTSCheckBox
        Me.cmdEstensioni = New SytaVan.NTSButton
        Me.cmdNote = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.edIndir = New SytaVan.NTSTextBoxStr
        Me.lbIndir = New SytaVan.NTSLabel
        Me.edNote2 = New SytaVan.NTSTextBoxStr
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodlead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTitolo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSiglaric.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDescr1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDescr2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCap.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCitta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edProv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edStato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodfis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPariva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOpinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTelef.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFaxtlx.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCell.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edUsaem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edZona.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCateg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAgente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAgente2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodcana.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodpartn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodperv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAbi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edBanc1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edBanc2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edListino.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edClascon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmSito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmSito.SuspendLayout()
        CType(Me.edWebpwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edWebuid.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edWebsite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edContatt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPrivacy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNonint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckContattato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edIndir.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNote2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Image = CType(resources.GetObject("frmPopup.Appearance.Image"), System.Drawing.Image)
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        Me.frmPopup.ClientSize = New System.Drawing.Size(77, 21)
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
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbImpostaStampante})
        Me.NtsBarManager1.MaxItemId = 16
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta stampante"
        Me.tlbImpostaStampante.Id = 15
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'edCodlead
        '
        Me.edCodlead.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodlead.Location = New System.Drawing.Point(124, 12)
        Me.edCodlead.Name = "edCodlead"
        Me.edCodlead.NTSDbField = ""
        Me.edCodlead.NTSFormat = "0"
        Me.edCodlead.NTSForzaVisZoom = False
        Me.edCodlead.NTSOldValue = ""
        Me.edCodlead.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodlead.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodlead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodlead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodlead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodlead.Properties.MaxLength = 65536
        Me.edCodlead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodlead.Size = New System.Drawing.Size(100, 20)
        Me.edCodlead.TabIndex = 4
        '
        'edTitolo
        '
        Me.edTitolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTitolo.Location = New System.Drawing.Point(324, 12)
        Me.edTitolo.Name = "edTitolo"
        Me.edTitolo.NTSDbField = ""
        Me.edTitolo.NTSForzaVisZoom = False
        Me.edTitolo.NTSOldValue = ""
        Me.edTitolo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTitolo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTitolo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTitolo.Properties.MaxLength = 65536
        Me.edTitolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTitolo.Size = New System.Drawing.Size(133, 20)
        Me.edTitolo.TabIndex = 5
        '
        'edSiglaric
        '
        Me.edSiglaric.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSiglaric.Location = New System.Drawing.Point(555, 12)
        Me.edSiglaric.Name = "edSiglaric"
        Me.edSiglaric.NTSDbField = ""
        Me.edSiglaric.NTSForzaVisZoom = False
        Me.edSiglaric.NTSOldValue = ""
        Me.edSiglaric.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSiglaric.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSiglaric.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSiglaric.Properties.MaxLength = 65536
        Me.edSiglaric.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSiglaric.Size = New System.Drawing.Size(175, 20)
        Me.edSiglaric.TabIndex = 6
        '
        'lbCodlead
        '
        Me.lbCodlead.AutoSize = True
        Me.lbCodlead.BackColor = System.Drawing.Color.Transparent
        Me.lbCodlead.Location = New System.Drawing.Point(12, 15)
        Me.lbCodlead.Name = "lbCodlead"
        Me.lbCodlead.NTSDbField = ""
        Me.lbCodlead.Size = New System.Drawing.Size(44, 13)
        Me.lbCodlead.TabIndex = 7
        Me.lbCodlead.Text = "ID Lead"
        Me.lbCodlead.UseMnemonic = False
        '
        'lbTitolo
        '
        Me.lbTitolo.AutoSize = True
        Me.lbTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lbTitolo.Location = New System.Drawing.Point(269, 15)
        Me.lbTitolo.Name = "lbTitolo"
        Me.lbTitolo.NTSDbField = ""
        Me.lbTitolo.Size = New System.Drawing.Size(33, 13)
        Me.lbTitolo.TabIndex = 8
        Me.lbTitolo.Text = "Titolo"
        Me.lbTitolo.UseMnemonic = False
        '
        'lbSiglaric
        '
        Me.lbSiglaric.AutoSize = True
        Me.lbSiglaric.BackColor = System.Drawing.Color.Transparent
        Me.lbSiglaric.Location = New System.Drawing.Point(463, 15)
        Me.lbSiglaric.Name = "lbSiglaric"
        Me.lbSiglaric.NTSDbField = ""
        Me.lbSiglaric.Size = New System.Drawing.Size(75, 13)
        Me.lbSiglaric.TabIndex = 9
        Me.lbSiglaric.Text = "Sigla di ricerca"
        Me.lbSiglaric.UseMnemonic = False
        '
        'edDescr1
        '
        Me.edDescr1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDescr1.Location = New System.Drawing.Point(124, 36)
        Me.edDescr1.Name = "edDescr1"
        Me.edDescr1.NTSDbField = ""
        Me.edDescr1.NTSForzaVisZoom = False
        Me.edDescr1.NTSOldValue = ""
        Me.edDescr1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescr1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescr1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDescr1.Properties.MaxLength = 65536
        Me.edDescr1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescr1.Size = New System.Drawing.Size(333, 20)
        Me.edDescr1.TabIndex = 10
        '
        'edDescr2
        '
        Me.edDescr2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDescr2.Location = New System.Drawing.Point(124, 60)
        Me.edDescr2.Name = "edDescr2"
        Me.edDescr2.NTSDbField = ""
        Me.edDescr2.NTSForzaVisZoom = False
        Me.edDescr2.NTSOldValue = ""
        Me.edDescr2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescr2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescr2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDescr2.Properties.MaxLength = 65536
        Me.edDescr2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescr2.Size = New System.Drawing.Size(333, 20)
        Me.edDescr2.TabIndex = 11
        '
        'lbDescr1
        '
        Me.lbDescr1.AutoSize = True
        Me.lbDescr1.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr1.Location = New System.Drawing.Point(12, 39)
        Me.lbDescr1.Name = "lbDescr1"
        Me.lbDescr1.NTSDbField = ""
        Me.lbDescr1.Size = New System.Drawing.Size(81, 13)
        Me.lbDescr1.TabIndex = 12
        Me.lbDescr1.Text = "Ragione sociale"
        Me.lbDescr1.UseMnemonic = False
        '
        'edCap
        '
        Me.edCap.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCap.Location = New System.Drawing.Point(123, 109)
        Me.edCap.Name = "edCap"
        Me.edCap.NTSDbField = ""
        Me.edCap.NTSForzaVisZoom = False
        Me.edCap.NTSOldValue = ""
        Me.edCap.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCap.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCap.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCap.Properties.MaxLength = 65536
        Me.edCap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCap.Size = New System.Drawing.Size(83, 20)
        Me.edCap.TabIndex = 13
        '
        'edCitta
        '
        Me.edCitta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCitta.Location = New System.Drawing.Point(212, 109)
        Me.edCitta.Name = "edCitta"
        Me.edCitta.NTSDbField = ""
        Me.edCitta.NTSForzaVisZoom = False
        Me.edCitta.NTSOldValue = ""
        Me.edCitta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCitta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCitta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCitta.Properties.MaxLength = 65536
        Me.edCitta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCitta.Size = New System.Drawing.Size(191, 20)
        Me.edCitta.TabIndex = 14
        '
        'edProv
        '
        Me.edProv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edProv.Location = New System.Drawing.Point(409, 109)
        Me.edProv.Name = "edProv"
        Me.edProv.NTSDbField = ""
        Me.edProv.NTSForzaVisZoom = False
        Me.edProv.NTSOldValue = ""
        Me.edProv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edProv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edProv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edProv.Properties.MaxLength = 65536
        Me.edProv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edProv.Size = New System.Drawing.Size(47, 20)
        Me.edProv.TabIndex = 15
        '
        'lbCap
        '
        Me.lbCap.AutoSize = True
        Me.lbCap.BackColor = System.Drawing.Color.Transparent
        Me.lbCap.Location = New System.Drawing.Point(11, 112)
        Me.lbCap.Name = "lbCap"
        Me.lbCap.NTSDbField = ""
        Me.lbCap.Size = New System.Drawing.Size(96, 13)
        Me.lbCap.TabIndex = 16
        Me.lbCap.Text = "C.A.P./Città/Prov."
        Me.lbCap.UseMnemonic = False
        '
        'edStato
        '
        Me.edStato.Cursor = System.Windows.Forms.Cursors.Default
        Me.edStato.Location = New System.Drawing.Point(123, 133)
        Me.edStato.Name = "edStato"
        Me.edStato.NTSDbField = ""
        Me.edStato.NTSForzaVisZoom = False
        Me.edStato.NTSOldValue = ""
        Me.edStato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edStato.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edStato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edStato.Properties.MaxLength = 65536
        Me.edStato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edStato.Size = New System.Drawing.Size(68, 20)
        Me.edStato.TabIndex = 17
        '
        'lbXx_stato
        '
        Me.lbXx_stato.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_stato.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_stato.Location = New System.Drawing.Point(197, 133)
        Me.lbXx_stato.Name = "lbXx_stato"
        Me.lbXx_stato.NTSDbField = ""
        Me.lbXx_stato.Size = New System.Drawing.Size(259, 20)
        Me.lbXx_stato.TabIndex = 19
        Me.lbXx_stato.UseMnemonic = False
        '
        'edCodfis
        '
        Me.edCodfis.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodfis.Location = New System.Drawing.Point(123, 157)
        Me.edCodfis.Name = "edCodfis"
        Me.edCodfis.NTSDbField = ""
        Me.edCodfis.NTSForzaVisZoom = False
        Me.edCodfis.NTSOldValue = ""
        Me.edCodfis.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodfis.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodfis.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodfis.Properties.MaxLength = 65536
        Me.edCodfis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodfis.Size = New System.Drawing.Size(154, 20)
        Me.edCodfis.TabIndex = 20
        '
        'edPariva
        '
        Me.edPariva.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPariva.Location = New System.Drawing.Point(283, 157)
        Me.edPariva.Name = "edPariva"
        Me.edPariva.NTSDbField = ""
        Me.edPariva.NTSForzaVisZoom = False
        Me.edPariva.NTSOldValue = ""
        Me.edPariva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPariva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPariva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPariva.Properties.MaxLength = 65536
        Me.edPariva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPariva.Size = New System.Drawing.Size(173, 20)
        Me.edPariva.TabIndex = 21
        '
        'lbStato
        '
        Me.lbStato.AutoSize = True
        Me.lbStato.BackColor = System.Drawing.Color.Transparent
        Me.lbStato.Location = New System.Drawing.Point(11, 136)
        Me.lbStato.Name = "lbStato"
        Me.lbStato.NTSDbField = ""
        Me.lbStato.Size = New System.Drawing.Size(33, 13)
        Me.lbStato.TabIndex = 22
        Me.lbStato.Text = "Stato"
        Me.lbStato.UseMnemonic = False
        '
        'lbCodfis
        '
        Me.lbCodfis.AutoSize = True
        Me.lbCodfis.BackColor = System.Drawing.Color.Transparent
        Me.lbCodfis.Location = New System.Drawing.Point(11, 160)
        Me.lbCodfis.Name = "lbCodfis"
        Me.lbCodfis.NTSDbField = ""
        Me.lbCodfis.Size = New System.Drawing.Size(58, 13)
        Me.lbCodfis.TabIndex = 23
        Me.lbCodfis.Text = "C.F./P.Iva"
        Me.lbCodfis.UseMnemonic = False
        '
        'edOpinc
        '
        Me.edOpinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOpinc.Location = New System.Drawing.Point(123, 181)
        Me.edOpinc.Name = "edOpinc"
        Me.edOpinc.NTSDbField = ""
        Me.edOpinc.NTSFormat = "0"
        Me.edOpinc.NTSForzaVisZoom = False
        Me.edOpinc.NTSOldValue = ""
        Me.edOpinc.Properties.Appearance.Options.UseTextOptions = True
        Me.edOpinc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOpinc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOpinc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOpinc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edOpinc.Properties.MaxLength = 65536
        Me.edOpinc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOpinc.Size = New System.Drawing.Size(100, 20)
        Me.edOpinc.TabIndex = 24
        '
        'lbXx_opinc
        '
        Me.lbXx_opinc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_opinc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_opinc.Location = New System.Drawing.Point(229, 181)
        Me.lbXx_opinc.Name = "lbXx_opinc"
        Me.lbXx_opinc.NTSDbField = ""
        Me.lbXx_opinc.Size = New System.Drawing.Size(227, 20)
        Me.lbXx_opinc.TabIndex = 25
        Me.lbXx_opinc.UseMnemonic = False
        '
        'lbTelef
        '
        Me.lbTelef.AutoSize = True
        Me.lbTelef.BackColor = System.Drawing.Color.Transparent
        Me.lbTelef.Location = New System.Drawing.Point(463, 41)
        Me.lbTelef.Name = "lbTelef"
        Me.lbTelef.NTSDbField = ""
        Me.lbTelef.Size = New System.Drawing.Size(49, 13)
        Me.lbTelef.TabIndex = 27
        Me.lbTelef.Text = "Telefono"
        Me.lbTelef.UseMnemonic = False
        '
        'edTelef
        '
        Me.edTelef.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTelef.Location = New System.Drawing.Point(555, 36)
        Me.edTelef.Name = "edTelef"
        Me.edTelef.NTSDbField = ""
        Me.edTelef.NTSForzaVisZoom = False
        Me.edTelef.NTSOldValue = ""
        Me.edTelef.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTelef.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTelef.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTelef.Properties.MaxLength = 65536
        Me.edTelef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTelef.Size = New System.Drawing.Size(175, 20)
        Me.edTelef.TabIndex = 26
        '
        'lbFaxtlx
        '
        Me.lbFaxtlx.AutoSize = True
        Me.lbFaxtlx.BackColor = System.Drawing.Color.Transparent
        Me.lbFaxtlx.Location = New System.Drawing.Point(463, 67)
        Me.lbFaxtlx.Name = "lbFaxtlx"
        Me.lbFaxtlx.NTSDbField = ""
        Me.lbFaxtlx.Size = New System.Drawing.Size(25, 13)
        Me.lbFaxtlx.TabIndex = 29
        Me.lbFaxtlx.Text = "Fax"
        Me.lbFaxtlx.UseMnemonic = False
        '
        'edFaxtlx
        '
        Me.edFaxtlx.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFaxtlx.Location = New System.Drawing.Point(555, 60)
        Me.edFaxtlx.Name = "edFaxtlx"
        Me.edFaxtlx.NTSDbField = ""
        Me.edFaxtlx.NTSForzaVisZoom = False
        Me.edFaxtlx.NTSOldValue = ""
        Me.edFaxtlx.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFaxtlx.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFaxtlx.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edFaxtlx.Properties.MaxLength = 65536
        Me.edFaxtlx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFaxtlx.Size = New System.Drawing.Size(175, 20)
        Me.edFaxtlx.TabIndex = 28
        '
        'lbCell
        '
        Me.lbCell.AutoSize = True
        Me.lbCell.BackColor = System.Drawing.Color.Transparent
        Me.lbCell.Location = New System.Drawing.Point(463, 89)
        Me.lbCell.Name = "lbCell"
        Me.lbCell.NTSDbField = ""
        Me.lbCell.Size = New System.Drawing.Size(48, 13)
        Me.lbCell.TabIndex = 31
        Me.lbCell.Text = "Cellulare"
        Me.lbCell.UseMnemonic = False
        '
        'edCell
        '
        Me.edCell.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCell.Location = New System.Drawing.Point(555, 84)
        Me.edCell.Name = "edCell"
        Me.edCell.NTSDbField = ""
        Me.edCell.NTSForzaVisZoom = False
        Me.edCell.NTSOldValue = ""
        Me.edCell.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCell.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCell.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCell.Properties.MaxLength = 65536
        Me.edCell.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCell.Size = New System.Drawing.Size(175, 20)
        Me.edCell.TabIndex = 30
        '
        'lbEmail
        '
        Me.lbEmail.AutoSize = True
        Me.lbEmail.BackColor = System.Drawing.Color.Transparent
        Me.lbEmail.Location = New System.Drawing.Point(463, 109)
        Me.lbEmail.Name = "lbEmail"
        Me.lbEmail.NTSDbField = ""
        Me.lbEmail.Size = New System.Drawing.Size(35, 13)
        Me.lbEmail.TabIndex = 33
        Me.lbEmail.Text = "E-mail"
        Me.lbEmail.UseMnemonic = False
        '
        'edEmail
        '
        Me.edEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEmail.Location = New System.Drawing.Point(555, 108)
        Me.edEmail.Name = "edEmail"
        Me.edEmail.NTSDbField = ""
        Me.edEmail.NTSForzaVisZoom = False
        Me.edEmail.NTSOldValue = ""
        Me.edEmail.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEmail.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEmail.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEmail.Properties.MaxLength = 65536
        Me.edEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEmail.Size = New System.Drawing.Size(175, 20)
        Me.edEmail.TabIndex = 32
        '
        'lbUsaem
        '
        Me.lbUsaem.AutoSize = True
        Me.lbUsaem.BackColor = System.Drawing.Color.Transparent
        Me.lbUsaem.Location = New System.Drawing.Point(463, 135)
        Me.lbUsaem.Name = "lbUsaem"
        Me.lbUsaem.NTSDbField = ""
        Me.lbUsaem.Size = New System.Drawing.Size(86, 13)
        Me.lbUsaem.TabIndex = 35
        Me.lbUsaem.Text = "Modalità corrisp."
        Me.lbUsaem.UseMnemonic = False
        '
        'edUsaem
        '
        Me.edUsaem.Cursor = System.Windows.Forms.Cursors.Default
        Me.edUsaem.Location = New System.Drawing.Point(555, 132)
        Me.edUsaem.Name = "edUsaem"
        Me.edUsaem.NTSDbField = ""
        Me.edUsaem.NTSForzaVisZoom = False
        Me.edUsaem.NTSOldValue = ""
        Me.edUsaem.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edUsaem.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edUsaem.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edUsaem.Properties.MaxLength = 65536
        Me.edUsaem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edUsaem.Size = New System.Drawing.Size(175, 20)
        Me.edUsaem.TabIndex = 34
        '
        'lbOpinc
        '
        Me.lbOpinc.AutoSize = True
        Me.lbOpinc.BackColor = System.Drawing.Color.Transparent
        Me.lbOpinc.Location = New System.Drawing.Point(11, 184)
        Me.lbOpinc.Name = "lbOpinc"
        Me.lbOpinc.NTSDbField = ""
        Me.lbOpinc.Size = New System.Drawing.Size(106, 13)
        Me.lbOpinc.TabIndex = 36
        Me.lbOpinc.Text = "Operatore incaricato"
        Me.lbOpinc.UseMnemonic = False
        '
        'edStatus
        '
        Me.edStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.edStatus.Location = New System.Drawing.Point(123, 205)
        Me.edStatus.Name = "edStatus"
        Me.edStatus.NTSDbField = ""
        Me.edStatus.NTSForzaVisZoom = False
        Me.edStatus.NTSOldValue = ""
        Me.edStatus.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edStatus.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edStatus.Properties.MaxLength = 65536
        Me.edStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edStatus.Size = New System.Drawing.Size(178, 20)
        Me.edStatus.TabIndex = 37
        '
        'lbStatus
        '
        Me.lbStatus.AutoSize = True
        Me.lbStatus.BackColor = System.Drawing.Color.Transparent
        Me.lbStatus.Location = New System.Drawing.Point(11, 208)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.NTSDbField = ""
        Me.lbStatus.Size = New System.Drawing.Size(38, 13)
        Me.lbStatus.TabIndex = 38
        Me.lbStatus.Text = "Status"
        Me.lbStatus.UseMnemonic = False
        '
        'edZona
        '
        Me.edZona.Cursor = System.Windows.Forms.Cursors.Default
        Me.edZona.Location = New System.Drawing.Point(123, 229)
        Me.edZona.Name = "edZona"
        Me.edZona.NTSDbField = ""
        Me.edZona.NTSFormat = "0"
        Me.edZona.NTSForzaVisZoom = False
        Me.edZona.NTSOldValue = ""
        Me.edZona.Properties.Appearance.Options.UseTextOptions = True
        Me.edZona.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edZona.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edZona.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edZona.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edZona.Properties.MaxLength = 65536
        Me.edZona.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edZona.Size = New System.Drawing.Size(68, 20)
        Me.edZona.TabIndex = 39
        '
        'lbXx_zona
        '
        Me.lbXx_zona.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_zona.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_zona.Location = New System.Drawing.Point(197, 229)
        Me.lbXx_zona.Name = "lbXx_zona"
        Me.lbXx_zona.NTSDbField = ""
        Me.lbXx_zona.Size = New System.Drawing.Size(259, 20)
        Me.lbXx_zona.TabIndex = 40
        Me.lbXx_zona.UseMnemonic = False
        '
        'lbZona
        '
        Me.lbZona.AutoSize = True
        Me.lbZona.BackColor = System.Drawing.Color.Transparent
        Me.lbZona.Location = New System.Drawing.Point(11, 232)
        Me.lbZona.Name = "lbZona"
        Me.lbZona.NTSDbField = ""
        Me.lbZona.Size = New System.Drawing.Size(31, 13)
        Me.lbZona.TabIndex = 41
        Me.lbZona.Text = "Zona"
        Me.lbZona.UseMnemonic = False
        '
        'lbCateg
        '
        Me.lbCateg.AutoSize = True
        Me.lbCateg.BackColor = System.Drawing.Color.Transparent
        Me.lbCateg.Location = New System.Drawing.Point(11, 254)
        Me.lbCateg.Name = "lbCateg"
        Me.lbCateg.NTSDbField = ""
        Me.lbCateg.Size = New System.Drawing.Size(54, 13)
        Me.lbCateg.TabIndex = 44
        Me.lbCateg.Text = "Categoria"
        Me.lbCateg.UseMnemonic = False
        '
        'lbXx_categ
        '
        Me.lbXx_categ.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_categ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_categ.Location = New System.Drawing.Point(197, 253)
        Me.lbXx_categ.Name = "lbXx_categ"
        Me.lbXx_categ.NTSDbField = ""
        Me.lbXx_categ.Size = New System.Drawing.Size(259, 20)
        Me.lbXx_categ.TabIndex = 43
        Me.lbXx_categ.UseMnemonic = False
        '
        'edCateg
        '
        Me.edCateg.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCateg.Location = New System.Drawing.Point(123, 253)
        Me.edCateg.Name = "edCateg"
        Me.edCateg.NTSDbField = ""
        Me.edCateg.NTSFormat = "0"
        Me.edCateg.NTSForzaVisZoom = False
        Me.edCateg.NTSOldValue = ""
        Me.edCateg.Properties.Appearance.Options.UseTextOptions = True
        Me.edCateg.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCateg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCateg.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCateg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCateg.Properties.MaxLength = 65536
        Me.edCateg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCateg.Size = New System.Drawing.Size(68, 20)
        Me.edCateg.TabIndex = 42
        '
        'lbAgente
        '
        Me.lbAgente.AutoSize = True
        Me.lbAgente.BackColor = System.Drawing.Color.Transparent
        Me.lbAgente.Location = New System.Drawing.Point(11, 280)
        Me.lbAgente.Name = "lbAgente"
        Me.lbAgente.NTSDbField = ""
        Me.lbAgente.Size = New System.Drawing.Size(51, 13)
        Me.lbAgente.TabIndex = 47
        Me.lbAgente.Text = "Agente 1"
        Me.lbAgente.UseMnemonic = False
        '
        'lbXx_agente
        '
        Me.lbXx_agente.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_agente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_agente.Location = New System.Drawing.Point(197, 277)
        Me.lbXx_agente.Name = "lbXx_agente"
        Me.lbXx_agente.NTSDbField = ""
        Me.lbXx_agente.Size = New System.Drawing.Size(259, 20)
        Me.lbXx_agente.TabIndex = 46
        Me.lbXx_agente.UseMnemonic = False
        '
        'edAgente
        '
        Me.edAgente.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAgente.Location = New System.Drawing.Point(123, 277)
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
        Me.edAgente.Size = New System.Drawing.Size(68, 20)
        Me.edAgente.TabIndex = 45
        '
        'lbAgente2
        '
        Me.lbAgente2.AutoSize = True
        Me.lbAgente2.BackColor = System.Drawing.Color.Transparent
        Me.lbAgente2.Location = New System.Drawing.Point(11, 306)
        Me.lbAgente2.Name = "lbAgente2"
        Me.lbAgente2.NTSDbField = ""
        Me.lbAgente2.Size = New System.Drawing.Size(51, 13)
        Me.lbAgente2.TabIndex = 50
        Me.lbAgente2.Text = "Agente 2"
        Me.lbAgente2.UseMnemonic = False
        '
        'lbXx_agente2
        '
        Me.lbXx_agente2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_agente2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_agente2.Location = New System.Drawing.Point(197, 301)
        Me.lbXx_agente2.Name = "lbXx_agente2"
        Me.lbXx_agente2.NTSDbField = ""
        Me.lbXx_agente2.Size = New System.Drawing.Size(259, 20)
        Me.lbXx_agente2.TabIndex = 49
        Me.lbXx_agente2.UseMnemonic = False
        '
        'edAgente2
        '
        Me.edAgente2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAgente2.Location = New System.Drawing.Point(123, 301)
        Me.edAgente2.Name = "edAgente2"
        Me.edAgente2.NTSDbField = ""
        Me.edAgente2.NTSFormat = "0"
        Me.edAgente2.NTSForzaVisZoom = False
        Me.edAgente2.NTSOldValue = ""
        Me.edAgente2.Properties.Appearance.Options.UseTextOptions = True
        Me.edAgente2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAgente2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAgente2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAgente2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAgente2.Properties.MaxLength = 65536
        Me.edAgente2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAgente2.Size = New System.Drawing.Size(68, 20)
        Me.edAgente2.TabIndex = 48
        '
        'lbCodcana
        '
        Me.lbCodcana.AutoSize = True
        Me.lbCodcana.BackColor = System.Drawing.Color.Transparent
        Me.lbCodcana.Location = New System.Drawing.Point(11, 328)
        Me.lbCodcana.Name = "lbCodcana"
        Me.lbCodcana.NTSDbField = ""
        Me.lbCodcana.Size = New System.Drawing.Size(90, 13)
        Me.lbCodcana.TabIndex = 53
        Me.lbCodcana.Text = "Canale di vendita"
        Me.lbCodcana.UseMnemonic = False
        '
        'lbXx_codcana
        '
        Me.lbXx_codcana.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcana.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcana.Location = New System.Drawing.Point(197, 325)
        Me.lbXx_codcana.Name = "lbXx_codcana"
        Me.lbXx_codcana.NTSDbField = ""
        Me.lbXx_codcana.Size = New System.Drawing.Size(259, 20)
        Me.lbXx_codcana.TabIndex = 52
        Me.lbXx_codcana.UseMnemonic = False
        '
        'edCodcana
        '
        Me.edCodcana.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodcana.Location = New System.Drawing.Point(123, 325)
        Me.edCodcana.Name = "edCodcana"
        Me.edCodcana.NTSDbField = ""
        Me.edCodcana.NTSFormat = "0"
        Me.edCodcana.NTSForzaVisZoom = False
        Me.edCodcana.NTSOldValue = ""
        Me.edCodcana.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodcana.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodcana.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodcana.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodcana.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodcana.Properties.MaxLength = 65536
        Me.edCodcana.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodcana.Size = New System.Drawing.Size(68, 20)
        Me.edCodcana.TabIndex = 51
        '
        'lbCodpartn
        '
        Me.lbCodpartn.AutoSize = True
        Me.lbCodpartn.BackColor = System.Drawing.Color.Transparent
        Me.lbCodpartn.Location = New System.Drawing.Point(11, 352)
        Me.lbCodpartn.Name = "lbCodpartn"
        Me.lbCodpartn.NTSDbField = ""
        Me.lbCodpartn.Size = New System.Drawing.Size(43, 13)
        Me.lbCodpartn.TabIndex = 56
        Me.lbCodpartn.Text = "Partner"
        Me.lbCodpartn.UseMnemonic = False
        '
        'lbXx_codpartn
        '
        Me.lbXx_codpartn.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codpartn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codpartn.Location = New System.Drawing.Point(212, 349)
        Me.lbXx_codpartn.Name = "lbXx_codpartn"
        Me.lbXx_codpartn.NTSDbField = ""
        Me.lbXx_codpartn.Size = New System.Drawing.Size(244, 20)
        Me.lbXx_codpartn.TabIndex = 55
        Me.lbXx_codpartn.UseMnemonic = False
        '
        'edCodpartn
        '
        Me.edCodpartn.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodpartn.Location = New System.Drawing.Point(123, 349)
        Me.edCodpartn.Name = "edCodpartn"
        Me.edCodpartn.NTSDbField = ""
        Me.edCodpartn.NTSFormat = "0"
        Me.edCodpartn.NTSForzaVisZoom = False
        Me.edCodpartn.NTSOldValue = ""
        Me.edCodpartn.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodpartn.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodpartn.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodpartn.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodpartn.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodpartn.Properties.MaxLength = 65536
        Me.edCodpartn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodpartn.Size = New System.Drawing.Size(83, 20)
        Me.edCodpartn.TabIndex = 54
        '
        'lbCodperv
        '
        Me.lbCodperv.AutoSize = True
        Me.lbCodperv.BackColor = System.Drawing.Color.Transparent
        Me.lbCodperv.Location = New System.Drawing.Point(11, 376)
        Me.lbCodperv.Name = "lbCodperv"
        Me.lbCodperv.NTSDbField = ""
        Me.lbCodperv.Size = New System.Drawing.Size(107, 13)
        Me.lbCodperv.TabIndex = 59
        Me.lbCodperv.Text = "Modalità acquisizione"
        Me.lbCodperv.UseMnemonic = False
        '
        'lbXx_codperv
        '
        Me.lbXx_codperv.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codperv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codperv.Location = New System.Drawing.Point(197, 372)
        Me.lbXx_codperv.Name = "lbXx_codperv"
        Me.lbXx_codperv.NTSDbField = ""
        Me.lbXx_codperv.Size = New System.Drawing.Size(259, 20)
        Me.lbXx_codperv.TabIndex = 58
        Me.lbXx_codperv.UseMnemonic = False
        '
        'edCodperv
        '
        Me.edCodperv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodperv.Location = New System.Drawing.Point(123, 373)
        Me.edCodperv.Name = "edCodperv"
        Me.edCodperv.NTSDbField = ""
        Me.edCodperv.NTSFormat = "0"
        Me.edCodperv.NTSForzaVisZoom = False
        Me.edCodperv.NTSOldValue = ""
        Me.edCodperv.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodperv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodperv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodperv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodperv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodperv.Properties.MaxLength = 65536
        Me.edCodperv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodperv.Size = New System.Drawing.Size(68, 20)
        Me.edCodperv.TabIndex = 57
        '
        'lbAbi
        '
        Me.lbAbi.AutoSize = True
        Me.lbAbi.BackColor = System.Drawing.Color.Transparent
        Me.lbAbi.Location = New System.Drawing.Point(11, 400)
        Me.lbAbi.Name = "lbAbi"
        Me.lbAbi.NTSDbField = ""
        Me.lbAbi.Size = New System.Drawing.Size(56, 13)
        Me.lbAbi.TabIndex = 62
        Me.lbAbi.Text = "ABI Banca"
        Me.lbAbi.UseMnemonic = False
        '
        'edAbi
        '
        Me.edAbi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAbi.Location = New System.Drawing.Point(123, 397)
        Me.edAbi.Name = "edAbi"
        Me.edAbi.NTSDbField = ""
        Me.edAbi.NTSFormat = "0"
        Me.edAbi.NTSForzaVisZoom = False
        Me.edAbi.NTSOldValue = ""
        Me.edAbi.Properties.Appearance.Options.UseTextOptions = True
        Me.edAbi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAbi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAbi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAbi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAbi.Properties.MaxLength = 65536
        Me.edAbi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAbi.Size = New System.Drawing.Size(83, 20)
        Me.edAbi.TabIndex = 60
        '
        'lbCab
        '
        Me.lbCab.AutoSize = True
        Me.lbCab.BackColor = System.Drawing.Color.Transparent
        Me.lbCab.Location = New System.Drawing.Point(11, 424)
        Me.lbCab.Name = "lbCab"
        Me.lbCab.NTSDbField = ""
        Me.lbCab.Size = New System.Drawing.Size(56, 13)
        Me.lbCab.TabIndex = 65
        Me.lbCab.Text = "CAB Filiale"
        Me.lbCab.UseMnemonic = False
        '
        'edCab
        '
        Me.edCab.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCab.Location = New System.Drawing.Point(123, 421)
        Me.edCab.Name = "edCab"
        Me.edCab.NTSDbField = ""
        Me.edCab.NTSFormat = "0"
        Me.edCab.NTSForzaVisZoom = False
        Me.edCab.NTSOldValue = ""
        Me.edCab.Properties.Appearance.Options.UseTextOptions = True
        Me.edCab.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCab.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCab.Properties.MaxLength = 65536
        Me.edCab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCab.Size = New System.Drawing.Size(83, 20)
        Me.edCab.TabIndex = 63
        '
        'edBanc1
        '
        Me.edBanc1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edBanc1.Location = New System.Drawing.Point(212, 397)
        Me.edBanc1.Name = "edBanc1"
        Me.edBanc1.NTSDbField = ""
        Me.edBanc1.NTSForzaVisZoom = False
        Me.edBanc1.NTSOldValue = ""
        Me.edBanc1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edBanc1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edBanc1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edBanc1.Properties.MaxLength = 65536
        Me.edBanc1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edBanc1.Size = New System.Drawing.Size(244, 20)
        Me.edBanc1.TabIndex = 66
        '
        'edBanc2
        '
        Me.edBanc2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edBanc2.Location = New System.Drawing.Point(212, 421)
        Me.edBanc2.Name = "edBanc2"
        Me.edBanc2.NTSDbField = ""
        Me.edBanc2.NTSForzaVisZoom = False
        Me.edBanc2.NTSOldValue = ""
        Me.edBanc2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edBanc2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edBanc2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edBanc2.Properties.MaxLength = 65536
        Me.edBanc2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edBanc2.Size = New System.Drawing.Size(244, 20)
        Me.edBanc2.TabIndex = 67
        '
        'lbListino
        '
        Me.lbListino.AutoSize = True
        Me.lbListino.BackColor = System.Drawing.Color.Transparent
        Me.lbListino.Location = New System.Drawing.Point(11, 448)
        Me.lbListino.Name = "lbListino"
        Me.lbListino.NTSDbField = ""
        Me.lbListino.Size = New System.Drawing.Size(37, 13)
        Me.lbListino.TabIndex = 70
        Me.lbListino.Text = "Listino"
        Me.lbListino.UseMnemonic = False
        '
        'lbXx_listino
        '
        Me.lbXx_listino.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_listino.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_listino.Location = New System.Drawing.Point(197, 445)
        Me.lbXx_listino.Name = "lbXx_listino"
        Me.lbXx_listino.NTSDbField = ""
        Me.lbXx_listino.Size = New System.Drawing.Size(259, 20)
        Me.lbXx_listino.TabIndex = 69
        Me.lbXx_listino.UseMnemonic = False
        '
        'edListino
        '
        Me.edListino.Cursor = System.Windows.Forms.Cursors.Default
        Me.edListino.Location = New System.Drawing.Point(123, 445)
        Me.edListino.Name = "edListino"
        Me.edListino.NTSDbField = ""
        Me.edListino.NTSFormat = "0"
        Me.edListino.NTSForzaVisZoom = False
        Me.edListino.NTSOldValue = ""
        Me.edListino.Properties.Appearance.Options.UseTextOptions = True
        Me.edListino.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edListino.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edListino.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edListino.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edListino.Properties.MaxLength = 65536
        Me.edListino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edListino.Size = New System.Drawing.Size(68, 20)
        Me.edListino.TabIndex = 68
        '
        'lbClascon
        '
        Me.lbClascon.AutoSize = True
        Me.lbClascon.BackColor = System.Drawing.Color.Transparent
        Me.lbClascon.Location = New System.Drawing.Point(11, 472)
        Me.lbClascon.Name = "lbClascon"
        Me.lbClascon.NTSDbField = ""
        Me.lbClascon.Size = New System.Drawing.Size(84, 13)
        Me.lbClascon.TabIndex = 73
        Me.lbClascon.Text = "Classe di sconto"
        Me.lbClascon.UseMnemonic = False
        '
        'lbXx_clascon
        '
        Me.lbXx_clascon.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_clascon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_clascon.Location = New System.Drawing.Point(197, 469)
        Me.lbXx_clascon.Name = "lbXx_clascon"
        Me.lbXx_clascon.NTSDbField = ""
        Me.lbXx_clascon.Size = New System.Drawing.Size(259, 20)
        Me.lbXx_clascon.TabIndex = 72
        Me.lbXx_clascon.UseMnemonic = False
        '
        'edClascon
        '
        Me.edClascon.Cursor = System.Windows.Forms.Cursors.Default
        Me.edClascon.Location = New System.Drawing.Point(123, 469)
        Me.edClascon.Name = "edClascon"
        Me.edClascon.NTSDbField = ""
        Me.edClascon.NTSFormat = "0"
        Me.edClascon.NTSForzaVisZoom = False
        Me.edClascon.NTSOldValue = ""
        Me.edClascon.Properties.Appearance.Options.UseTextOptions = True
        Me.edClascon.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edClascon.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edClascon.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edClascon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edClascon.Properties.MaxLength = 65536
        Me.edClascon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edClascon.Size = New System.Drawing.Size(68, 20)
        Me.edClascon.TabIndex = 71
        '
        'edNote
        '
        Me.edNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNote.Location = New System.Drawing.Point(123, 493)
        Me.edNote.Name = "edNote"
        Me.edNote.NTSDbField = ""
        Me.edNote.NTSForzaVisZoom = False
        Me.edNote.NTSOldValue = ""
        Me.edNote.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNote.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNote.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNote.Properties.MaxLength = 65536
        Me.edNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNote.Size = New System.Drawing.Size(333, 20)
        Me.edNote.TabIndex = 74
        '
        'lbNote
        '
        Me.lbNote.AutoSize = True
        Me.lbNote.BackColor = System.Drawing.Color.Transparent
        Me.lbNote.Location = New System.Drawing.Point(11, 496)
        Me.lbNote.Name = "lbNote"
        Me.lbNote.NTSDbField = ""
        Me.lbNote.Size = New System.Drawing.Size(30, 13)
        Me.lbNote.TabIndex = 75
        Me.lbNote.Text = "Note"
        Me.lbNote.UseMnemonic = False
        '
        'fmSito
        '
        Me.fmSito.AllowDrop = True
        Me.fmSito.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmSito.Appearance.Options.UseBackColor = True
        Me.fmSito.Controls.Add(Me.lbWebpwd)
        Me.fmSito.Controls.Add(Me.edWebpwd)
        Me.fmSito.Controls.Add(Me.lbWebuid)
        Me.fmSito.Controls.Add(Me.edWebuid)
        Me.fmSito.Controls.Add(Me.lbWebsite)
        Me.fmSito.Controls.Add(Me.edWebsite)
        Me.fmSito.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmSito.Location = New System.Drawing.Point(466, 159)
        Me.fmSito.Name = "fmSito"
        Me.fmSito.Size = New System.Drawing.Size(264, 161)
        Me.fmSito.TabIndex = 77
        Me.fmSito.Text = " Sito Web: "
        '
        'lbWebpwd
        '
        Me.lbWebpwd.AutoSize = True
        Me.lbWebpwd.BackColor = System.Drawing.Color.Transparent
        Me.lbWebpwd.Location = New System.Drawing.Point(5, 116)
        Me.lbWebpwd.Name = "lbWebpwd"
        Me.lbWebpwd.NTSDbField = ""
        Me.lbWebpwd.Size = New System.Drawing.Size(99, 13)
        Me.lbWebpwd.TabIndex = 40
        Me.lbWebpwd.Text = "Password Web-site"
        Me.lbWebpwd.UseMnemonic = False
        '
        'edWebpwd
        '
        Me.edWebpwd.Cursor = System.Windows.Forms.Cursors.Default
        Me.edWebpwd.Location = New System.Drawing.Point(5, 133)
        Me.edWebpwd.Name = "edWebpwd"
        Me.edWebpwd.NTSDbField = ""
        Me.edWebpwd.NTSForzaVisZoom = False
        Me.edWebpwd.NTSOldValue = ""
        Me.edWebpwd.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edWebpwd.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edWebpwd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edWebpwd.Properties.MaxLength = 65536
        Me.edWebpwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edWebpwd.Size = New System.Drawing.Size(254, 20)
        Me.edWebpwd.TabIndex = 39
        '
        'lbWebuid
        '
        Me.lbWebuid.AutoSize = True
        Me.lbWebuid.BackColor = System.Drawing.Color.Transparent
        Me.lbWebuid.Location = New System.Drawing.Point(5, 68)
        Me.lbWebuid.Name = "lbWebuid"
        Me.lbWebuid.NTSDbField = ""
        Me.lbWebuid.Size = New System.Drawing.Size(86, 13)
        Me.lbWebuid.TabIndex = 38
        Me.lbWebuid.Text = "UserID Web-site"
        Me.lbWebuid.UseMnemonic = False
        '
        'edWebuid
        '
        Me.edWebuid.Cursor = System.Windows.Forms.Cursors.Default
        Me.edWebuid.Location = New System.Drawing.Point(5, 85)
        Me.edWebuid.Name = "edWebuid"
        Me.edWebuid.NTSDbField = ""
        Me.edWebuid.NTSForzaVisZoom = False
        Me.edWebuid.NTSOldValue = ""
        Me.edWebuid.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edWebuid.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edWebuid.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edWebuid.Properties.MaxLength = 65536
        Me.edWebuid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edWebuid.Size = New System.Drawing.Size(254, 20)
        Me.edWebuid.TabIndex = 37
        '
        'lbWebsite
        '
        Me.lbWebsite.AutoSize = True
        Me.lbWebsite.BackColor = System.Drawing.Color.Transparent
        Me.lbWebsite.Location = New System.Drawing.Point(5, 24)
        Me.lbWebsite.Name = "lbWebsite"
        Me.lbWebsite.NTSDbField = ""
        Me.lbWebsite.Size = New System.Drawing.Size(50, 13)
        Me.lbWebsite.TabIndex = 36
        Me.lbWebsite.Text = "Web-site"
        Me.lbWebsite.UseMnemonic = False
        '
        'edWebsite
        '
        Me.edWebsite.Cursor = System.Windows.Forms.Cursors.Default
        Me.edWebsite.Location = New System.Drawing.Point(5, 41)
        Me.edWebsite.Name = "edWebsite"
        Me.edWebsite.NTSDbField = ""
        Me.edWebsite.NTSForzaVisZoom = False
        Me.edWebsite.NTSOldValue = ""
        Me.edWebsite.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edWebsite.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edWebsite.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edWebsite.Properties.MaxLength = 65536
        Me.edWebsite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edWebsite.Size = New System.Drawing.Size(254, 20)
        Me.edWebsite.TabIndex = 35
        '
        'lbContatt
        '
        Me.lbContatt.AutoSize = True
        Me.lbContatt.BackColor = System.Drawing.Color.Transparent
        Me.lbContatt.Location = New System.Drawing.Point(463, 325)
        Me.lbContatt.Name = "lbContatt"
        Me.lbContatt.NTSDbField = ""
        Me.lbContatt.Size = New System.Drawing.Size(50, 13)
        Me.lbContatt.TabIndex = 79
        Me.lbContatt.Text = "Contatto"
        Me.lbContatt.UseMnemonic = False
        '
        'edContatt
        '
        Me.edContatt.Cursor = System.Windows.Forms.Cursors.Default
        Me.edContatt.Location = New System.Drawing.Point(555, 324)
        Me.edContatt.Name = "edContatt"
        Me.edContatt.NTSDbField = ""
        Me.edContatt.NTSForzaVisZoom = False
        Me.edContatt.NTSOldValue = ""
        Me.edContatt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edContatt.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edContatt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edContatt.Properties.MaxLength = 65536
        Me.edContatt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edContatt.Size = New System.Drawing.Size(175, 20)
        Me.edContatt.TabIndex = 78
        '
        'lbPrivacy
        '
        Me.lbPrivacy.AutoSize = True
        Me.lbPrivacy.BackColor = System.Drawing.Color.Transparent
        Me.lbPrivacy.Location = New System.Drawing.Point(463, 349)
        Me.lbPrivacy.Name = "lbPrivacy"
        Me.lbPrivacy.NTSDbField = ""
        Me.lbPrivacy.Size = New System.Drawing.Size(88, 13)
        Me.lbPrivacy.TabIndex = 81
        Me.lbPrivacy.Text = "Autorizz. privacy"
        Me.lbPrivacy.UseMnemonic = False
        '
        'edPrivacy
        '
        Me.edPrivacy.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPrivacy.Location = New System.Drawing.Point(555, 348)
        Me.edPrivacy.Name = "edPrivacy"
        Me.edPrivacy.NTSDbField = ""
        Me.edPrivacy.NTSForzaVisZoom = False
        Me.edPrivacy.NTSOldValue = ""
        Me.edPrivacy.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPrivacy.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPrivacy.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPrivacy.Properties.MaxLength = 65536
        Me.edPrivacy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPrivacy.Size = New System.Drawing.Size(175, 20)
        Me.edPrivacy.TabIndex = 80
        '
        'ckNonint
        '
        Me.ckNonint.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNonint.Location = New System.Drawing.Point(466, 393)
        Me.ckNonint.Name = "ckNonint"
        Me.ckNonint.NTSCheckValue = "S"
        Me.ckNonint.NTSUnCheckValue = "N"
        Me.ckNonint.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNonint.Properties.Appearance.Options.UseBackColor = True
        Me.ckNonint.Properties.Caption = "Non interessato"
        Me.ckNonint.Size = New System.Drawing.Size(103, 19)
        Me.ckNonint.TabIndex = 82
        '
        'ckContattato
        '
        Me.ckContattato.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckContattato.Location = New System.Drawing.Point(466, 373)
        Me.ckContattato.Name = "ckContattato"
        Me.ckContattato.NTSCheckValue = "S"
        Me.ckContattato.NTSUnCheckValue = "N"
        Me.ckContattato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckContattato.Properties.Appearance.Options.UseBackColor = True
        Me.ckContattato.Properties.Caption = "Già contattato"
        Me.ckContattato.Size = New System.Drawing.Size(96, 19)
        Me.ckContattato.TabIndex = 83
        '
        'cmdEstensioni
        '
        Me.cmdEstensioni.Location = New System.Drawing.Point(617, 413)
        Me.cmdEstensioni.Name = "cmdEstensioni"
        Me.cmdEstensioni.Size = New System.Drawing.Size(113, 23)
        Me.cmdEstensioni.TabIndex = 84
        Me.cmdEstensioni.Text = "Estensioni Lead..."
        '
        'cmdNote
        '
        Me.cmdNote.Location = New System.Drawing.Point(617, 442)
        Me.cmdNote.Name = "cmdNote"
        Me.cmdNote.Size = New System.Drawing.Size(113, 23)
        Me.cmdNote.TabIndex = 85
        Me.cmdNote.Text = "&Note estese..."
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(617, 468)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(113, 23)
        Me.cmdOk.TabIndex = 86
        Me.cmdOk.Text = "&Prosegui"
        '
        'edIndir
        '
        Me.edIndir.Cursor = System.Windows.Forms.Cursors.Default
        Me.edIndir.Location = New System.Drawing.Point(123, 83)
        Me.edIndir.Name = "edIndir"
        Me.edIndir.NTSDbField = ""
        Me.edIndir.NTSForzaVisZoom = False
        Me.edIndir.NTSOldValue = ""
        Me.edIndir.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edIndir.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edIndir.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edIndir.Properties.MaxLength = 65536
        Me.edIndir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edIndir.Size = New System.Drawing.Size(333, 20)
        Me.edIndir.TabIndex = 87
        '
        'lbIndir
        '
        Me.lbIndir.AutoSize = True
        Me.lbIndir.BackColor = System.Drawing.Color.Transparent
        Me.lbIndir.Location = New System.Drawing.Point(12, 87)
        Me.lbIndir.Name = "lbIndir"
        Me.lbIndir.NTSDbField = ""
        Me.lbIndir.Size = New System.Drawing.Size(47, 13)
        Me.lbIndir.TabIndex = 88
        Me.lbIndir.Text = "Indirizzo"
        Me.lbIndir.UseMnemonic = False
        '
        'edNote2
        '
        Me.edNote2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNote2.Location = New System.Drawing.Point(462, 493)
        Me.edNote2.Name = "edNote2"
        Me.edNote2.NTSDbField = ""
        Me.edNote2.NTSForzaVisZoom = False
        Me.edNote2.NTSOldValue = ""
        Me.edNote2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNote2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNote2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNote2.Properties.MaxLength = 65536
        Me.edNote2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNote2.Size = New System.Drawing.Size(26, 20)
        Me.edNote2.TabIndex = 89
        Me.edNote2.Visible = False
        '
        'FRMCSDALE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(742, 556)
        Me.Controls.Add(Me.edNote2)
        Me.Controls.Add(Me.lbIndir)
        Me.Controls.Add(Me.edIndir)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNote)
        Me.Controls.Add(Me.cmdEstensioni)
        Me.Controls.Add(Me.ckContattato)
        Me.Controls.Add(Me.ckNonint)
        Me.Controls.Add(Me.lbPrivacy)
        Me.Controls.Add(Me.edPrivacy)
        Me.Controls.Add(Me.lbContatt)
        Me.Controls.Add(Me.edContatt)
        Me.Controls.Add(Me.fmSito)
        Me.Controls.Add(Me.lbNote)
        Me.Controls.Add(Me.edNote)
        Me.Controls.Add(Me.lbClascon)
        Me.Controls.Add(Me.lbXx_clascon)
        Me.Controls.Add(Me.edClascon)
        Me.Controls.Add(Me.lbListino)
        Me.Controls.Add(Me.lbXx_listino)
        Me.Controls.Add(Me.edListino)
        Me.Controls.Add(Me.edBanc2)
        Me.Controls.Add(Me.edBanc1)
        Me.Controls.Add(Me.lbCab)
        Me.Controls.Add(Me.edCab)
        Me.Controls.Add(Me.lbAbi)
        Me.Controls.Add(Me.edAbi)
        Me.Controls.Add(Me.lbCodperv)
        Me.Controls.Add(Me.lbXx_codperv)
        Me.Controls.Add(Me.edCodperv)
        Me.Controls.Add(Me.lbCodpartn)
        Me.Controls.Add(Me.lbXx_codpartn)
        Me.Controls.Add(Me.edCodpartn)
        Me.Controls.Add(Me.lbCodcana)
        Me.Controls.Add(Me.lbXx_codcana)
        Me.Controls.Add(Me.edCodcana)
        Me.Controls.Add(Me.lbAgente2)
        Me.Controls.Add(Me.lbXx_agente2)
        Me.Controls.Add(Me.edAgente2)
        Me.Controls.Add(Me.lbAgente)
        Me.Controls.Add(Me.lbXx_agente)
        Me.Controls.Add(Me.edAgente)
        Me.Controls.Add(Me.lbCateg)
        Me.Controls.Add(Me.lbXx_categ)
        Me.Controls.Add(Me.edCateg)
        Me.Controls.Add(Me.lbZona)
        Me.Controls.Add(Me.lbXx_zona)
        Me.Controls.Add(Me.edZona)
        Me.Controls.Add(Me.lbStatus)
        Me.Controls.Add(Me.edStatus)
        Me.Controls.Add(Me.lbOpinc)
        Me.Controls.Add(Me.lbUsaem)
        Me.Controls.Add(Me.edUsaem)
        Me.Controls.Add(Me.lbEmail)
        Me.Controls.Add(Me.edEmail)
        Me.Controls.Add(Me.lbCell)
        Me.Controls.Add(Me.edCell)
        Me.Controls.Add(Me.lbFaxtlx)
        Me.Controls.Add(Me.edFaxtlx)
        Me.Controls.Add(Me.lbTelef)
        Me.Controls.Add(Me.edTelef)
        Me.Controls.Add(Me.lbXx_opinc)
        Me.Controls.Add(Me.edOpinc)
        Me.Controls.Add(Me.lbCodfis)
        Me.Controls.Add(Me.lbStato)
        Me.Controls.Add(Me.edPariva)
        Me.Controls.Add(Me.edCodfis)
        Me.Controls.Add(Me.lbXx_stato)
        Me.Controls.Add(Me.edStato)
        Me.Controls.Add(Me.lbCap)
        Me.Controls.Add(Me.edProv)
        Me.Controls.Add(Me.edCitta)
        Me.Controls.Add(Me.edCap)
        Me.Controls.Add(Me.lbDescr1)
        Me.Controls.Add(Me.edDescr2)
        Me.Controls.Add(Me.edDescr1)
        Me.Controls.Add(Me.lbSiglaric)
        Me.Controls.Add(Me.lbTitolo)
        Me.Controls.Add(Me.lbCodlead)
        Me.Controls.Add(Me.edSiglaric)
        Me.Controls.Add(Me.edTitolo)
        Me.Controls.Add(Me.edCodlead)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMCSDALE"
        Me.Text = "DATI PRINCIPALI LEAD"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodlead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTitolo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSiglaric.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDescr1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDescr2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCap.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCitta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edProv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edStato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodfis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPariva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOpinc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTelef.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFaxtlx.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCell.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edUsaem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edZona.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCateg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAgente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAgente2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodcana.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodpartn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodperv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAbi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edBanc1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edBanc2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edListino.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edClascon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmSito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmSito.ResumeLayout(False)
        Me.fmSito.PerformLayout()
        CType(Me.edWebpwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edWebuid.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edWebsite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edContatt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPrivacy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNonint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckContattato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edIndir.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNote2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
