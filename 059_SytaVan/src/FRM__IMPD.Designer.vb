Partial Class FRM__IMPD
    Inherits SytaVan.FRM__CHIL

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

    Public WithEvents pnImpd As SytaVan.NTSPanel
    Public WithEvents frDittaOrigine As SytaVan.NTSGroupBox
    Public WithEvents frImporta As SytaVan.NTSGroupBox
    Public WithEvents opImporta1 As SytaVan.NTSRadioButton
    Public WithEvents opImporta0 As SytaVan.NTSRadioButton
    Public WithEvents frDittaDestinazione As SytaVan.NTSGroupBox
    Public WithEvents lbDesdittDest As SytaVan.NTSLabel
    Public WithEvents lbCoddittDest As SytaVan.NTSLabel
    Public WithEvents liTabelle As SytaVan.NTSListBox
    Public WithEvents frOperazione As SytaVan.NTSGroupBox
    Public WithEvents opAltrodb As SytaVan.NTSRadioButton
    Public WithEvents opStessodb As SytaVan.NTSRadioButton
    Public WithEvents cmdDesAll As SytaVan.NTSButton
    Public WithEvents cmdSelAll As SytaVan.NTSButton
    Public WithEvents ckSvuotaPN As SytaVan.NTSCheckBox
    Public WithEvents ckDisabPS As SytaVan.NTSCheckBox
    Public WithEvents ckAbilPS As SytaVan.NTSCheckBox
    Public WithEvents ckScollegaAG As SytaVan.NTSCheckBox
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents lbDesdittOr As SytaVan.NTSLabel
    Public WithEvents edCoddittOr As SytaVan.NTSTextBoxStr
    Public WithEvents lbCoddittOr As SytaVan.NTSLabel
    Public WithEvents opSovrascrivi As SytaVan.NTSRadioButton
    Public WithEvents opSostituisci As SytaVan.NTSRadioButton
    Public WithEvents opAccoda As SytaVan.NTSRadioButton
    Public WithEvents frSqlServer As SytaVan.NTSGroupBox
    Public WithEvents lbDatabase As SytaVan.NTSLabel
    Public WithEvents lbPwd As SytaVan.NTSLabel
    Public WithEvents lbUser As SytaVan.NTSLabel
    Public WithEvents lbServer As SytaVan.NTSLabel
    Public WithEvents edDatabase As SytaVan.NTSTextBoxStr
    Public WithEvents edPwd As SytaVan.NTSTextBoxStr
    Public WithEvents edUser As SytaVan.NTSTextBoxStr
    Public WithEvents edServer As SytaVan.NTSTextBoxStr

    ' NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    ' Può essere modificata mediante Progettazione Windows Form.  
    ' Non modificarla nell'editor del codice.
    Private Sub InitializeComponent()
        Me.pnImpd = New SytaVan.NTSPanel
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.frDittaOrigine = New SytaVan.NTSGroupBox
        Me.frSqlServer = New SytaVan.NTSGroupBox
        Me.lbDatabase = New SytaVan.NTSLabel
        Me.lbPwd = New SytaVan.NTSLabel
        Me.lbUser = New SytaVan.NTSLabel
        Me.lbServer = New SytaVan.NTSLabel
        Me.edDatabase = New SytaVan.NTSTextBoxStr
        Me.edPwd = New SytaVan.NTSTextBoxStr
        Me.edUser = New SytaVan.NTSTextBoxStr
        Me.edServer = New SytaVan.NTSTextBoxStr
        Me.lbDesdittOr = New SytaVan.NTSLabel
        Me.edCoddittOr = New SytaVan.NTSTextBoxStr
        Me.lbCoddittOr = New SytaVan.NTSLabel
        Me.ckSvuotaPN = New SytaVan.NTSCheckBox
        Me.ckDisabPS = New SytaVan.NTSCheckBox
        Me.ckAbilPS = New SytaVan.NTSCheckBox
        Me.ckScollegaAG = New SytaVan.NTSCheckBox
        Me.opAltrodb = New SytaVan.NTSRadioButton
        Me.opStessodb = New SytaVan.NTSRadioButton
        Me.frImporta = New SytaVan.NTSGroupBox
        Me.cmdDesAll = New SytaVan.NTSButton
        Me.cmdSelAll = New SytaVan.NTSButton
        Me.liTabelle = New SytaVan.NTSListBox
        Me.frOperazione = New SytaVan.NTSGroupBox
        Me.opSovrascrivi = New SytaVan.NTSRadioButton
        Me.opSostituisci = New SytaVan.NTSRadioButton
        Me.opAccoda = New SytaVan.NTSRadioButton
        Me.opImporta1 = New SytaVan.NTSRadioButton
        Me.opImporta0 = New SytaVan.NTSRadioButton
        Me.frDittaDestinazione = New SytaVan.NTSGroupBox
        Me.lbDesdittDest = New SytaVan.NTSLabel
        Me.lbCoddittDest = New SytaVan.NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnImpd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnImpd.SuspendLayout()
        CType(Me.frDittaOrigine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frDittaOrigine.SuspendLayout()
        CType(Me.frSqlServer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frSqlServer.SuspendLayout()
        CType(Me.edDatabase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCoddittOr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckSvuotaPN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDisabPS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAbilPS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckScollegaAG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAltrodb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opStessodb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.frImporta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frImporta.SuspendLayout()
        CType(Me.liTabelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.frOperazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frOperazione.SuspendLayout()
        CType(Me.opSovrascrivi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opSostituisci.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAccoda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opImporta1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opImporta0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.frDittaDestinazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frDittaDestinazione.SuspendLayout()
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
        'pnImpd
        '
        Me.pnImpd.AllowDrop = True
        Me.pnImpd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnImpd.Appearance.Options.UseBackColor = True
        Me.pnImpd.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnImpd.Controls.Add(Me.cmdAnnulla)
        Me.pnImpd.Controls.Add(Me.cmdOk)
        Me.pnImpd.Controls.Add(Me.frDittaOrigine)
        Me.pnImpd.Controls.Add(Me.frImporta)
        Me.pnImpd.Controls.Add(Me.frDittaDestinazione)
        Me.pnImpd.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnImpd.Location = New System.Drawing.Point(1, 1)
        Me.pnImpd.Name = "pnImpd"
        Me.pnImpd.NTSActiveTrasparency = True
        Me.pnImpd.Size = New System.Drawing.Size(721, 440)
        Me.pnImpd.TabIndex = 0
        Me.pnImpd.Text = "NtsPanel1"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImagePath = ""
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(574, 38)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(140, 25)
        Me.cmdAnnulla.TabIndex = 6
        Me.cmdAnnulla.Text = "&Chiudi"
        '
        'cmdOk
        '
        Me.cmdOk.ImagePath = ""
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(574, 11)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.NTSContextMenu = Nothing
        Me.cmdOk.Size = New System.Drawing.Size(140, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&Importa"
        '
        'frDittaOrigine
        '
        Me.frDittaOrigine.AllowDrop = True
        Me.frDittaOrigine.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.frDittaOrigine.Appearance.Options.UseBackColor = True
        Me.frDittaOrigine.Controls.Add(Me.frSqlServer)
        Me.frDittaOrigine.Controls.Add(Me.lbDesdittOr)
        Me.frDittaOrigine.Controls.Add(Me.edCoddittOr)
        Me.frDittaOrigine.Controls.Add(Me.lbCoddittOr)
        Me.frDittaOrigine.Controls.Add(Me.ckSvuotaPN)
        Me.frDittaOrigine.Controls.Add(Me.ckDisabPS)
        Me.frDittaOrigine.Controls.Add(Me.ckAbilPS)
        Me.frDittaOrigine.Controls.Add(Me.ckScollegaAG)
        Me.frDittaOrigine.Controls.Add(Me.opAltrodb)
        Me.frDittaOrigine.Controls.Add(Me.opStessodb)
        Me.frDittaOrigine.Cursor = System.Windows.Forms.Cursors.Default
        Me.frDittaOrigine.Location = New System.Drawing.Point(279, 80)
        Me.frDittaOrigine.Name = "frDittaOrigine"
        Me.frDittaOrigine.Size = New System.Drawing.Size(289, 350)
        Me.frDittaOrigine.TabIndex = 2
        Me.frDittaOrigine.Text = "Ditta di origine: "
        '
        'frSqlServer
        '
        Me.frSqlServer.AllowDrop = True
        Me.frSqlServer.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.frSqlServer.Appearance.Options.UseBackColor = True
        Me.frSqlServer.Controls.Add(Me.lbDatabase)
        Me.frSqlServer.Controls.Add(Me.lbPwd)
        Me.frSqlServer.Controls.Add(Me.lbUser)
        Me.frSqlServer.Controls.Add(Me.lbServer)
        Me.frSqlServer.Controls.Add(Me.edDatabase)
        Me.frSqlServer.Controls.Add(Me.edPwd)
        Me.frSqlServer.Controls.Add(Me.edUser)
        Me.frSqlServer.Controls.Add(Me.edServer)
        Me.frSqlServer.Cursor = System.Windows.Forms.Cursors.Default
        Me.frSqlServer.Location = New System.Drawing.Point(48, 75)
        Me.frSqlServer.Name = "frSqlServer"
        Me.frSqlServer.Size = New System.Drawing.Size(221, 131)
        Me.frSqlServer.TabIndex = 16
        Me.frSqlServer.Text = "Sql Server"
        '
        'lbDatabase
        '
        Me.lbDatabase.AutoSize = True
        Me.lbDatabase.BackColor = System.Drawing.Color.Transparent
        Me.lbDatabase.Location = New System.Drawing.Point(15, 104)
        Me.lbDatabase.Name = "lbDatabase"
        Me.lbDatabase.NTSDbField = ""
        Me.lbDatabase.Size = New System.Drawing.Size(82, 13)
        Me.lbDatabase.TabIndex = 23
        Me.lbDatabase.Text = "Nome database"
        Me.lbDatabase.Tooltip = ""
        Me.lbDatabase.UseMnemonic = False
        '
        'lbPwd
        '
        Me.lbPwd.AutoSize = True
        Me.lbPwd.BackColor = System.Drawing.Color.Transparent
        Me.lbPwd.Location = New System.Drawing.Point(15, 78)
        Me.lbPwd.Name = "lbPwd"
        Me.lbPwd.NTSDbField = ""
        Me.lbPwd.Size = New System.Drawing.Size(27, 13)
        Me.lbPwd.TabIndex = 22
        Me.lbPwd.Text = "Pwd"
        Me.lbPwd.Tooltip = ""
        Me.lbPwd.UseMnemonic = False
        '
        'lbUser
        '
        Me.lbUser.AutoSize = True
        Me.lbUser.BackColor = System.Drawing.Color.Transparent
        Me.lbUser.Location = New System.Drawing.Point(15, 52)
        Me.lbUser.Name = "lbUser"
        Me.lbUser.NTSDbField = ""
        Me.lbUser.Size = New System.Drawing.Size(29, 13)
        Me.lbUser.TabIndex = 21
        Me.lbUser.Text = "User"
        Me.lbUser.Tooltip = ""
        Me.lbUser.UseMnemonic = False
        '
        'lbServer
        '
        Me.lbServer.AutoSize = True
        Me.lbServer.BackColor = System.Drawing.Color.Transparent
        Me.lbServer.Location = New System.Drawing.Point(15, 26)
        Me.lbServer.Name = "lbServer"
        Me.lbServer.NTSDbField = ""
        Me.lbServer.Size = New System.Drawing.Size(39, 13)
        Me.lbServer.TabIndex = 20
        Me.lbServer.Text = "Server"
        Me.lbServer.Tooltip = ""
        Me.lbServer.UseMnemonic = False
        '
        'edDatabase
        '
        Me.edDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatabase.Location = New System.Drawing.Point(103, 101)
        Me.edDatabase.Name = "edDatabase"
        Me.edDatabase.NTSDbField = ""
        Me.edDatabase.NTSForzaVisZoom = False
        Me.edDatabase.NTSOldValue = ""
        Me.edDatabase.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatabase.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatabase.Properties.AutoHeight = False
        Me.edDatabase.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDatabase.Properties.MaxLength = 65536
        Me.edDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatabase.Size = New System.Drawing.Size(112, 20)
        Me.edDatabase.TabIndex = 19
        '
        'edPwd
        '
        Me.edPwd.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPwd.Location = New System.Drawing.Point(103, 75)
        Me.edPwd.Name = "edPwd"
        Me.edPwd.NTSDbField = ""
        Me.edPwd.NTSForzaVisZoom = False
        Me.edPwd.NTSOldValue = ""
        Me.edPwd.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPwd.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPwd.Properties.AutoHeight = False
        Me.edPwd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPwd.Properties.MaxLength = 65536
        Me.edPwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPwd.Size = New System.Drawing.Size(112, 20)
        Me.edPwd.TabIndex = 18
        '
        'edUser
        '
        Me.edUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.edUser.Location = New System.Drawing.Point(103, 49)
        Me.edUser.Name = "edUser"
        Me.edUser.NTSDbField = ""
        Me.edUser.NTSForzaVisZoom = False
        Me.edUser.NTSOldValue = ""
        Me.edUser.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edUser.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edUser.Properties.AutoHeight = False
        Me.edUser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edUser.Properties.MaxLength = 65536
        Me.edUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edUser.Size = New System.Drawing.Size(112, 20)
        Me.edUser.TabIndex = 17
        '
        'edServer
        '
        Me.edServer.Cursor = System.Windows.Forms.Cursors.Default
        Me.edServer.Location = New System.Drawing.Point(104, 23)
        Me.edServer.Name = "edServer"
        Me.edServer.NTSDbField = ""
        Me.edServer.NTSForzaVisZoom = False
        Me.edServer.NTSOldValue = ""
        Me.edServer.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edServer.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edServer.Properties.AutoHeight = False
        Me.edServer.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edServer.Properties.MaxLength = 65536
        Me.edServer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edServer.Size = New System.Drawing.Size(113, 20)
        Me.edServer.TabIndex = 16
        '
        'lbDesdittOr
        '
        Me.lbDesdittOr.BackColor = System.Drawing.Color.Transparent
        Me.lbDesdittOr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesdittOr.Location = New System.Drawing.Point(17, 315)
        Me.lbDesdittOr.Name = "lbDesdittOr"
        Me.lbDesdittOr.NTSDbField = ""
        Me.lbDesdittOr.Size = New System.Drawing.Size(243, 23)
        Me.lbDesdittOr.TabIndex = 11
        Me.lbDesdittOr.Tooltip = ""
        Me.lbDesdittOr.UseMnemonic = False
        '
        'edCoddittOr
        '
        Me.edCoddittOr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCoddittOr.Location = New System.Drawing.Point(146, 292)
        Me.edCoddittOr.Name = "edCoddittOr"
        Me.edCoddittOr.NTSDbField = ""
        Me.edCoddittOr.NTSForzaVisZoom = False
        Me.edCoddittOr.NTSOldValue = ""
        Me.edCoddittOr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCoddittOr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCoddittOr.Properties.AutoHeight = False
        Me.edCoddittOr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCoddittOr.Properties.MaxLength = 65536
        Me.edCoddittOr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCoddittOr.Size = New System.Drawing.Size(114, 20)
        Me.edCoddittOr.TabIndex = 10
        '
        'lbCoddittOr
        '
        Me.lbCoddittOr.AutoSize = True
        Me.lbCoddittOr.BackColor = System.Drawing.Color.Transparent
        Me.lbCoddittOr.Location = New System.Drawing.Point(14, 295)
        Me.lbCoddittOr.Name = "lbCoddittOr"
        Me.lbCoddittOr.NTSDbField = ""
        Me.lbCoddittOr.Size = New System.Drawing.Size(95, 13)
        Me.lbCoddittOr.TabIndex = 9
        Me.lbCoddittOr.Text = "Cod. Ditta origine:"
        Me.lbCoddittOr.Tooltip = ""
        Me.lbCoddittOr.UseMnemonic = False
        '
        'ckSvuotaPN
        '
        Me.ckSvuotaPN.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckSvuotaPN.Location = New System.Drawing.Point(48, 269)
        Me.ckSvuotaPN.Name = "ckSvuotaPN"
        Me.ckSvuotaPN.NTSCheckValue = "S"
        Me.ckSvuotaPN.NTSUnCheckValue = "N"
        Me.ckSvuotaPN.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckSvuotaPN.Properties.Appearance.Options.UseBackColor = True
        Me.ckSvuotaPN.Properties.AutoHeight = False
        Me.ckSvuotaPN.Properties.Caption = "Svuota archivi p.nota e altri arch. contabili"
        Me.ckSvuotaPN.Size = New System.Drawing.Size(236, 19)
        Me.ckSvuotaPN.TabIndex = 8
        '
        'ckDisabPS
        '
        Me.ckDisabPS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDisabPS.Location = New System.Drawing.Point(48, 250)
        Me.ckDisabPS.Name = "ckDisabPS"
        Me.ckDisabPS.NTSCheckValue = "S"
        Me.ckDisabPS.NTSUnCheckValue = "N"
        Me.ckDisabPS.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDisabPS.Properties.Appearance.Options.UseBackColor = True
        Me.ckDisabPS.Properties.AutoHeight = False
        Me.ckDisabPS.Properties.Caption = "Disabilita partite e scadenze su cli/forn."
        Me.ckDisabPS.Size = New System.Drawing.Size(236, 19)
        Me.ckDisabPS.TabIndex = 7
        '
        'ckAbilPS
        '
        Me.ckAbilPS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAbilPS.Location = New System.Drawing.Point(48, 231)
        Me.ckAbilPS.Name = "ckAbilPS"
        Me.ckAbilPS.NTSCheckValue = "S"
        Me.ckAbilPS.NTSUnCheckValue = "N"
        Me.ckAbilPS.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAbilPS.Properties.Appearance.Options.UseBackColor = True
        Me.ckAbilPS.Properties.AutoHeight = False
        Me.ckAbilPS.Properties.Caption = "Abilita partite e scadenze su cli/forn."
        Me.ckAbilPS.Size = New System.Drawing.Size(236, 19)
        Me.ckAbilPS.TabIndex = 6
        '
        'ckScollegaAG
        '
        Me.ckScollegaAG.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckScollegaAG.Location = New System.Drawing.Point(48, 212)
        Me.ckScollegaAG.Name = "ckScollegaAG"
        Me.ckScollegaAG.NTSCheckValue = "S"
        Me.ckScollegaAG.NTSUnCheckValue = "N"
        Me.ckScollegaAG.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckScollegaAG.Properties.Appearance.Options.UseBackColor = True
        Me.ckScollegaAG.Properties.AutoHeight = False
        Me.ckScollegaAG.Properties.Caption = "Scollega da anagrafica  generale"
        Me.ckScollegaAG.Size = New System.Drawing.Size(236, 19)
        Me.ckScollegaAG.TabIndex = 5
        '
        'opAltrodb
        '
        Me.opAltrodb.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAltrodb.Location = New System.Drawing.Point(16, 50)
        Me.opAltrodb.Name = "opAltrodb"
        Me.opAltrodb.NTSCheckValue = "S"
        Me.opAltrodb.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAltrodb.Properties.Appearance.Options.UseBackColor = True
        Me.opAltrodb.Properties.AutoHeight = False
        Me.opAltrodb.Properties.Caption = "Altro Database :"
        Me.opAltrodb.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAltrodb.Size = New System.Drawing.Size(116, 19)
        Me.opAltrodb.TabIndex = 3
        '
        'opStessodb
        '
        Me.opStessodb.Cursor = System.Windows.Forms.Cursors.Default
        Me.opStessodb.Location = New System.Drawing.Point(16, 32)
        Me.opStessodb.Name = "opStessodb"
        Me.opStessodb.NTSCheckValue = "S"
        Me.opStessodb.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opStessodb.Properties.Appearance.Options.UseBackColor = True
        Me.opStessodb.Properties.AutoHeight = False
        Me.opStessodb.Properties.Caption = "Database corrente"
        Me.opStessodb.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opStessodb.Size = New System.Drawing.Size(116, 19)
        Me.opStessodb.TabIndex = 2
        '
        'frImporta
        '
        Me.frImporta.AllowDrop = True
        Me.frImporta.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.frImporta.Appearance.Options.UseBackColor = True
        Me.frImporta.Controls.Add(Me.cmdDesAll)
        Me.frImporta.Controls.Add(Me.cmdSelAll)
        Me.frImporta.Controls.Add(Me.liTabelle)
        Me.frImporta.Controls.Add(Me.frOperazione)
        Me.frImporta.Controls.Add(Me.opImporta1)
        Me.frImporta.Controls.Add(Me.opImporta0)
        Me.frImporta.Cursor = System.Windows.Forms.Cursors.Default
        Me.frImporta.Location = New System.Drawing.Point(11, 80)
        Me.frImporta.Name = "frImporta"
        Me.frImporta.Size = New System.Drawing.Size(262, 350)
        Me.frImporta.TabIndex = 1
        Me.frImporta.Text = "Importa: "
        '
        'cmdDesAll
        '
        Me.cmdDesAll.ImagePath = ""
        Me.cmdDesAll.ImageText = ""
        Me.cmdDesAll.Location = New System.Drawing.Point(137, 257)
        Me.cmdDesAll.Name = "cmdDesAll"
        Me.cmdDesAll.NTSContextMenu = Nothing
        Me.cmdDesAll.Size = New System.Drawing.Size(101, 25)
        Me.cmdDesAll.TabIndex = 5
        Me.cmdDesAll.Text = "Deseleziona t&utto"
        '
        'cmdSelAll
        '
        Me.cmdSelAll.ImagePath = ""
        Me.cmdSelAll.ImageText = ""
        Me.cmdSelAll.Location = New System.Drawing.Point(30, 257)
        Me.cmdSelAll.Name = "cmdSelAll"
        Me.cmdSelAll.NTSContextMenu = Nothing
        Me.cmdSelAll.Size = New System.Drawing.Size(101, 25)
        Me.cmdSelAll.TabIndex = 4
        Me.cmdSelAll.Text = "Se&leziona tutto"
        '
        'liTabelle
        '
        Me.liTabelle.Cursor = System.Windows.Forms.Cursors.Default
        Me.liTabelle.ItemHeight = 14
        Me.liTabelle.Location = New System.Drawing.Point(30, 161)
        Me.liTabelle.Name = "liTabelle"
        Me.liTabelle.NTSDbField = ""
        Me.liTabelle.Size = New System.Drawing.Size(216, 90)
        Me.liTabelle.TabIndex = 3
        '
        'frOperazione
        '
        Me.frOperazione.AllowDrop = True
        Me.frOperazione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.frOperazione.Appearance.Options.UseBackColor = True
        Me.frOperazione.Controls.Add(Me.opSovrascrivi)
        Me.frOperazione.Controls.Add(Me.opSostituisci)
        Me.frOperazione.Controls.Add(Me.opAccoda)
        Me.frOperazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.frOperazione.Location = New System.Drawing.Point(30, 75)
        Me.frOperazione.Name = "frOperazione"
        Me.frOperazione.Size = New System.Drawing.Size(216, 80)
        Me.frOperazione.TabIndex = 2
        '
        'opSovrascrivi
        '
        Me.opSovrascrivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.opSovrascrivi.Location = New System.Drawing.Point(5, 61)
        Me.opSovrascrivi.Name = "opSovrascrivi"
        Me.opSovrascrivi.NTSCheckValue = "S"
        Me.opSovrascrivi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opSovrascrivi.Properties.Appearance.Options.UseBackColor = True
        Me.opSovrascrivi.Properties.AutoHeight = False
        Me.opSovrascrivi.Properties.Caption = "Sovrascrivi a &parità di codice"
        Me.opSovrascrivi.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opSovrascrivi.Size = New System.Drawing.Size(203, 19)
        Me.opSovrascrivi.TabIndex = 2
        '
        'opSostituisci
        '
        Me.opSostituisci.Cursor = System.Windows.Forms.Cursors.Default
        Me.opSostituisci.Location = New System.Drawing.Point(5, 42)
        Me.opSostituisci.Name = "opSostituisci"
        Me.opSostituisci.NTSCheckValue = "S"
        Me.opSostituisci.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opSostituisci.Properties.Appearance.Options.UseBackColor = True
        Me.opSostituisci.Properties.AutoHeight = False
        Me.opSostituisci.Properties.Caption = "&Sostituisci completamente"
        Me.opSostituisci.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opSostituisci.Size = New System.Drawing.Size(203, 19)
        Me.opSostituisci.TabIndex = 1
        '
        'opAccoda
        '
        Me.opAccoda.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAccoda.EditValue = True
        Me.opAccoda.Location = New System.Drawing.Point(5, 23)
        Me.opAccoda.Name = "opAccoda"
        Me.opAccoda.NTSCheckValue = "S"
        Me.opAccoda.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAccoda.Properties.Appearance.Options.UseBackColor = True
        Me.opAccoda.Properties.AutoHeight = False
        Me.opAccoda.Properties.Caption = "Accoda &nuovi record"
        Me.opAccoda.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAccoda.Size = New System.Drawing.Size(203, 19)
        Me.opAccoda.TabIndex = 0
        '
        'opImporta1
        '
        Me.opImporta1.Cursor = System.Windows.Forms.Cursors.Default
        Me.opImporta1.Location = New System.Drawing.Point(14, 50)
        Me.opImporta1.Name = "opImporta1"
        Me.opImporta1.NTSCheckValue = "S"
        Me.opImporta1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opImporta1.Properties.Appearance.Options.UseBackColor = True
        Me.opImporta1.Properties.AutoHeight = False
        Me.opImporta1.Properties.Caption = "&Alcuni dati"
        Me.opImporta1.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opImporta1.Size = New System.Drawing.Size(116, 19)
        Me.opImporta1.TabIndex = 1
        '
        'opImporta0
        '
        Me.opImporta0.Cursor = System.Windows.Forms.Cursors.Default
        Me.opImporta0.Location = New System.Drawing.Point(14, 32)
        Me.opImporta0.Name = "opImporta0"
        Me.opImporta0.NTSCheckValue = "S"
        Me.opImporta0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opImporta0.Properties.Appearance.Options.UseBackColor = True
        Me.opImporta0.Properties.AutoHeight = False
        Me.opImporta0.Properties.Caption = "&Tutti i dati"
        Me.opImporta0.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opImporta0.Size = New System.Drawing.Size(116, 19)
        Me.opImporta0.TabIndex = 0
        '
        'frDittaDestinazione
        '
        Me.frDittaDestinazione.AllowDrop = True
        Me.frDittaDestinazione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.frDittaDestinazione.Appearance.Options.UseBackColor = True
        Me.frDittaDestinazione.Controls.Add(Me.lbDesdittDest)
        Me.frDittaDestinazione.Controls.Add(Me.lbCoddittDest)
        Me.frDittaDestinazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.frDittaDestinazione.Location = New System.Drawing.Point(11, 11)
        Me.frDittaDestinazione.Name = "frDittaDestinazione"
        Me.frDittaDestinazione.Size = New System.Drawing.Size(557, 58)
        Me.frDittaDestinazione.TabIndex = 0
        Me.frDittaDestinazione.Text = "Ditta di destinazione: "
        '
        'lbDesdittDest
        '
        Me.lbDesdittDest.BackColor = System.Drawing.Color.Transparent
        Me.lbDesdittDest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesdittDest.Location = New System.Drawing.Point(192, 27)
        Me.lbDesdittDest.Name = "lbDesdittDest"
        Me.lbDesdittDest.NTSDbField = ""
        Me.lbDesdittDest.Size = New System.Drawing.Size(360, 21)
        Me.lbDesdittDest.TabIndex = 1
        Me.lbDesdittDest.Tooltip = ""
        Me.lbDesdittDest.UseMnemonic = False
        '
        'lbCoddittDest
        '
        Me.lbCoddittDest.BackColor = System.Drawing.Color.Transparent
        Me.lbCoddittDest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbCoddittDest.Location = New System.Drawing.Point(8, 27)
        Me.lbCoddittDest.Name = "lbCoddittDest"
        Me.lbCoddittDest.NTSDbField = ""
        Me.lbCoddittDest.Size = New System.Drawing.Size(178, 21)
        Me.lbCoddittDest.TabIndex = 0
        Me.lbCoddittDest.Tooltip = ""
        Me.lbCoddittDest.UseMnemonic = False
        '
        'FRM__IMPD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(720, 440)
        Me.Controls.Add(Me.pnImpd)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FRM__IMPD"
        Me.Text = "IMPORTA DATI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnImpd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnImpd.ResumeLayout(False)
        CType(Me.frDittaOrigine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frDittaOrigine.ResumeLayout(False)
        Me.frDittaOrigine.PerformLayout()
        CType(Me.frSqlServer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frSqlServer.ResumeLayout(False)
        Me.frSqlServer.PerformLayout()
        CType(Me.edDatabase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCoddittOr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckSvuotaPN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDisabPS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAbilPS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckScollegaAG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAltrodb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opStessodb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.frImporta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frImporta.ResumeLayout(False)
        Me.frImporta.PerformLayout()
        CType(Me.liTabelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.frOperazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frOperazione.ResumeLayout(False)
        Me.frOperazione.PerformLayout()
        CType(Me.opSovrascrivi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opSostituisci.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAccoda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opImporta1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opImporta0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.frDittaDestinazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frDittaDestinazione.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
