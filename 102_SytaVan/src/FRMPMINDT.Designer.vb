Partial Class FRMPMINDT
    Inherits FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice
    Private Sub InitializeComponent()
        Me.pnIndt = New SytaVan.NTSPanel
        Me.tsIndt = New SytaVan.NTSTabControl
        Me.NtsTabPage1 = New SytaVan.NTSTabPage
        Me.pnPag1 = New SytaVan.NTSPanel
        Me.ckEseguito = New SytaVan.NTSCheckBox
        Me.cbInvio = New SytaVan.NTSComboBox
        Me.lbInvio = New SytaVan.NTSLabel
        Me.NtsTabPage2 = New SytaVan.NTSTabPage
        Me.NtsTabPage3 = New SytaVan.NTSTabPage
        Me.NtsTabPage4 = New SytaVan.NTSTabPage
        Me.lbNomedocf = New SytaVan.NTSLabel
        Me.edNomedocf = New SytaVan.NTSTextBoxStr
        Me.lbNomedoc = New SytaVan.NTSLabel
        Me.edNomedoc = New SytaVan.NTSTextBoxStr
        Me.lbNomemodf = New SytaVan.NTSLabel
        Me.edNomemodf = New SytaVan.NTSTextBoxStr
        Me.lbNomemod = New SytaVan.NTSLabel
        Me.edNomemod = New SytaVan.NTSTextBoxStr
        Me.lbSottocartella = New SytaVan.NTSLabel
        Me.edSottocartella = New SytaVan.NTSTextBoxStr
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.edDocumento = New SytaVan.NTSTextBoxNum
        Me.lbDocumento = New SytaVan.NTSLabel
        Me.edTask = New SytaVan.NTSTextBoxNum
        Me.lbTask = New SytaVan.NTSLabel
        Me.edCommessa = New SytaVan.NTSTextBoxNum
        Me.lbCommessa = New SytaVan.NTSLabel
        Me.edDataelab = New SytaVan.NTSTextBoxData
        Me.lbDataelab = New SytaVan.NTSLabel
        Me.edOperat = New SytaVan.NTSTextBoxStr
        Me.lbOperat = New SytaVan.NTSLabel
        Me.lbRifCliente = New SytaVan.NTSLabel
        Me.edRifCliente = New SytaVan.NTSTextBoxStr
        Me.lbOggetto = New SytaVan.NTSLabel
        Me.edOggetto = New SytaVan.NTSTextBoxStr
        Me.edSerie = New SytaVan.NTSTextBoxStr
        Me.edNumero = New SytaVan.NTSTextBoxNum
        Me.edAnno = New SytaVan.NTSTextBoxNum
        Me.lbSerie = New SytaVan.NTSLabel
        Me.lbNumero = New SytaVan.NTSLabel
        Me.lbAnno = New SytaVan.NTSLabel
        Me.fmDoc = New SytaVan.NTSGroupBox
        Me.lbDes = New SytaVan.NTSLabel
        Me.edDes = New SytaVan.NTSTextBoxStr
        Me.lbDoc = New SytaVan.NTSLabel
        Me.edDoc = New SytaVan.NTSTextBoxStr
        Me.cmdProcedi = New SytaVan.NTSButton
        Me.pnPag2 = New SytaVan.NTSPanel
        Me.edAllegati = New SytaVan.NTSMemoBox
        Me.lbAllegati0 = New SytaVan.NTSLabel
        Me.lbAllegati1 = New SytaVan.NTSLabel
        Me.pnPag3 = New SytaVan.NTSPanel
        Me.lbDestin1 = New SytaVan.NTSLabel
        Me.edDestin1 = New SytaVan.NTSTextBoxNum
        Me.lbXxDestin1 = New SytaVan.NTSLabel
        Me.lbXxDestin2 = New SytaVan.NTSLabel
        Me.edDestin2 = New SytaVan.NTSTextBoxNum
        Me.lbDestin2 = New SytaVan.NTSLabel
        Me.lbXxDestin3 = New SytaVan.NTSLabel
        Me.edDestin3 = New SytaVan.NTSTextBoxNum
        Me.lbDestin3 = New SytaVan.NTSLabel
        Me.cbTipotrasm1 = New SytaVan.NTSComboBox
        Me.cbTipotrasm2 = New SytaVan.NTSComboBox
        Me.cbTipotrasm3 = New SytaVan.NTSComboBox
        Me.lbTipotrasm3 = New SytaVan.NTSLabel
        Me.lbTipotrasm2 = New SytaVan.NTSLabel
        Me.lbTipotrasm1 = New SytaVan.NTSLabel
        Me.pnPag4 = New SytaVan.NTSPanel
        Me.lbTipotrasm6 = New SytaVan.NTSLabel
        Me.lbTipotrasm5 = New SytaVan.NTSLabel
        Me.lbTipotrasm4 = New SytaVan.NTSLabel
        Me.cbTipotrasm6 = New SytaVan.NTSComboBox
        Me.cbTipotrasm5 = New SytaVan.NTSComboBox
        Me.cbTipotrasm4 = New SytaVan.NTSComboBox
        Me.lbXxDesCC3 = New SytaVan.NTSLabel
        Me.edDesCC3 = New SytaVan.NTSTextBoxNum
        Me.lbDesCC3 = New SytaVan.NTSLabel
        Me.lbXxDesCC2 = New SytaVan.NTSLabel
        Me.edDesCC2 = New SytaVan.NTSTextBoxNum
        Me.lbDesCC2 = New SytaVan.NTSLabel
        Me.lbXxDesCC1 = New SytaVan.NTSLabel
        Me.edDesCC1 = New SytaVan.NTSTextBoxNum
        Me.lbDesCC1 = New SytaVan.NTSLabel
        Me.lbTipotrasm7 = New SytaVan.NTSLabel
        Me.cbTipotrasm7 = New SytaVan.NTSComboBox
        Me.lbXxDesCC4 = New SytaVan.NTSLabel
        Me.edDesCC4 = New SytaVan.NTSTextBoxNum
        Me.lbDesCC4 = New SytaVan.NTSLabel
        CType(Me.pnIndt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnIndt.SuspendLayout()
        CType(Me.tsIndt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsIndt.SuspendLayout()
        Me.NtsTabPage1.SuspendLayout()
        CType(Me.pnPag1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPag1.SuspendLayout()
        CType(Me.ckEseguito.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbInvio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage2.SuspendLayout()
        Me.NtsTabPage3.SuspendLayout()
        Me.NtsTabPage4.SuspendLayout()
        CType(Me.edNomedocf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNomedoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNomemodf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNomemod.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSottocartella.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDocumento.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCommessa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataelab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOperat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRifCliente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOggetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDoc.SuspendLayout()
        CType(Me.edDes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPag2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPag2.SuspendLayout()
        CType(Me.edAllegati.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPag3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPag3.SuspendLayout()
        CType(Me.edDestin1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDestin2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDestin3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipotrasm1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipotrasm2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipotrasm3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPag4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPag4.SuspendLayout()
        CType(Me.cbTipotrasm6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipotrasm5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipotrasm4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDesCC3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDesCC2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDesCC1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipotrasm7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDesCC4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnIndt
        '
        Me.pnIndt.AllowDrop = True
        Me.pnIndt.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnIndt.Appearance.Options.UseBackColor = True
        Me.pnIndt.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnIndt.Controls.Add(Me.fmDoc)
        Me.pnIndt.Controls.Add(Me.tsIndt)
        Me.pnIndt.Controls.Add(Me.lbNomedocf)
        Me.pnIndt.Controls.Add(Me.edNomedocf)
        Me.pnIndt.Controls.Add(Me.lbNomedoc)
        Me.pnIndt.Controls.Add(Me.edNomedoc)
        Me.pnIndt.Controls.Add(Me.lbNomemodf)
        Me.pnIndt.Controls.Add(Me.edNomemodf)
        Me.pnIndt.Controls.Add(Me.lbNomemod)
        Me.pnIndt.Controls.Add(Me.edNomemod)
        Me.pnIndt.Controls.Add(Me.lbSottocartella)
        Me.pnIndt.Controls.Add(Me.edSottocartella)
        Me.pnIndt.Controls.Add(Me.cmdAnnulla)
        Me.pnIndt.Controls.Add(Me.cmdOk)
        Me.pnIndt.Controls.Add(Me.edDocumento)
        Me.pnIndt.Controls.Add(Me.lbDocumento)
        Me.pnIndt.Controls.Add(Me.edTask)
        Me.pnIndt.Controls.Add(Me.lbTask)
        Me.pnIndt.Controls.Add(Me.edCommessa)
        Me.pnIndt.Controls.Add(Me.lbCommessa)
        Me.pnIndt.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnIndt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnIndt.Location = New System.Drawing.Point(0, 0)
        Me.pnIndt.Name = "pnIndt"
        Me.pnIndt.Size = New System.Drawing.Size(735, 460)
        Me.pnIndt.TabIndex = 0
        Me.pnIndt.Text = "NtsPanel1"
        '
        'tsIndt
        '
        Me.tsIndt.Location = New System.Drawing.Point(12, 162)
        Me.tsIndt.Name = "tsIndt"
        Me.tsIndt.SelectedTabPage = Me.NtsTabPage1
        Me.tsIndt.Size = New System.Drawing.Size(711, 206)
        Me.tsIndt.TabIndex = 18
        Me.tsIndt.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.NtsTabPage1, Me.NtsTabPage2, Me.NtsTabPage3, Me.NtsTabPage4})
        Me.tsIndt.Text = "NtsTabControl1"
        '
        'NtsTabPage1
        '
        Me.NtsTabPage1.AllowDrop = True
        Me.NtsTabPage1.Controls.Add(Me.pnPag1)
        Me.NtsTabPage1.Enable = True
        Me.NtsTabPage1.Name = "NtsTabPage1"
        Me.NtsTabPage1.Size = New System.Drawing.Size(702, 176)
        Me.NtsTabPage1.Text = "Dati generali"
        '
        'pnPag1
        '
        Me.pnPag1.AllowDrop = True
        Me.pnPag1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPag1.Appearance.Options.UseBackColor = True
        Me.pnPag1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPag1.Controls.Add(Me.lbAnno)
        Me.pnPag1.Controls.Add(Me.lbNumero)
        Me.pnPag1.Controls.Add(Me.lbSerie)
        Me.pnPag1.Controls.Add(Me.edAnno)
        Me.pnPag1.Controls.Add(Me.edNumero)
        Me.pnPag1.Controls.Add(Me.edSerie)
        Me.pnPag1.Controls.Add(Me.lbRifCliente)
        Me.pnPag1.Controls.Add(Me.edRifCliente)
        Me.pnPag1.Controls.Add(Me.lbOggetto)
        Me.pnPag1.Controls.Add(Me.edOggetto)
        Me.pnPag1.Controls.Add(Me.lbOperat)
        Me.pnPag1.Controls.Add(Me.edOperat)
        Me.pnPag1.Controls.Add(Me.lbDataelab)
        Me.pnPag1.Controls.Add(Me.edDataelab)
        Me.pnPag1.Controls.Add(Me.ckEseguito)
        Me.pnPag1.Controls.Add(Me.cbInvio)
        Me.pnPag1.Controls.Add(Me.lbInvio)
        Me.pnPag1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPag1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPag1.Location = New System.Drawing.Point(0, 0)
        Me.pnPag1.Name = "pnPag1"
        Me.pnPag1.Size = New System.Drawing.Size(702, 176)
        Me.pnPag1.TabIndex = 0
        Me.pnPag1.Text = "NtsPanel1"
        '
        'ckEseguito
        '
        Me.ckEseguito.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEseguito.Location = New System.Drawing.Point(6, 38)
        Me.ckEseguito.Name = "ckEseguito"
        Me.ckEseguito.NTSCheckValue = "S"
        Me.ckEseguito.NTSUnCheckValue = "N"
        Me.ckEseguito.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEseguito.Properties.Appearance.Options.UseBackColor = True
        Me.ckEseguito.Properties.Caption = "Eseguito"
        Me.ckEseguito.Size = New System.Drawing.Size(64, 19)
        Me.ckEseguito.TabIndex = 14
        '
        'cbInvio
        '
        Me.cbInvio.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbInvio.DataSource = Nothing
        Me.cbInvio.DisplayMember = ""
        Me.cbInvio.Location = New System.Drawing.Point(132, 9)
        Me.cbInvio.Name = "cbInvio"
        Me.cbInvio.NTSDbField = ""
        Me.cbInvio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbInvio.Properties.DropDownRows = 30
        Me.cbInvio.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbInvio.SelectedValue = ""
        Me.cbInvio.Size = New System.Drawing.Size(100, 20)
        Me.cbInvio.TabIndex = 13
        Me.cbInvio.ValueMember = ""
        '
        'lbInvio
        '
        Me.lbInvio.AutoSize = True
        Me.lbInvio.BackColor = System.Drawing.Color.Transparent
        Me.lbInvio.Location = New System.Drawing.Point(3, 12)
        Me.lbInvio.Name = "lbInvio"
        Me.lbInvio.NTSDbField = ""
        Me.lbInvio.Size = New System.Drawing.Size(115, 13)
        Me.lbInvio.TabIndex = 12
        Me.lbInvio.Text = "Invio autom. ai destin."
        Me.lbInvio.Tooltip = ""
        Me.lbInvio.UseMnemonic = False
        '
        'NtsTabPage2
        '
        Me.NtsTabPage2.AllowDrop = True
        Me.NtsTabPage2.Controls.Add(Me.pnPag2)
        Me.NtsTabPage2.Enable = True
        Me.NtsTabPage2.Name = "NtsTabPage2"
        Me.NtsTabPage2.Size = New System.Drawing.Size(702, 176)
        Me.NtsTabPage2.Text = "Descr. allegati"
        '
        'NtsTabPage3
        '
        Me.NtsTabPage3.AllowDrop = True
        Me.NtsTabPage3.Controls.Add(Me.pnPag3)
        Me.NtsTabPage3.Enable = True
        Me.NtsTabPage3.Name = "NtsTabPage3"
        Me.NtsTabPage3.Size = New System.Drawing.Size(702, 176)
        Me.NtsTabPage3.Text = "Destinatari"
        '
        'NtsTabPage4
        '
        Me.NtsTabPage4.AllowDrop = True
        Me.NtsTabPage4.Controls.Add(Me.pnPag4)
        Me.NtsTabPage4.Enable = True
        Me.NtsTabPage4.Name = "NtsTabPage4"
        Me.NtsTabPage4.Size = New System.Drawing.Size(702, 176)
        Me.NtsTabPage4.Text = "Destinatari per conoscenza"
        '
        'lbNomedocf
        '
        Me.lbNomedocf.AutoSize = True
        Me.lbNomedocf.BackColor = System.Drawing.Color.Transparent
        Me.lbNomedocf.Location = New System.Drawing.Point(12, 139)
        Me.lbNomedocf.Name = "lbNomedocf"
        Me.lbNomedocf.NTSDbField = ""
        Me.lbNomedocf.Size = New System.Drawing.Size(97, 13)
        Me.lbNomedocf.TabIndex = 17
        Me.lbNomedocf.Text = "Nome Doc. (fisico) "
        Me.lbNomedocf.Tooltip = ""
        Me.lbNomedocf.UseMnemonic = False
        '
        'edNomedocf
        '
        Me.edNomedocf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNomedocf.Location = New System.Drawing.Point(126, 136)
        Me.edNomedocf.Name = "edNomedocf"
        Me.edNomedocf.NTSDbField = ""
        Me.edNomedocf.NTSForzaVisZoom = False
        Me.edNomedocf.NTSOldValue = ""
        Me.edNomedocf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNomedocf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNomedocf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNomedocf.Properties.MaxLength = 65536
        Me.edNomedocf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNomedocf.Size = New System.Drawing.Size(475, 20)
        Me.edNomedocf.TabIndex = 16
        '
        'lbNomedoc
        '
        Me.lbNomedoc.AutoSize = True
        Me.lbNomedoc.BackColor = System.Drawing.Color.Transparent
        Me.lbNomedoc.Location = New System.Drawing.Point(11, 113)
        Me.lbNomedoc.Name = "lbNomedoc"
        Me.lbNomedoc.NTSDbField = ""
        Me.lbNomedoc.Size = New System.Drawing.Size(62, 13)
        Me.lbNomedoc.TabIndex = 15
        Me.lbNomedoc.Text = "Nome Doc. "
        Me.lbNomedoc.Tooltip = ""
        Me.lbNomedoc.UseMnemonic = False
        '
        'edNomedoc
        '
        Me.edNomedoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNomedoc.Location = New System.Drawing.Point(125, 110)
        Me.edNomedoc.Name = "edNomedoc"
        Me.edNomedoc.NTSDbField = ""
        Me.edNomedoc.NTSForzaVisZoom = False
        Me.edNomedoc.NTSOldValue = ""
        Me.edNomedoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNomedoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNomedoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNomedoc.Properties.MaxLength = 65536
        Me.edNomedoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNomedoc.Size = New System.Drawing.Size(475, 20)
        Me.edNomedoc.TabIndex = 14
        '
        'lbNomemodf
        '
        Me.lbNomemodf.AutoSize = True
        Me.lbNomemodf.BackColor = System.Drawing.Color.Transparent
        Me.lbNomemodf.Location = New System.Drawing.Point(11, 87)
        Me.lbNomemodf.Name = "lbNomemodf"
        Me.lbNomemodf.NTSDbField = ""
        Me.lbNomemodf.Size = New System.Drawing.Size(99, 13)
        Me.lbNomemodf.TabIndex = 13
        Me.lbNomemodf.Text = "Nome Mod. (fisico) "
        Me.lbNomemodf.Tooltip = ""
        Me.lbNomemodf.UseMnemonic = False
        '
        'edNomemodf
        '
        Me.edNomemodf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNomemodf.Location = New System.Drawing.Point(125, 84)
        Me.edNomemodf.Name = "edNomemodf"
        Me.edNomemodf.NTSDbField = ""
        Me.edNomemodf.NTSForzaVisZoom = False
        Me.edNomemodf.NTSOldValue = ""
        Me.edNomemodf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNomemodf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNomemodf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNomemodf.Properties.MaxLength = 65536
        Me.edNomemodf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNomemodf.Size = New System.Drawing.Size(475, 20)
        Me.edNomemodf.TabIndex = 12
        '
        'lbNomemod
        '
        Me.lbNomemod.AutoSize = True
        Me.lbNomemod.BackColor = System.Drawing.Color.Transparent
        Me.lbNomemod.Location = New System.Drawing.Point(11, 61)
        Me.lbNomemod.Name = "lbNomemod"
        Me.lbNomemod.NTSDbField = ""
        Me.lbNomemod.Size = New System.Drawing.Size(61, 13)
        Me.lbNomemod.TabIndex = 11
        Me.lbNomemod.Text = "Nome Mod."
        Me.lbNomemod.Tooltip = ""
        Me.lbNomemod.UseMnemonic = False
        '
        'edNomemod
        '
        Me.edNomemod.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNomemod.Location = New System.Drawing.Point(125, 58)
        Me.edNomemod.Name = "edNomemod"
        Me.edNomemod.NTSDbField = ""
        Me.edNomemod.NTSForzaVisZoom = False
        Me.edNomemod.NTSOldValue = ""
        Me.edNomemod.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNomemod.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNomemod.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNomemod.Properties.MaxLength = 65536
        Me.edNomemod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNomemod.Size = New System.Drawing.Size(475, 20)
        Me.edNomemod.TabIndex = 10
        '
        'lbSottocartella
        '
        Me.lbSottocartella.AutoSize = True
        Me.lbSottocartella.BackColor = System.Drawing.Color.Transparent
        Me.lbSottocartella.Location = New System.Drawing.Point(12, 35)
        Me.lbSottocartella.Name = "lbSottocartella"
        Me.lbSottocartella.NTSDbField = ""
        Me.lbSottocartella.Size = New System.Drawing.Size(112, 13)
        Me.lbSottocartella.TabIndex = 9
        Me.lbSottocartella.Text = "Sottocartella per Doc."
        Me.lbSottocartella.Tooltip = ""
        Me.lbSottocartella.UseMnemonic = False
        '
        'edSottocartella
        '
        Me.edSottocartella.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSottocartella.Location = New System.Drawing.Point(126, 32)
        Me.edSottocartella.Name = "edSottocartella"
        Me.edSottocartella.NTSDbField = ""
        Me.edSottocartella.NTSForzaVisZoom = False
        Me.edSottocartella.NTSOldValue = ""
        Me.edSottocartella.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSottocartella.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSottocartella.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSottocartella.Properties.MaxLength = 65536
        Me.edSottocartella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSottocartella.Size = New System.Drawing.Size(475, 20)
        Me.edSottocartella.TabIndex = 8
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(607, 49)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(116, 23)
        Me.cmdAnnulla.TabIndex = 7
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(607, 20)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(116, 23)
        Me.cmdOk.TabIndex = 6
        Me.cmdOk.Text = "Conferma"
        '
        'edDocumento
        '
        Me.edDocumento.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDocumento.Location = New System.Drawing.Point(500, 6)
        Me.edDocumento.Name = "edDocumento"
        Me.edDocumento.NTSDbField = ""
        Me.edDocumento.NTSFormat = "0"
        Me.edDocumento.NTSForzaVisZoom = False
        Me.edDocumento.NTSOldValue = ""
        Me.edDocumento.Properties.Appearance.Options.UseTextOptions = True
        Me.edDocumento.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDocumento.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDocumento.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDocumento.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDocumento.Properties.MaxLength = 65536
        Me.edDocumento.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDocumento.Size = New System.Drawing.Size(100, 20)
        Me.edDocumento.TabIndex = 5
        '
        'lbDocumento
        '
        Me.lbDocumento.AutoSize = True
        Me.lbDocumento.BackColor = System.Drawing.Color.Transparent
        Me.lbDocumento.Location = New System.Drawing.Point(404, 9)
        Me.lbDocumento.Name = "lbDocumento"
        Me.lbDocumento.NTSDbField = ""
        Me.lbDocumento.Size = New System.Drawing.Size(90, 13)
        Me.lbDocumento.TabIndex = 4
        Me.lbDocumento.Text = "Prog. Documento"
        Me.lbDocumento.Tooltip = ""
        Me.lbDocumento.UseMnemonic = False
        '
        'edTask
        '
        Me.edTask.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTask.Location = New System.Drawing.Point(284, 6)
        Me.edTask.Name = "edTask"
        Me.edTask.NTSDbField = ""
        Me.edTask.NTSFormat = "0"
        Me.edTask.NTSForzaVisZoom = False
        Me.edTask.NTSOldValue = ""
        Me.edTask.Properties.Appearance.Options.UseTextOptions = True
        Me.edTask.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTask.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTask.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTask.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTask.Properties.MaxLength = 65536
        Me.edTask.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTask.Size = New System.Drawing.Size(100, 20)
        Me.edTask.TabIndex = 3
        '
        'lbTask
        '
        Me.lbTask.AutoSize = True
        Me.lbTask.BackColor = System.Drawing.Color.Transparent
        Me.lbTask.Location = New System.Drawing.Point(232, 9)
        Me.lbTask.Name = "lbTask"
        Me.lbTask.NTSDbField = ""
        Me.lbTask.Size = New System.Drawing.Size(46, 13)
        Me.lbTask.TabIndex = 2
        Me.lbTask.Text = "Id. Task"
        Me.lbTask.Tooltip = ""
        Me.lbTask.UseMnemonic = False
        '
        'edCommessa
        '
        Me.edCommessa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCommessa.Location = New System.Drawing.Point(126, 6)
        Me.edCommessa.Name = "edCommessa"
        Me.edCommessa.NTSDbField = ""
        Me.edCommessa.NTSFormat = "0"
        Me.edCommessa.NTSForzaVisZoom = False
        Me.edCommessa.NTSOldValue = ""
        Me.edCommessa.Properties.Appearance.Options.UseTextOptions = True
        Me.edCommessa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCommessa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCommessa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCommessa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCommessa.Properties.MaxLength = 65536
        Me.edCommessa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCommessa.Size = New System.Drawing.Size(100, 20)
        Me.edCommessa.TabIndex = 1
        '
        'lbCommessa
        '
        Me.lbCommessa.AutoSize = True
        Me.lbCommessa.BackColor = System.Drawing.Color.Transparent
        Me.lbCommessa.Location = New System.Drawing.Point(12, 9)
        Me.lbCommessa.Name = "lbCommessa"
        Me.lbCommessa.NTSDbField = ""
        Me.lbCommessa.Size = New System.Drawing.Size(84, 13)
        Me.lbCommessa.TabIndex = 0
        Me.lbCommessa.Text = "Cod. Commessa"
        Me.lbCommessa.Tooltip = ""
        Me.lbCommessa.UseMnemonic = False
        '
        'edDataelab
        '
        Me.edDataelab.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataelab.Location = New System.Drawing.Point(189, 37)
        Me.edDataelab.Name = "edDataelab"
        Me.edDataelab.NTSDbField = ""
        Me.edDataelab.NTSForzaVisZoom = False
        Me.edDataelab.NTSOldValue = ""
        Me.edDataelab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataelab.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataelab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDataelab.Properties.MaxLength = 65536
        Me.edDataelab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataelab.Size = New System.Drawing.Size(100, 20)
        Me.edDataelab.TabIndex = 15
        '
        'lbDataelab
        '
        Me.lbDataelab.AutoSize = True
        Me.lbDataelab.BackColor = System.Drawing.Color.Transparent
        Me.lbDataelab.Location = New System.Drawing.Point(90, 40)
        Me.lbDataelab.Name = "lbDataelab"
        Me.lbDataelab.NTSDbField = ""
        Me.lbDataelab.Size = New System.Drawing.Size(93, 13)
        Me.lbDataelab.TabIndex = 16
        Me.lbDataelab.Text = "Data compilazione"
        Me.lbDataelab.Tooltip = ""
        Me.lbDataelab.UseMnemonic = False
        '
        'edOperat
        '
        Me.edOperat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOperat.Location = New System.Drawing.Point(458, 37)
        Me.edOperat.Name = "edOperat"
        Me.edOperat.NTSDbField = ""
        Me.edOperat.NTSForzaVisZoom = False
        Me.edOperat.NTSOldValue = ""
        Me.edOperat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOperat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOperat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edOperat.Properties.MaxLength = 65536
        Me.edOperat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOperat.Size = New System.Drawing.Size(128, 20)
        Me.edOperat.TabIndex = 17
        '
        'lbOperat
        '
        Me.lbOperat.AutoSize = True
        Me.lbOperat.BackColor = System.Drawing.Color.Transparent
        Me.lbOperat.Location = New System.Drawing.Point(331, 40)
        Me.lbOperat.Name = "lbOperat"
        Me.lbOperat.NTSDbField = ""
        Me.lbOperat.Size = New System.Drawing.Size(108, 13)
        Me.lbOperat.TabIndex = 18
        Me.lbOperat.Text = "Operatore esecutore"
        Me.lbOperat.Tooltip = ""
        Me.lbOperat.UseMnemonic = False
        '
        'lbRifCliente
        '
        Me.lbRifCliente.AutoSize = True
        Me.lbRifCliente.BackColor = System.Drawing.Color.Transparent
        Me.lbRifCliente.Location = New System.Drawing.Point(9, 92)
        Me.lbRifCliente.Name = "lbRifCliente"
        Me.lbRifCliente.NTSDbField = ""
        Me.lbRifCliente.Size = New System.Drawing.Size(60, 13)
        Me.lbRifCliente.TabIndex = 22
        Me.lbRifCliente.Text = "Rif. Cliente"
        Me.lbRifCliente.Tooltip = ""
        Me.lbRifCliente.UseMnemonic = False
        '
        'edRifCliente
        '
        Me.edRifCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRifCliente.Location = New System.Drawing.Point(111, 89)
        Me.edRifCliente.Name = "edRifCliente"
        Me.edRifCliente.NTSDbField = ""
        Me.edRifCliente.NTSForzaVisZoom = False
        Me.edRifCliente.NTSOldValue = ""
        Me.edRifCliente.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRifCliente.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRifCliente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRifCliente.Properties.MaxLength = 65536
        Me.edRifCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRifCliente.Size = New System.Drawing.Size(475, 20)
        Me.edRifCliente.TabIndex = 21
        '
        'lbOggetto
        '
        Me.lbOggetto.AutoSize = True
        Me.lbOggetto.BackColor = System.Drawing.Color.Transparent
        Me.lbOggetto.Location = New System.Drawing.Point(9, 66)
        Me.lbOggetto.Name = "lbOggetto"
        Me.lbOggetto.NTSDbField = ""
        Me.lbOggetto.Size = New System.Drawing.Size(47, 13)
        Me.lbOggetto.TabIndex = 20
        Me.lbOggetto.Text = "Oggetto"
        Me.lbOggetto.Tooltip = ""
        Me.lbOggetto.UseMnemonic = False
        '
        'edOggetto
        '
        Me.edOggetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOggetto.Location = New System.Drawing.Point(111, 63)
        Me.edOggetto.Name = "edOggetto"
        Me.edOggetto.NTSDbField = ""
        Me.edOggetto.NTSForzaVisZoom = False
        Me.edOggetto.NTSOldValue = ""
        Me.edOggetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOggetto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOggetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edOggetto.Properties.MaxLength = 65536
        Me.edOggetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOggetto.Size = New System.Drawing.Size(475, 20)
        Me.edOggetto.TabIndex = 19
        '
        'edSerie
        '
        Me.edSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerie.Location = New System.Drawing.Point(111, 115)
        Me.edSerie.Name = "edSerie"
        Me.edSerie.NTSDbField = ""
        Me.edSerie.NTSForzaVisZoom = False
        Me.edSerie.NTSOldValue = ""
        Me.edSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSerie.Properties.MaxLength = 65536
        Me.edSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerie.Size = New System.Drawing.Size(97, 20)
        Me.edSerie.TabIndex = 23
        '
        'edNumero
        '
        Me.edNumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumero.Location = New System.Drawing.Point(334, 115)
        Me.edNumero.Name = "edNumero"
        Me.edNumero.NTSDbField = ""
        Me.edNumero.NTSFormat = "0"
        Me.edNumero.NTSForzaVisZoom = False
        Me.edNumero.NTSOldValue = ""
        Me.edNumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNumero.Properties.MaxLength = 65536
        Me.edNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumero.Size = New System.Drawing.Size(100, 20)
        Me.edNumero.TabIndex = 24
        '
        'edAnno
        '
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.Location = New System.Drawing.Point(559, 115)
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
        Me.edAnno.Size = New System.Drawing.Size(63, 20)
        Me.edAnno.TabIndex = 25
        '
        'lbSerie
        '
        Me.lbSerie.AutoSize = True
        Me.lbSerie.BackColor = System.Drawing.Color.Transparent
        Me.lbSerie.Location = New System.Drawing.Point(9, 118)
        Me.lbSerie.Name = "lbSerie"
        Me.lbSerie.NTSDbField = ""
        Me.lbSerie.Size = New System.Drawing.Size(66, 13)
        Me.lbSerie.TabIndex = 26
        Me.lbSerie.Text = "Prot. (Serie)"
        Me.lbSerie.Tooltip = ""
        Me.lbSerie.UseMnemonic = False
        '
        'lbNumero
        '
        Me.lbNumero.AutoSize = True
        Me.lbNumero.BackColor = System.Drawing.Color.Transparent
        Me.lbNumero.Location = New System.Drawing.Point(239, 118)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.NTSDbField = ""
        Me.lbNumero.Size = New System.Drawing.Size(79, 13)
        Me.lbNumero.TabIndex = 27
        Me.lbNumero.Text = "Prot. (Numero)"
        Me.lbNumero.Tooltip = ""
        Me.lbNumero.UseMnemonic = False
        '
        'lbAnno
        '
        Me.lbAnno.AutoSize = True
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(468, 118)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSDbField = ""
        Me.lbAnno.Size = New System.Drawing.Size(67, 13)
        Me.lbAnno.TabIndex = 28
        Me.lbAnno.Text = "Prot. (Anno)"
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        '
        'fmDoc
        '
        Me.fmDoc.AllowDrop = True
        Me.fmDoc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDoc.Appearance.Options.UseBackColor = True
        Me.fmDoc.Controls.Add(Me.cmdProcedi)
        Me.fmDoc.Controls.Add(Me.lbDes)
        Me.fmDoc.Controls.Add(Me.edDes)
        Me.fmDoc.Controls.Add(Me.lbDoc)
        Me.fmDoc.Controls.Add(Me.edDoc)
        Me.fmDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDoc.Location = New System.Drawing.Point(15, 376)
        Me.fmDoc.Name = "fmDoc"
        Me.fmDoc.Size = New System.Drawing.Size(701, 74)
        Me.fmDoc.TabIndex = 19
        Me.fmDoc.Text = "Uploading di documenti sul server"
        '
        'lbDes
        '
        Me.lbDes.AutoSize = True
        Me.lbDes.BackColor = System.Drawing.Color.Transparent
        Me.lbDes.Location = New System.Drawing.Point(7, 52)
        Me.lbDes.Name = "lbDes"
        Me.lbDes.NTSDbField = ""
        Me.lbDes.Size = New System.Drawing.Size(75, 13)
        Me.lbDes.TabIndex = 21
        Me.lbDes.Text = "Destinazione: "
        Me.lbDes.Tooltip = ""
        Me.lbDes.UseMnemonic = False
        '
        'edDes
        '
        Me.edDes.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDes.Location = New System.Drawing.Point(121, 49)
        Me.edDes.Name = "edDes"
        Me.edDes.NTSDbField = ""
        Me.edDes.NTSForzaVisZoom = False
        Me.edDes.NTSOldValue = ""
        Me.edDes.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDes.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDes.Properties.MaxLength = 65536
        Me.edDes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDes.Size = New System.Drawing.Size(475, 20)
        Me.edDes.TabIndex = 20
        '
        'lbDoc
        '
        Me.lbDoc.AutoSize = True
        Me.lbDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbDoc.Location = New System.Drawing.Point(6, 26)
        Me.lbDoc.Name = "lbDoc"
        Me.lbDoc.NTSDbField = ""
        Me.lbDoc.Size = New System.Drawing.Size(68, 13)
        Me.lbDoc.TabIndex = 19
        Me.lbDoc.Text = "Documento: "
        Me.lbDoc.Tooltip = ""
        Me.lbDoc.UseMnemonic = False
        '
        'edDoc
        '
        Me.edDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDoc.Location = New System.Drawing.Point(120, 23)
        Me.edDoc.Name = "edDoc"
        Me.edDoc.NTSDbField = ""
        Me.edDoc.NTSForzaVisZoom = False
        Me.edDoc.NTSOldValue = ""
        Me.edDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDoc.Properties.MaxLength = 65536
        Me.edDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDoc.Size = New System.Drawing.Size(475, 20)
        Me.edDoc.TabIndex = 18
        '
        'cmdProcedi
        '
        Me.cmdProcedi.ImageText = ""
        Me.cmdProcedi.Location = New System.Drawing.Point(601, 23)
        Me.cmdProcedi.Name = "cmdProcedi"
        Me.cmdProcedi.Size = New System.Drawing.Size(95, 23)
        Me.cmdProcedi.TabIndex = 22
        Me.cmdProcedi.Text = "Procedi"
        '
        'pnPag2
        '
        Me.pnPag2.AllowDrop = True
        Me.pnPag2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPag2.Appearance.Options.UseBackColor = True
        Me.pnPag2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPag2.Controls.Add(Me.lbAllegati1)
        Me.pnPag2.Controls.Add(Me.lbAllegati0)
        Me.pnPag2.Controls.Add(Me.edAllegati)
        Me.pnPag2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPag2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPag2.Location = New System.Drawing.Point(0, 0)
        Me.pnPag2.Name = "pnPag2"
        Me.pnPag2.Size = New System.Drawing.Size(702, 176)
        Me.pnPag2.TabIndex = 0
        Me.pnPag2.Text = "NtsPanel1"
        '
        'edAllegati
        '
        Me.edAllegati.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAllegati.Location = New System.Drawing.Point(58, 18)
        Me.edAllegati.Name = "edAllegati"
        Me.edAllegati.NTSDbField = ""
        Me.edAllegati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAllegati.Size = New System.Drawing.Size(637, 122)
        Me.edAllegati.TabIndex = 0
        '
        'lbAllegati0
        '
        Me.lbAllegati0.AutoSize = True
        Me.lbAllegati0.BackColor = System.Drawing.Color.Transparent
        Me.lbAllegati0.Location = New System.Drawing.Point(7, 20)
        Me.lbAllegati0.Name = "lbAllegati0"
        Me.lbAllegati0.NTSDbField = ""
        Me.lbAllegati0.Size = New System.Drawing.Size(38, 13)
        Me.lbAllegati0.TabIndex = 12
        Me.lbAllegati0.Text = "Descr."
        Me.lbAllegati0.Tooltip = ""
        Me.lbAllegati0.UseMnemonic = False
        '
        'lbAllegati1
        '
        Me.lbAllegati1.AutoSize = True
        Me.lbAllegati1.BackColor = System.Drawing.Color.Transparent
        Me.lbAllegati1.Location = New System.Drawing.Point(7, 33)
        Me.lbAllegati1.Name = "lbAllegati1"
        Me.lbAllegati1.NTSDbField = ""
        Me.lbAllegati1.Size = New System.Drawing.Size(45, 13)
        Me.lbAllegati1.TabIndex = 13
        Me.lbAllegati1.Text = "allegati:"
        Me.lbAllegati1.Tooltip = ""
        Me.lbAllegati1.UseMnemonic = False
        '
        'pnPag3
        '
        Me.pnPag3.AllowDrop = True
        Me.pnPag3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPag3.Appearance.Options.UseBackColor = True
        Me.pnPag3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPag3.Controls.Add(Me.lbTipotrasm3)
        Me.pnPag3.Controls.Add(Me.lbTipotrasm2)
        Me.pnPag3.Controls.Add(Me.lbTipotrasm1)
        Me.pnPag3.Controls.Add(Me.cbTipotrasm3)
        Me.pnPag3.Controls.Add(Me.cbTipotrasm2)
        Me.pnPag3.Controls.Add(Me.cbTipotrasm1)
        Me.pnPag3.Controls.Add(Me.lbXxDestin3)
        Me.pnPag3.Controls.Add(Me.edDestin3)
        Me.pnPag3.Controls.Add(Me.lbDestin3)
        Me.pnPag3.Controls.Add(Me.lbXxDestin2)
        Me.pnPag3.Controls.Add(Me.edDestin2)
        Me.pnPag3.Controls.Add(Me.lbDestin2)
        Me.pnPag3.Controls.Add(Me.lbXxDestin1)
        Me.pnPag3.Controls.Add(Me.edDestin1)
        Me.pnPag3.Controls.Add(Me.lbDestin1)
        Me.pnPag3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPag3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPag3.Location = New System.Drawing.Point(0, 0)
        Me.pnPag3.Name = "pnPag3"
        Me.pnPag3.Size = New System.Drawing.Size(702, 176)
        Me.pnPag3.TabIndex = 0
        Me.pnPag3.Text = "NtsPanel1"
        '
        'lbDestin1
        '
        Me.lbDestin1.AutoSize = True
        Me.lbDestin1.BackColor = System.Drawing.Color.Transparent
        Me.lbDestin1.Location = New System.Drawing.Point(12, 13)
        Me.lbDestin1.Name = "lbDestin1"
        Me.lbDestin1.NTSDbField = ""
        Me.lbDestin1.Size = New System.Drawing.Size(74, 13)
        Me.lbDestin1.TabIndex = 16
        Me.lbDestin1.Text = "Destinatario 1"
        Me.lbDestin1.Tooltip = ""
        Me.lbDestin1.UseMnemonic = False
        '
        'edDestin1
        '
        Me.edDestin1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDestin1.Location = New System.Drawing.Point(92, 10)
        Me.edDestin1.Name = "edDestin1"
        Me.edDestin1.NTSDbField = ""
        Me.edDestin1.NTSFormat = "0"
        Me.edDestin1.NTSForzaVisZoom = False
        Me.edDestin1.NTSOldValue = ""
        Me.edDestin1.Properties.Appearance.Options.UseTextOptions = True
        Me.edDestin1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDestin1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDestin1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDestin1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDestin1.Properties.MaxLength = 65536
        Me.edDestin1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDestin1.Size = New System.Drawing.Size(100, 20)
        Me.edDestin1.TabIndex = 17
        '
        'lbXxDestin1
        '
        Me.lbXxDestin1.BackColor = System.Drawing.Color.Transparent
        Me.lbXxDestin1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXxDestin1.Location = New System.Drawing.Point(198, 10)
        Me.lbXxDestin1.Name = "lbXxDestin1"
        Me.lbXxDestin1.NTSDbField = ""
        Me.lbXxDestin1.Size = New System.Drawing.Size(231, 20)
        Me.lbXxDestin1.TabIndex = 19
        Me.lbXxDestin1.Tooltip = ""
        Me.lbXxDestin1.UseMnemonic = False
        '
        'lbXxDestin2
        '
        Me.lbXxDestin2.BackColor = System.Drawing.Color.Transparent
        Me.lbXxDestin2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXxDestin2.Location = New System.Drawing.Point(198, 36)
        Me.lbXxDestin2.Name = "lbXxDestin2"
        Me.lbXxDestin2.NTSDbField = ""
        Me.lbXxDestin2.Size = New System.Drawing.Size(231, 20)
        Me.lbXxDestin2.TabIndex = 22
        Me.lbXxDestin2.Tooltip = ""
        Me.lbXxDestin2.UseMnemonic = False
        '
        'edDestin2
        '
        Me.edDestin2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDestin2.Location = New System.Drawing.Point(92, 36)
        Me.edDestin2.Name = "edDestin2"
        Me.edDestin2.NTSDbField = ""
        Me.edDestin2.NTSFormat = "0"
        Me.edDestin2.NTSForzaVisZoom = False
        Me.edDestin2.NTSOldValue = ""
        Me.edDestin2.Properties.Appearance.Options.UseTextOptions = True
        Me.edDestin2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDestin2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDestin2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDestin2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDestin2.Properties.MaxLength = 65536
        Me.edDestin2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDestin2.Size = New System.Drawing.Size(100, 20)
        Me.edDestin2.TabIndex = 21
        '
        'lbDestin2
        '
        Me.lbDestin2.AutoSize = True
        Me.lbDestin2.BackColor = System.Drawing.Color.Transparent
        Me.lbDestin2.Location = New System.Drawing.Point(12, 39)
        Me.lbDestin2.Name = "lbDestin2"
        Me.lbDestin2.NTSDbField = ""
        Me.lbDestin2.Size = New System.Drawing.Size(74, 13)
        Me.lbDestin2.TabIndex = 20
        Me.lbDestin2.Text = "Destinatario 2"
        Me.lbDestin2.Tooltip = ""
        Me.lbDestin2.UseMnemonic = False
        '
        'lbXxDestin3
        '
        Me.lbXxDestin3.BackColor = System.Drawing.Color.Transparent
        Me.lbXxDestin3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXxDestin3.Location = New System.Drawing.Point(198, 62)
        Me.lbXxDestin3.Name = "lbXxDestin3"
        Me.lbXxDestin3.NTSDbField = ""
        Me.lbXxDestin3.Size = New System.Drawing.Size(231, 20)
        Me.lbXxDestin3.TabIndex = 25
        Me.lbXxDestin3.Tooltip = ""
        Me.lbXxDestin3.UseMnemonic = False
        '
        'edDestin3
        '
        Me.edDestin3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDestin3.Location = New System.Drawing.Point(92, 62)
        Me.edDestin3.Name = "edDestin3"
        Me.edDestin3.NTSDbField = ""
        Me.edDestin3.NTSFormat = "0"
        Me.edDestin3.NTSForzaVisZoom = False
        Me.edDestin3.NTSOldValue = ""
        Me.edDestin3.Properties.Appearance.Options.UseTextOptions = True
        Me.edDestin3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDestin3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDestin3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDestin3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDestin3.Properties.MaxLength = 65536
        Me.edDestin3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDestin3.Size = New System.Drawing.Size(100, 20)
        Me.edDestin3.TabIndex = 24
        '
        'lbDestin3
        '
        Me.lbDestin3.AutoSize = True
        Me.lbDestin3.BackColor = System.Drawing.Color.Transparent
        Me.lbDestin3.Location = New System.Drawing.Point(12, 65)
        Me.lbDestin3.Name = "lbDestin3"
        Me.lbDestin3.NTSDbField = ""
        Me.lbDestin3.Size = New System.Drawing.Size(74, 13)
        Me.lbDestin3.TabIndex = 23
        Me.lbDestin3.Text = "Destinatario 3"
        Me.lbDestin3.Tooltip = ""
        Me.lbDestin3.UseMnemonic = False
        '
        'cbTipotrasm1
        '
        Me.cbTipotrasm1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipotrasm1.DataSource = Nothing
        Me.cbTipotrasm1.DisplayMember = ""
        Me.cbTipotrasm1.Location = New System.Drawing.Point(566, 10)
        Me.cbTipotrasm1.Name = "cbTipotrasm1"
        Me.cbTipotrasm1.NTSDbField = ""
        Me.cbTipotrasm1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipotrasm1.Properties.DropDownRows = 30
        Me.cbTipotrasm1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipotrasm1.SelectedValue = ""
        Me.cbTipotrasm1.Size = New System.Drawing.Size(126, 20)
        Me.cbTipotrasm1.TabIndex = 26
        Me.cbTipotrasm1.ValueMember = ""
        '
        'cbTipotrasm2
        '
        Me.cbTipotrasm2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipotrasm2.DataSource = Nothing
        Me.cbTipotrasm2.DisplayMember = ""
        Me.cbTipotrasm2.Location = New System.Drawing.Point(566, 36)
        Me.cbTipotrasm2.Name = "cbTipotrasm2"
        Me.cbTipotrasm2.NTSDbField = ""
        Me.cbTipotrasm2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipotrasm2.Properties.DropDownRows = 30
        Me.cbTipotrasm2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipotrasm2.SelectedValue = ""
        Me.cbTipotrasm2.Size = New System.Drawing.Size(126, 20)
        Me.cbTipotrasm2.TabIndex = 27
        Me.cbTipotrasm2.ValueMember = ""
        '
        'cbTipotrasm3
        '
        Me.cbTipotrasm3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipotrasm3.DataSource = Nothing
        Me.cbTipotrasm3.DisplayMember = ""
        Me.cbTipotrasm3.Location = New System.Drawing.Point(566, 65)
        Me.cbTipotrasm3.Name = "cbTipotrasm3"
        Me.cbTipotrasm3.NTSDbField = ""
        Me.cbTipotrasm3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipotrasm3.Properties.DropDownRows = 30
        Me.cbTipotrasm3.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipotrasm3.SelectedValue = ""
        Me.cbTipotrasm3.Size = New System.Drawing.Size(126, 20)
        Me.cbTipotrasm3.TabIndex = 28
        Me.cbTipotrasm3.ValueMember = ""
        '
        'lbTipotrasm3
        '
        Me.lbTipotrasm3.AutoSize = True
        Me.lbTipotrasm3.BackColor = System.Drawing.Color.Transparent
        Me.lbTipotrasm3.Location = New System.Drawing.Point(468, 65)
        Me.lbTipotrasm3.Name = "lbTipotrasm3"
        Me.lbTipotrasm3.NTSDbField = ""
        Me.lbTipotrasm3.Size = New System.Drawing.Size(92, 13)
        Me.lbTipotrasm3.TabIndex = 31
        Me.lbTipotrasm3.Text = "Tipo trasm. mess."
        Me.lbTipotrasm3.Tooltip = ""
        Me.lbTipotrasm3.UseMnemonic = False
        '
        'lbTipotrasm2
        '
        Me.lbTipotrasm2.AutoSize = True
        Me.lbTipotrasm2.BackColor = System.Drawing.Color.Transparent
        Me.lbTipotrasm2.Location = New System.Drawing.Point(468, 39)
        Me.lbTipotrasm2.Name = "lbTipotrasm2"
        Me.lbTipotrasm2.NTSDbField = ""
        Me.lbTipotrasm2.Size = New System.Drawing.Size(92, 13)
        Me.lbTipotrasm2.TabIndex = 30
        Me.lbTipotrasm2.Text = "Tipo trasm. mess."
        Me.lbTipotrasm2.Tooltip = ""
        Me.lbTipotrasm2.UseMnemonic = False
        '
        'lbTipotrasm1
        '
        Me.lbTipotrasm1.AutoSize = True
        Me.lbTipotrasm1.BackColor = System.Drawing.Color.Transparent
        Me.lbTipotrasm1.Location = New System.Drawing.Point(468, 13)
        Me.lbTipotrasm1.Name = "lbTipotrasm1"
        Me.lbTipotrasm1.NTSDbField = ""
        Me.lbTipotrasm1.Size = New System.Drawing.Size(92, 13)
        Me.lbTipotrasm1.TabIndex = 29
        Me.lbTipotrasm1.Text = "Tipo trasm. mess."
        Me.lbTipotrasm1.Tooltip = ""
        Me.lbTipotrasm1.UseMnemonic = False
        '
        'pnPag4
        '
        Me.pnPag4.AllowDrop = True
        Me.pnPag4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPag4.Appearance.Options.UseBackColor = True
        Me.pnPag4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPag4.Controls.Add(Me.lbTipotrasm7)
        Me.pnPag4.Controls.Add(Me.cbTipotrasm7)
        Me.pnPag4.Controls.Add(Me.lbXxDesCC4)
        Me.pnPag4.Controls.Add(Me.edDesCC4)
        Me.pnPag4.Controls.Add(Me.lbDesCC4)
        Me.pnPag4.Controls.Add(Me.lbTipotrasm6)
        Me.pnPag4.Controls.Add(Me.lbTipotrasm5)
        Me.pnPag4.Controls.Add(Me.lbTipotrasm4)
        Me.pnPag4.Controls.Add(Me.cbTipotrasm6)
        Me.pnPag4.Controls.Add(Me.cbTipotrasm5)
        Me.pnPag4.Controls.Add(Me.cbTipotrasm4)
        Me.pnPag4.Controls.Add(Me.lbXxDesCC3)
        Me.pnPag4.Controls.Add(Me.edDesCC3)
        Me.pnPag4.Controls.Add(Me.lbDesCC3)
        Me.pnPag4.Controls.Add(Me.lbXxDesCC2)
        Me.pnPag4.Controls.Add(Me.edDesCC2)
        Me.pnPag4.Controls.Add(Me.lbDesCC2)
        Me.pnPag4.Controls.Add(Me.lbXxDesCC1)
        Me.pnPag4.Controls.Add(Me.edDesCC1)
        Me.pnPag4.Controls.Add(Me.lbDesCC1)
        Me.pnPag4.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPag4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPag4.Location = New System.Drawing.Point(0, 0)
        Me.pnPag4.Name = "pnPag4"
        Me.pnPag4.Size = New System.Drawing.Size(702, 176)
        Me.pnPag4.TabIndex = 0
        Me.pnPag4.Text = "NtsPanel1"
        '
        'lbTipotrasm6
        '
        Me.lbTipotrasm6.AutoSize = True
        Me.lbTipotrasm6.BackColor = System.Drawing.Color.Transparent
        Me.lbTipotrasm6.Location = New System.Drawing.Point(465, 58)
        Me.lbTipotrasm6.Name = "lbTipotrasm6"
        Me.lbTipotrasm6.NTSDbField = ""
        Me.lbTipotrasm6.Size = New System.Drawing.Size(92, 13)
        Me.lbTipotrasm6.TabIndex = 46
        Me.lbTipotrasm6.Text = "Tipo trasm. mess."
        Me.lbTipotrasm6.Tooltip = ""
        Me.lbTipotrasm6.UseMnemonic = False
        '
        'lbTipotrasm5
        '
        Me.lbTipotrasm5.AutoSize = True
        Me.lbTipotrasm5.BackColor = System.Drawing.Color.Transparent
        Me.lbTipotrasm5.Location = New System.Drawing.Point(465, 32)
        Me.lbTipotrasm5.Name = "lbTipotrasm5"
        Me.lbTipotrasm5.NTSDbField = ""
        Me.lbTipotrasm5.Size = New System.Drawing.Size(92, 13)
        Me.lbTipotrasm5.TabIndex = 45
        Me.lbTipotrasm5.Text = "Tipo trasm. mess."
        Me.lbTipotrasm5.Tooltip = ""
        Me.lbTipotrasm5.UseMnemonic = False
        '
        'lbTipotrasm4
        '
        Me.lbTipotrasm4.AutoSize = True
        Me.lbTipotrasm4.BackColor = System.Drawing.Color.Transparent
        Me.lbTipotrasm4.Location = New System.Drawing.Point(465, 6)
        Me.lbTipotrasm4.Name = "lbTipotrasm4"
        Me.lbTipotrasm4.NTSDbField = ""
        Me.lbTipotrasm4.Size = New System.Drawing.Size(92, 13)
        Me.lbTipotrasm4.TabIndex = 44
        Me.lbTipotrasm4.Text = "Tipo trasm. mess."
        Me.lbTipotrasm4.Tooltip = ""
        Me.lbTipotrasm4.UseMnemonic = False
        '
        'cbTipotrasm6
        '
        Me.cbTipotrasm6.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipotrasm6.DataSource = Nothing
        Me.cbTipotrasm6.DisplayMember = ""
        Me.cbTipotrasm6.Location = New System.Drawing.Point(563, 58)
        Me.cbTipotrasm6.Name = "cbTipotrasm6"
        Me.cbTipotrasm6.NTSDbField = ""
        Me.cbTipotrasm6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipotrasm6.Properties.DropDownRows = 30
        Me.cbTipotrasm6.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipotrasm6.SelectedValue = ""
        Me.cbTipotrasm6.Size = New System.Drawing.Size(126, 20)
        Me.cbTipotrasm6.TabIndex = 43
        Me.cbTipotrasm6.ValueMember = ""
        '
        'cbTipotrasm5
        '
        Me.cbTipotrasm5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipotrasm5.DataSource = Nothing
        Me.cbTipotrasm5.DisplayMember = ""
        Me.cbTipotrasm5.Location = New System.Drawing.Point(563, 29)
        Me.cbTipotrasm5.Name = "cbTipotrasm5"
        Me.cbTipotrasm5.NTSDbField = ""
        Me.cbTipotrasm5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipotrasm5.Properties.DropDownRows = 30
        Me.cbTipotrasm5.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipotrasm5.SelectedValue = ""
        Me.cbTipotrasm5.Size = New System.Drawing.Size(126, 20)
        Me.cbTipotrasm5.TabIndex = 42
        Me.cbTipotrasm5.ValueMember = ""
        '
        'cbTipotrasm4
        '
        Me.cbTipotrasm4.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipotrasm4.DataSource = Nothing
        Me.cbTipotrasm4.DisplayMember = ""
        Me.cbTipotrasm4.Location = New System.Drawing.Point(563, 3)
        Me.cbTipotrasm4.Name = "cbTipotrasm4"
        Me.cbTipotrasm4.NTSDbField = ""
        Me.cbTipotrasm4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipotrasm4.Properties.DropDownRows = 30
        Me.cbTipotrasm4.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipotrasm4.SelectedValue = ""
        Me.cbTipotrasm4.Size = New System.Drawing.Size(126, 20)
        Me.cbTipotrasm4.TabIndex = 41
        Me.cbTipotrasm4.ValueMember = ""
        '
        'lbXxDesCC3
        '
        Me.lbXxDesCC3.BackColor = System.Drawing.Color.Transparent
        Me.lbXxDesCC3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXxDesCC3.Location = New System.Drawing.Point(206, 55)
        Me.lbXxDesCC3.Name = "lbXxDesCC3"
        Me.lbXxDesCC3.NTSDbField = ""
        Me.lbXxDesCC3.Size = New System.Drawing.Size(231, 20)
        Me.lbXxDesCC3.TabIndex = 40
        Me.lbXxDesCC3.Tooltip = ""
        Me.lbXxDesCC3.UseMnemonic = False
        '
        'edDesCC3
        '
        Me.edDesCC3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDesCC3.Location = New System.Drawing.Point(100, 55)
        Me.edDesCC3.Name = "edDesCC3"
        Me.edDesCC3.NTSDbField = ""
        Me.edDesCC3.NTSFormat = "0"
        Me.edDesCC3.NTSForzaVisZoom = False
        Me.edDesCC3.NTSOldValue = ""
        Me.edDesCC3.Properties.Appearance.Options.UseTextOptions = True
        Me.edDesCC3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDesCC3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDesCC3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDesCC3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDesCC3.Properties.MaxLength = 65536
        Me.edDesCC3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDesCC3.Size = New System.Drawing.Size(100, 20)
        Me.edDesCC3.TabIndex = 39
        '
        'lbDesCC3
        '
        Me.lbDesCC3.AutoSize = True
        Me.lbDesCC3.BackColor = System.Drawing.Color.Transparent
        Me.lbDesCC3.Location = New System.Drawing.Point(9, 58)
        Me.lbDesCC3.Name = "lbDesCC3"
        Me.lbDesCC3.NTSDbField = ""
        Me.lbDesCC3.Size = New System.Drawing.Size(85, 13)
        Me.lbDesCC3.TabIndex = 38
        Me.lbDesCC3.Text = "Dest. per con. 3"
        Me.lbDesCC3.Tooltip = ""
        Me.lbDesCC3.UseMnemonic = False
        '
        'lbXxDesCC2
        '
        Me.lbXxDesCC2.BackColor = System.Drawing.Color.Transparent
        Me.lbXxDesCC2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXxDesCC2.Location = New System.Drawing.Point(206, 29)
        Me.lbXxDesCC2.Name = "lbXxDesCC2"
        Me.lbXxDesCC2.NTSDbField = ""
        Me.lbXxDesCC2.Size = New System.Drawing.Size(231, 20)
        Me.lbXxDesCC2.TabIndex = 37
        Me.lbXxDesCC2.Tooltip = ""
        Me.lbXxDesCC2.UseMnemonic = False
        '
        'edDesCC2
        '
        Me.edDesCC2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDesCC2.Location = New System.Drawing.Point(100, 29)
        Me.edDesCC2.Name = "edDesCC2"
        Me.edDesCC2.NTSDbField = ""
        Me.edDesCC2.NTSFormat = "0"
        Me.edDesCC2.NTSForzaVisZoom = False
        Me.edDesCC2.NTSOldValue = ""
        Me.edDesCC2.Properties.Appearance.Options.UseTextOptions = True
        Me.edDesCC2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDesCC2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDesCC2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDesCC2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDesCC2.Properties.MaxLength = 65536
        Me.edDesCC2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDesCC2.Size = New System.Drawing.Size(100, 20)
        Me.edDesCC2.TabIndex = 36
        '
        'lbDesCC2
        '
        Me.lbDesCC2.AutoSize = True
        Me.lbDesCC2.BackColor = System.Drawing.Color.Transparent
        Me.lbDesCC2.Location = New System.Drawing.Point(9, 32)
        Me.lbDesCC2.Name = "lbDesCC2"
        Me.lbDesCC2.NTSDbField = ""
        Me.lbDesCC2.Size = New System.Drawing.Size(85, 13)
        Me.lbDesCC2.TabIndex = 35
        Me.lbDesCC2.Text = "Dest. per con. 2"
        Me.lbDesCC2.Tooltip = ""
        Me.lbDesCC2.UseMnemonic = False
        '
        'lbXxDesCC1
        '
        Me.lbXxDesCC1.BackColor = System.Drawing.Color.Transparent
        Me.lbXxDesCC1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXxDesCC1.Location = New System.Drawing.Point(206, 3)
        Me.lbXxDesCC1.Name = "lbXxDesCC1"
        Me.lbXxDesCC1.NTSDbField = ""
        Me.lbXxDesCC1.Size = New System.Drawing.Size(231, 20)
        Me.lbXxDesCC1.TabIndex = 34
        Me.lbXxDesCC1.Tooltip = ""
        Me.lbXxDesCC1.UseMnemonic = False
        '
        'edDesCC1
        '
        Me.edDesCC1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDesCC1.Location = New System.Drawing.Point(100, 3)
        Me.edDesCC1.Name = "edDesCC1"
        Me.edDesCC1.NTSDbField = ""
        Me.edDesCC1.NTSFormat = "0"
        Me.edDesCC1.NTSForzaVisZoom = False
        Me.edDesCC1.NTSOldValue = ""
        Me.edDesCC1.Properties.Appearance.Options.UseTextOptions = True
        Me.edDesCC1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDesCC1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDesCC1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDesCC1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDesCC1.Properties.MaxLength = 65536
        Me.edDesCC1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDesCC1.Size = New System.Drawing.Size(100, 20)
        Me.edDesCC1.TabIndex = 33
        '
        'lbDesCC1
        '
        Me.lbDesCC1.AutoSize = True
        Me.lbDesCC1.BackColor = System.Drawing.Color.Transparent
        Me.lbDesCC1.Location = New System.Drawing.Point(9, 6)
        Me.lbDesCC1.Name = "lbDesCC1"
        Me.lbDesCC1.NTSDbField = ""
        Me.lbDesCC1.Size = New System.Drawing.Size(85, 13)
        Me.lbDesCC1.TabIndex = 32
        Me.lbDesCC1.Text = "Dest. per con. 1"
        Me.lbDesCC1.Tooltip = ""
        Me.lbDesCC1.UseMnemonic = False
        '
        'lbTipotrasm7
        '
        Me.lbTipotrasm7.AutoSize = True
        Me.lbTipotrasm7.BackColor = System.Drawing.Color.Transparent
        Me.lbTipotrasm7.Location = New System.Drawing.Point(465, 84)
        Me.lbTipotrasm7.Name = "lbTipotrasm7"
        Me.lbTipotrasm7.NTSDbField = ""
        Me.lbTipotrasm7.Size = New System.Drawing.Size(92, 13)
        Me.lbTipotrasm7.TabIndex = 51
        Me.lbTipotrasm7.Text = "Tipo trasm. mess."
        Me.lbTipotrasm7.Tooltip = ""
        Me.lbTipotrasm7.UseMnemonic = False
        '
        'cbTipotrasm7
        '
        Me.cbTipotrasm7.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipotrasm7.DataSource = Nothing
        Me.cbTipotrasm7.DisplayMember = ""
        Me.cbTipotrasm7.Location = New System.Drawing.Point(563, 84)
        Me.cbTipotrasm7.Name = "cbTipotrasm7"
        Me.cbTipotrasm7.NTSDbField = ""
        Me.cbTipotrasm7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipotrasm7.Properties.DropDownRows = 30
        Me.cbTipotrasm7.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipotrasm7.SelectedValue = ""
        Me.cbTipotrasm7.Size = New System.Drawing.Size(126, 20)
        Me.cbTipotrasm7.TabIndex = 50
        Me.cbTipotrasm7.ValueMember = ""
        '
        'lbXxDesCC4
        '
        Me.lbXxDesCC4.BackColor = System.Drawing.Color.Transparent
        Me.lbXxDesCC4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXxDesCC4.Location = New System.Drawing.Point(206, 81)
        Me.lbXxDesCC4.Name = "lbXxDesCC4"
        Me.lbXxDesCC4.NTSDbField = ""
        Me.lbXxDesCC4.Size = New System.Drawing.Size(231, 20)
        Me.lbXxDesCC4.TabIndex = 49
        Me.lbXxDesCC4.Tooltip = ""
        Me.lbXxDesCC4.UseMnemonic = False
        '
        'edDesCC4
        '
        Me.edDesCC4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDesCC4.Location = New System.Drawing.Point(100, 81)
        Me.edDesCC4.Name = "edDesCC4"
        Me.edDesCC4.NTSDbField = ""
        Me.edDesCC4.NTSFormat = "0"
        Me.edDesCC4.NTSForzaVisZoom = False
        Me.edDesCC4.NTSOldValue = ""
        Me.edDesCC4.Properties.Appearance.Options.UseTextOptions = True
        Me.edDesCC4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDesCC4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDesCC4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDesCC4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDesCC4.Properties.MaxLength = 65536
        Me.edDesCC4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDesCC4.Size = New System.Drawing.Size(100, 20)
        Me.edDesCC4.TabIndex = 48
        '
        'lbDesCC4
        '
        Me.lbDesCC4.AutoSize = True
        Me.lbDesCC4.BackColor = System.Drawing.Color.Transparent
        Me.lbDesCC4.Location = New System.Drawing.Point(9, 84)
        Me.lbDesCC4.Name = "lbDesCC4"
        Me.lbDesCC4.NTSDbField = ""
        Me.lbDesCC4.Size = New System.Drawing.Size(85, 13)
        Me.lbDesCC4.TabIndex = 47
        Me.lbDesCC4.Text = "Dest. per con. 4"
        Me.lbDesCC4.Tooltip = ""
        Me.lbDesCC4.UseMnemonic = False
        '
        'FRMPMINDT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(735, 460)
        Me.Controls.Add(Me.pnIndt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMPMINDT"
        Me.Text = "INSERISCI DOCUMENTI ASSOCIATI AL TASK"
        CType(Me.pnIndt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnIndt.ResumeLayout(False)
        Me.pnIndt.PerformLayout()
        CType(Me.tsIndt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsIndt.ResumeLayout(False)
        Me.NtsTabPage1.ResumeLayout(False)
        CType(Me.pnPag1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPag1.ResumeLayout(False)
        Me.pnPag1.PerformLayout()
        CType(Me.ckEseguito.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbInvio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage2.ResumeLayout(False)
        Me.NtsTabPage3.ResumeLayout(False)
        Me.NtsTabPage4.ResumeLayout(False)
        CType(Me.edNomedocf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNomedoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNomemodf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNomemod.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSottocartella.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDocumento.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCommessa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataelab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOperat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRifCliente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOggetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDoc.ResumeLayout(False)
        Me.fmDoc.PerformLayout()
        CType(Me.edDes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPag2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPag2.ResumeLayout(False)
        Me.pnPag2.PerformLayout()
        CType(Me.edAllegati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPag3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPag3.ResumeLayout(False)
        Me.pnPag3.PerformLayout()
        CType(Me.edDestin1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDestin2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDestin3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipotrasm1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipotrasm2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipotrasm3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPag4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPag4.ResumeLayout(False)
        Me.pnPag4.PerformLayout()
        CType(Me.cbTipotrasm6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipotrasm5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipotrasm4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDesCC3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDesCC2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDesCC1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipotrasm7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDesCC4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
