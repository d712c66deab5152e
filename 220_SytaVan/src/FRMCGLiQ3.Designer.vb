Partial Class FRMCGLIQ3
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

    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents fmTipoiva As SytaVan.NTSGroupBox
    Public WithEvents lbSaldoiva As SytaVan.NTSLabel
    Public WithEvents lbXxcrediva As SytaVan.NTSLabel
    Public WithEvents lbXxsaldoiva As SytaVan.NTSLabel
    Public WithEvents lbCrediva As SytaVan.NTSLabel
    Public WithEvents fmEstremiVersamento As SytaVan.NTSGroupBox
    Public WithEvents lbXxversimpo As SytaVan.NTSLabel
    Public WithEvents lbXxversazie As SytaVan.NTSLabel
    Public WithEvents lbXxversazcr As SytaVan.NTSLabel
    Public WithEvents lbXxversdata As SytaVan.NTSLabel
    Public WithEvents edVersdata As SytaVan.NTSTextBoxData
    Public WithEvents edVersazcr As SytaVan.NTSTextBoxStr
    Public WithEvents edVersazie As SytaVan.NTSTextBoxNum
    Public WithEvents edVersdipe As SytaVan.NTSTextBoxNum
    Public WithEvents edVersimpo As SytaVan.NTSTextBoxNum
    Public WithEvents lbAlert As SytaVan.NTSLabel
    Public WithEvents lbCredebpre As SytaVan.NTSTextBoxNum
    Public WithEvents lbXxcredebpre As SytaVan.NTSLabel
    Public WithEvents lbResiduo As SytaVan.NTSTextBoxNum
    Public WithEvents lbXxresiduo As SytaVan.NTSLabel
    Public WithEvents lbCredcomp As SytaVan.NTSTextBoxNum
    Public WithEvents lbXxcredcomp As SytaVan.NTSLabel
    Public WithEvents edCrcompus As SytaVan.NTSTextBoxNum
    Public WithEvents lbXxcrcompus As SytaVan.NTSLabel
    Public WithEvents lbCredCompUsato As SytaVan.NTSLabel
    Public WithEvents lbAccontodic As SytaVan.NTSTextBoxNum
    Public WithEvents lbXxaccontodic As SytaVan.NTSLabel
    Public WithEvents lbInteressi As SytaVan.NTSTextBoxNum
    Public WithEvents lbXxinteressi As SytaVan.NTSLabel
    Public WithEvents lbLine1 As SytaVan.NTSLabel
    Public WithEvents lbIvadavers As SytaVan.NTSTextBoxNum
    Public WithEvents lbXxivadavers As SytaVan.NTSLabel
    Public WithEvents NtsLabel1 As SytaVan.NTSLabel
    Public WithEvents edCredCompInF24 As SytaVan.NTSTextBoxNum
    Public WithEvents edXxcredCompInF24 As SytaVan.NTSLabel
    Public WithEvents edDesCredCompInF24 As SytaVan.NTSTextBoxStr
    Public WithEvents lbXxCredCompInF24 As SytaVan.NTSLabel
    Public WithEvents lbXxdescr As SytaVan.NTSLabel
    Public WithEvents edCredaimp As SytaVan.NTSTextBoxNum
    Public WithEvents lbXxversdipe As SytaVan.NTSLabel

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponent()
        Me.cmdOk = New SytaVan.NTSButton
        Me.fmTipoiva = New SytaVan.NTSGroupBox
        Me.lbCrediva = New SytaVan.NTSLabel
        Me.lbSaldoiva = New SytaVan.NTSLabel
        Me.lbXxcrediva = New SytaVan.NTSLabel
        Me.lbXxsaldoiva = New SytaVan.NTSLabel
        Me.lbAlert = New SytaVan.NTSLabel
        Me.fmEstremiVersamento = New SytaVan.NTSGroupBox
        Me.edVersimpo = New SytaVan.NTSTextBoxNum
        Me.edVersdipe = New SytaVan.NTSTextBoxNum
        Me.edVersazie = New SytaVan.NTSTextBoxNum
        Me.edVersazcr = New SytaVan.NTSTextBoxStr
        Me.edVersdata = New SytaVan.NTSTextBoxData
        Me.lbXxversdipe = New SytaVan.NTSLabel
        Me.lbXxversazie = New SytaVan.NTSLabel
        Me.lbXxversimpo = New SytaVan.NTSLabel
        Me.lbXxversazcr = New SytaVan.NTSLabel
        Me.lbXxversdata = New SytaVan.NTSLabel
        Me.lbCredebpre = New SytaVan.NTSTextBoxNum
        Me.lbXxcredebpre = New SytaVan.NTSLabel
        Me.lbResiduo = New SytaVan.NTSTextBoxNum
        Me.lbXxresiduo = New SytaVan.NTSLabel
        Me.lbCredcomp = New SytaVan.NTSTextBoxNum
        Me.lbXxcredcomp = New SytaVan.NTSLabel
        Me.edCrcompus = New SytaVan.NTSTextBoxNum
        Me.lbXxcrcompus = New SytaVan.NTSLabel
        Me.lbCredCompUsato = New SytaVan.NTSLabel
        Me.lbAccontodic = New SytaVan.NTSTextBoxNum
        Me.lbXxaccontodic = New SytaVan.NTSLabel
        Me.lbInteressi = New SytaVan.NTSTextBoxNum
        Me.lbXxinteressi = New SytaVan.NTSLabel
        Me.lbLine1 = New SytaVan.NTSLabel
        Me.lbIvadavers = New SytaVan.NTSTextBoxNum
        Me.lbXxivadavers = New SytaVan.NTSLabel
        Me.NtsLabel1 = New SytaVan.NTSLabel
        Me.edCredCompInF24 = New SytaVan.NTSTextBoxNum
        Me.edXxcredCompInF24 = New SytaVan.NTSLabel
        Me.edDesCredCompInF24 = New SytaVan.NTSTextBoxStr
        Me.lbXxCredCompInF24 = New SytaVan.NTSLabel
        Me.lbXxdescr = New SytaVan.NTSLabel
        Me.edCredaimp = New SytaVan.NTSTextBoxNum
        CType(Me.fmTipoiva, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoiva.SuspendLayout()
        CType(Me.fmEstremiVersamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmEstremiVersamento.SuspendLayout()
        CType(Me.edVersimpo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edVersdipe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edVersazie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edVersazcr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edVersdata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbCredebpre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbResiduo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbCredcomp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCrcompus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbAccontodic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbInteressi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbIvadavers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCredCompInF24.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDesCredCompInF24.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCredaimp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(627, 384)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(124, 26)
        Me.cmdOk.TabIndex = 3
        Me.cmdOk.Text = "&Conferma"
        '
        'fmTipoiva
        '
        Me.fmTipoiva.AllowDrop = True
        Me.fmTipoiva.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipoiva.Appearance.Options.UseBackColor = True
        Me.fmTipoiva.Controls.Add(Me.lbCrediva)
        Me.fmTipoiva.Controls.Add(Me.lbSaldoiva)
        Me.fmTipoiva.Controls.Add(Me.lbXxcrediva)
        Me.fmTipoiva.Controls.Add(Me.lbXxsaldoiva)
        Me.fmTipoiva.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTipoiva.Location = New System.Drawing.Point(530, 18)
        Me.fmTipoiva.Name = "fmTipoiva"
        Me.fmTipoiva.Size = New System.Drawing.Size(221, 87)
        Me.fmTipoiva.TabIndex = 508
        Me.fmTipoiva.Text = "Iva esigibile - Iva che si detrae nel periodo"
        '
        'lbCrediva
        '
        Me.lbCrediva.BackColor = System.Drawing.Color.Transparent
        Me.lbCrediva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbCrediva.Location = New System.Drawing.Point(113, 56)
        Me.lbCrediva.Name = "lbCrediva"
        Me.lbCrediva.NTSDbField = ""
        Me.lbCrediva.Size = New System.Drawing.Size(97, 20)
        Me.lbCrediva.TabIndex = 517
        Me.lbCrediva.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbCrediva.Tooltip = ""
        Me.lbCrediva.UseMnemonic = False
        '
        'lbSaldoiva
        '
        Me.lbSaldoiva.BackColor = System.Drawing.Color.Transparent
        Me.lbSaldoiva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbSaldoiva.Location = New System.Drawing.Point(113, 29)
        Me.lbSaldoiva.Name = "lbSaldoiva"
        Me.lbSaldoiva.NTSDbField = ""
        Me.lbSaldoiva.Size = New System.Drawing.Size(97, 20)
        Me.lbSaldoiva.TabIndex = 516
        Me.lbSaldoiva.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbSaldoiva.Tooltip = ""
        Me.lbSaldoiva.UseMnemonic = False
        '
        'lbXxcrediva
        '
        Me.lbXxcrediva.AutoSize = True
        Me.lbXxcrediva.BackColor = System.Drawing.Color.Transparent
        Me.lbXxcrediva.Location = New System.Drawing.Point(9, 57)
        Me.lbXxcrediva.Name = "lbXxcrediva"
        Me.lbXxcrediva.NTSDbField = ""
        Me.lbXxcrediva.Size = New System.Drawing.Size(50, 13)
        Me.lbXxcrediva.TabIndex = 510
        Me.lbXxcrediva.Text = "A credito"
        Me.lbXxcrediva.Tooltip = ""
        Me.lbXxcrediva.UseMnemonic = False
        '
        'lbXxsaldoiva
        '
        Me.lbXxsaldoiva.AutoSize = True
        Me.lbXxsaldoiva.BackColor = System.Drawing.Color.Transparent
        Me.lbXxsaldoiva.Location = New System.Drawing.Point(9, 32)
        Me.lbXxsaldoiva.Name = "lbXxsaldoiva"
        Me.lbXxsaldoiva.NTSDbField = ""
        Me.lbXxsaldoiva.Size = New System.Drawing.Size(47, 13)
        Me.lbXxsaldoiva.TabIndex = 509
        Me.lbXxsaldoiva.Text = "A debito"
        Me.lbXxsaldoiva.Tooltip = ""
        Me.lbXxsaldoiva.UseMnemonic = False
        '
        'lbAlert
        '
        Me.lbAlert.BackColor = System.Drawing.Color.Transparent
        Me.lbAlert.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbAlert.ForeColor = System.Drawing.Color.Blue
        Me.lbAlert.Location = New System.Drawing.Point(510, 287)
        Me.lbAlert.Name = "lbAlert"
        Me.lbAlert.NTSDbField = ""
        Me.lbAlert.Size = New System.Drawing.Size(241, 58)
        Me.lbAlert.TabIndex = 511
        Me.lbAlert.Text = "ATTENZIONE!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "La liquidazione IVA è già stata passata in F24"
        Me.lbAlert.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbAlert.Tooltip = ""
        Me.lbAlert.UseMnemonic = False
        '
        'fmEstremiVersamento
        '
        Me.fmEstremiVersamento.AllowDrop = True
        Me.fmEstremiVersamento.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmEstremiVersamento.Appearance.Options.UseBackColor = True
        Me.fmEstremiVersamento.Controls.Add(Me.edVersimpo)
        Me.fmEstremiVersamento.Controls.Add(Me.edVersdipe)
        Me.fmEstremiVersamento.Controls.Add(Me.edVersazie)
        Me.fmEstremiVersamento.Controls.Add(Me.edVersazcr)
        Me.fmEstremiVersamento.Controls.Add(Me.edVersdata)
        Me.fmEstremiVersamento.Controls.Add(Me.lbXxversdipe)
        Me.fmEstremiVersamento.Controls.Add(Me.lbXxversazie)
        Me.fmEstremiVersamento.Controls.Add(Me.lbXxversimpo)
        Me.fmEstremiVersamento.Controls.Add(Me.lbXxversazcr)
        Me.fmEstremiVersamento.Controls.Add(Me.lbXxversdata)
        Me.fmEstremiVersamento.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmEstremiVersamento.Location = New System.Drawing.Point(16, 287)
        Me.fmEstremiVersamento.Name = "fmEstremiVersamento"
        Me.fmEstremiVersamento.Size = New System.Drawing.Size(473, 123)
        Me.fmEstremiVersamento.TabIndex = 509
        Me.fmEstremiVersamento.Text = "Estremi versamento"
        '
        'edVersimpo
        '
        Me.edVersimpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edVersimpo.EditValue = "0"
        Me.edVersimpo.Location = New System.Drawing.Point(367, 29)
        Me.edVersimpo.Name = "edVersimpo"
        Me.edVersimpo.NTSDbField = ""
        Me.edVersimpo.NTSFormat = "0"
        Me.edVersimpo.NTSForzaVisZoom = False
        Me.edVersimpo.NTSOldValue = ""
        Me.edVersimpo.Properties.Appearance.Options.UseTextOptions = True
        Me.edVersimpo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edVersimpo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edVersimpo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edVersimpo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edVersimpo.Properties.MaxLength = 65536
        Me.edVersimpo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edVersimpo.Size = New System.Drawing.Size(88, 20)
        Me.edVersimpo.TabIndex = 534
        '
        'edVersdipe
        '
        Me.edVersdipe.Cursor = System.Windows.Forms.Cursors.Default
        Me.edVersdipe.EditValue = "0"
        Me.edVersdipe.Location = New System.Drawing.Point(367, 90)
        Me.edVersdipe.Name = "edVersdipe"
        Me.edVersdipe.NTSDbField = ""
        Me.edVersdipe.NTSFormat = "0"
        Me.edVersdipe.NTSForzaVisZoom = False
        Me.edVersdipe.NTSOldValue = ""
        Me.edVersdipe.Properties.Appearance.Options.UseTextOptions = True
        Me.edVersdipe.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edVersdipe.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edVersdipe.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edVersdipe.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edVersdipe.Properties.MaxLength = 65536
        Me.edVersdipe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edVersdipe.Size = New System.Drawing.Size(88, 20)
        Me.edVersdipe.TabIndex = 533
        '
        'edVersazie
        '
        Me.edVersazie.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edVersazie.EditValue = "0"
        Me.edVersazie.Location = New System.Drawing.Point(137, 90)
        Me.edVersazie.Name = "edVersazie"
        Me.edVersazie.NTSDbField = ""
        Me.edVersazie.NTSFormat = "0"
        Me.edVersazie.NTSForzaVisZoom = False
        Me.edVersazie.NTSOldValue = ""
        Me.edVersazie.Properties.Appearance.Options.UseTextOptions = True
        Me.edVersazie.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edVersazie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edVersazie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edVersazie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edVersazie.Properties.MaxLength = 65536
        Me.edVersazie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edVersazie.Size = New System.Drawing.Size(88, 20)
        Me.edVersazie.TabIndex = 532
        '
        'edVersazcr
        '
        Me.edVersazcr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edVersazcr.Location = New System.Drawing.Point(137, 60)
        Me.edVersazcr.Name = "edVersazcr"
        Me.edVersazcr.NTSDbField = ""
        Me.edVersazcr.NTSForzaVisZoom = False
        Me.edVersazcr.NTSOldValue = ""
        Me.edVersazcr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edVersazcr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edVersazcr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edVersazcr.Properties.MaxLength = 65536
        Me.edVersazcr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edVersazcr.Size = New System.Drawing.Size(318, 20)
        Me.edVersazcr.TabIndex = 527
        '
        'edVersdata
        '
        Me.edVersdata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edVersdata.EditValue = "01/01/1900"
        Me.edVersdata.Location = New System.Drawing.Point(137, 29)
        Me.edVersdata.Name = "edVersdata"
        Me.edVersdata.NTSDbField = ""
        Me.edVersdata.NTSForzaVisZoom = False
        Me.edVersdata.NTSOldValue = ""
        Me.edVersdata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edVersdata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edVersdata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edVersdata.Properties.MaxLength = 65536
        Me.edVersdata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edVersdata.Size = New System.Drawing.Size(88, 20)
        Me.edVersdata.TabIndex = 515
        '
        'lbXxversdipe
        '
        Me.lbXxversdipe.AutoSize = True
        Me.lbXxversdipe.BackColor = System.Drawing.Color.Transparent
        Me.lbXxversdipe.Location = New System.Drawing.Point(264, 93)
        Me.lbXxversdipe.Name = "lbXxversdipe"
        Me.lbXxversdipe.NTSDbField = ""
        Me.lbXxversdipe.Size = New System.Drawing.Size(97, 13)
        Me.lbXxversdipe.TabIndex = 513
        Me.lbXxversdipe.Text = "Codice dipendenza"
        Me.lbXxversdipe.Tooltip = ""
        Me.lbXxversdipe.UseMnemonic = False
        '
        'lbXxversazie
        '
        Me.lbXxversazie.AutoSize = True
        Me.lbXxversazie.BackColor = System.Drawing.Color.Transparent
        Me.lbXxversazie.Location = New System.Drawing.Point(14, 93)
        Me.lbXxversazie.Name = "lbXxversazie"
        Me.lbXxversazie.NTSDbField = ""
        Me.lbXxversazie.Size = New System.Drawing.Size(79, 13)
        Me.lbXxversazie.TabIndex = 512
        Me.lbXxversazie.Text = "Codice azienda"
        Me.lbXxversazie.Tooltip = ""
        Me.lbXxversazie.UseMnemonic = False
        '
        'lbXxversimpo
        '
        Me.lbXxversimpo.AutoSize = True
        Me.lbXxversimpo.BackColor = System.Drawing.Color.Transparent
        Me.lbXxversimpo.Location = New System.Drawing.Point(264, 32)
        Me.lbXxversimpo.Name = "lbXxversimpo"
        Me.lbXxversimpo.NTSDbField = ""
        Me.lbXxversimpo.Size = New System.Drawing.Size(85, 13)
        Me.lbXxversimpo.TabIndex = 514
        Me.lbXxversimpo.Text = "Importo versato"
        Me.lbXxversimpo.Tooltip = ""
        Me.lbXxversimpo.UseMnemonic = False
        '
        'lbXxversazcr
        '
        Me.lbXxversazcr.AutoSize = True
        Me.lbXxversazcr.BackColor = System.Drawing.Color.Transparent
        Me.lbXxversazcr.Location = New System.Drawing.Point(14, 67)
        Me.lbXxversazcr.Name = "lbXxversazcr"
        Me.lbXxversazcr.NTSDbField = ""
        Me.lbXxversazcr.Size = New System.Drawing.Size(92, 13)
        Me.lbXxversazcr.TabIndex = 511
        Me.lbXxversazcr.Text = "Azienda di credito"
        Me.lbXxversazcr.Tooltip = ""
        Me.lbXxversazcr.UseMnemonic = False
        '
        'lbXxversdata
        '
        Me.lbXxversdata.AutoSize = True
        Me.lbXxversdata.BackColor = System.Drawing.Color.Transparent
        Me.lbXxversdata.Location = New System.Drawing.Point(14, 32)
        Me.lbXxversdata.Name = "lbXxversdata"
        Me.lbXxversdata.NTSDbField = ""
        Me.lbXxversdata.Size = New System.Drawing.Size(101, 13)
        Me.lbXxversdata.TabIndex = 510
        Me.lbXxversdata.Text = "Data di versamento"
        Me.lbXxversdata.Tooltip = ""
        Me.lbXxversdata.UseMnemonic = False
        '
        'lbCredebpre
        '
        Me.lbCredebpre.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbCredebpre.EditValue = "0"
        Me.lbCredebpre.Enabled = False
        Me.lbCredebpre.Location = New System.Drawing.Point(375, 18)
        Me.lbCredebpre.Name = "lbCredebpre"
        Me.lbCredebpre.NTSDbField = ""
        Me.lbCredebpre.NTSFormat = "0"
        Me.lbCredebpre.NTSForzaVisZoom = False
        Me.lbCredebpre.NTSOldValue = ""
        Me.lbCredebpre.Properties.Appearance.Options.UseTextOptions = True
        Me.lbCredebpre.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbCredebpre.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.lbCredebpre.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.lbCredebpre.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.lbCredebpre.Properties.MaxLength = 65536
        Me.lbCredebpre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbCredebpre.Size = New System.Drawing.Size(113, 20)
        Me.lbCredebpre.TabIndex = 537
        '
        'lbXxcredebpre
        '
        Me.lbXxcredebpre.AutoSize = True
        Me.lbXxcredebpre.BackColor = System.Drawing.Color.Transparent
        Me.lbXxcredebpre.Location = New System.Drawing.Point(12, 21)
        Me.lbXxcredebpre.Name = "lbXxcredebpre"
        Me.lbXxcredebpre.NTSDbField = ""
        Me.lbXxcredebpre.Size = New System.Drawing.Size(158, 13)
        Me.lbXxcredebpre.TabIndex = 536
        Me.lbXxcredebpre.Text = "Credito Iva periodo precedente"
        Me.lbXxcredebpre.Tooltip = ""
        Me.lbXxcredebpre.UseMnemonic = False
        '
        'lbResiduo
        '
        Me.lbResiduo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbResiduo.EditValue = "0"
        Me.lbResiduo.Enabled = False
        Me.lbResiduo.Location = New System.Drawing.Point(375, 41)
        Me.lbResiduo.Name = "lbResiduo"
        Me.lbResiduo.NTSDbField = ""
        Me.lbResiduo.NTSFormat = "0"
        Me.lbResiduo.NTSForzaVisZoom = False
        Me.lbResiduo.NTSOldValue = ""
        Me.lbResiduo.Properties.Appearance.Options.UseTextOptions = True
        Me.lbResiduo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbResiduo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.lbResiduo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.lbResiduo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.lbResiduo.Properties.MaxLength = 65536
        Me.lbResiduo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbResiduo.Size = New System.Drawing.Size(113, 20)
        Me.lbResiduo.TabIndex = 539
        '
        'lbXxresiduo
        '
        Me.lbXxresiduo.AutoSize = True
        Me.lbXxresiduo.BackColor = System.Drawing.Color.Transparent
        Me.lbXxresiduo.Location = New System.Drawing.Point(12, 44)
        Me.lbXxresiduo.Name = "lbXxresiduo"
        Me.lbXxresiduo.NTSDbField = ""
        Me.lbXxresiduo.Size = New System.Drawing.Size(63, 13)
        Me.lbXxresiduo.TabIndex = 538
        Me.lbXxresiduo.Text = "Residuo (A)"
        Me.lbXxresiduo.Tooltip = ""
        Me.lbXxresiduo.UseMnemonic = False
        '
        'lbCredcomp
        '
        Me.lbCredcomp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbCredcomp.EditValue = "0"
        Me.lbCredcomp.Enabled = False
        Me.lbCredcomp.Location = New System.Drawing.Point(375, 64)
        Me.lbCredcomp.Name = "lbCredcomp"
        Me.lbCredcomp.NTSDbField = ""
        Me.lbCredcomp.NTSFormat = "0"
        Me.lbCredcomp.NTSForzaVisZoom = False
        Me.lbCredcomp.NTSOldValue = ""
        Me.lbCredcomp.Properties.Appearance.Options.UseTextOptions = True
        Me.lbCredcomp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbCredcomp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.lbCredcomp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.lbCredcomp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.lbCredcomp.Properties.MaxLength = 65536
        Me.lbCredcomp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbCredcomp.Size = New System.Drawing.Size(113, 20)
        Me.lbCredcomp.TabIndex = 541
        '
        'lbXxcredcomp
        '
        Me.lbXxcredcomp.AutoSize = True
        Me.lbXxcredcomp.BackColor = System.Drawing.Color.Transparent
        Me.lbXxcredcomp.Location = New System.Drawing.Point(12, 67)
        Me.lbXxcredcomp.Name = "lbXxcredcomp"
        Me.lbXxcredcomp.NTSDbField = ""
        Me.lbXxcredcomp.Size = New System.Drawing.Size(168, 13)
        Me.lbXxcredcomp.TabIndex = 540
        Me.lbXxcredcomp.Text = "Credito Iva Compensabile residuo"
        Me.lbXxcredcomp.Tooltip = ""
        Me.lbXxcredcomp.UseMnemonic = False
        '
        'edCrcompus
        '
        Me.edCrcompus.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCrcompus.EditValue = "0"
        Me.edCrcompus.Location = New System.Drawing.Point(375, 87)
        Me.edCrcompus.Name = "edCrcompus"
        Me.edCrcompus.NTSDbField = ""
        Me.edCrcompus.NTSFormat = "0"
        Me.edCrcompus.NTSForzaVisZoom = False
        Me.edCrcompus.NTSOldValue = ""
        Me.edCrcompus.Properties.Appearance.Options.UseTextOptions = True
        Me.edCrcompus.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCrcompus.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCrcompus.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCrcompus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCrcompus.Properties.MaxLength = 65536
        Me.edCrcompus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCrcompus.Size = New System.Drawing.Size(113, 20)
        Me.edCrcompus.TabIndex = 543
        '
        'lbXxcrcompus
        '
        Me.lbXxcrcompus.AutoSize = True
        Me.lbXxcrcompus.BackColor = System.Drawing.Color.Transparent
        Me.lbXxcrcompus.Location = New System.Drawing.Point(12, 90)
        Me.lbXxcrcompus.Name = "lbXxcrcompus"
        Me.lbXxcrcompus.NTSDbField = ""
        Me.lbXxcrcompus.Size = New System.Drawing.Size(232, 13)
        Me.lbXxcrcompus.TabIndex = 542
        Me.lbXxcrcompus.Text = "Usa Credito Compensabile per diminuire Iva (B)"
        Me.lbXxcrcompus.Tooltip = ""
        Me.lbXxcrcompus.UseMnemonic = False
        '
        'lbCredCompUsato
        '
        Me.lbCredCompUsato.AutoSize = True
        Me.lbCredCompUsato.BackColor = System.Drawing.Color.Transparent
        Me.lbCredCompUsato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbCredCompUsato.Location = New System.Drawing.Point(494, 91)
        Me.lbCredCompUsato.Name = "lbCredCompUsato"
        Me.lbCredCompUsato.NTSDbField = ""
        Me.lbCredCompUsato.Size = New System.Drawing.Size(14, 13)
        Me.lbCredCompUsato.TabIndex = 544
        Me.lbCredCompUsato.Text = "C"
        Me.lbCredCompUsato.Tooltip = ""
        Me.lbCredCompUsato.UseMnemonic = False
        '
        'lbAccontodic
        '
        Me.lbAccontodic.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbAccontodic.EditValue = "0"
        Me.lbAccontodic.Enabled = False
        Me.lbAccontodic.Location = New System.Drawing.Point(375, 110)
        Me.lbAccontodic.Name = "lbAccontodic"
        Me.lbAccontodic.NTSDbField = ""
        Me.lbAccontodic.NTSFormat = "0"
        Me.lbAccontodic.NTSForzaVisZoom = False
        Me.lbAccontodic.NTSOldValue = ""
        Me.lbAccontodic.Properties.Appearance.Options.UseTextOptions = True
        Me.lbAccontodic.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbAccontodic.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.lbAccontodic.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.lbAccontodic.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.lbAccontodic.Properties.MaxLength = 65536
        Me.lbAccontodic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbAccontodic.Size = New System.Drawing.Size(113, 20)
        Me.lbAccontodic.TabIndex = 546
        '
        'lbXxaccontodic
        '
        Me.lbXxaccontodic.AutoSize = True
        Me.lbXxaccontodic.BackColor = System.Drawing.Color.Transparent
        Me.lbXxaccontodic.Location = New System.Drawing.Point(12, 113)
        Me.lbXxaccontodic.Name = "lbXxaccontodic"
        Me.lbXxaccontodic.NTSDbField = ""
        Me.lbXxaccontodic.Size = New System.Drawing.Size(121, 13)
        Me.lbXxaccontodic.TabIndex = 545
        Me.lbXxaccontodic.Text = "Acconto di dicembre (C)"
        Me.lbXxaccontodic.Tooltip = ""
        Me.lbXxaccontodic.UseMnemonic = False
        '
        'lbInteressi
        '
        Me.lbInteressi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbInteressi.EditValue = "0"
        Me.lbInteressi.Enabled = False
        Me.lbInteressi.Location = New System.Drawing.Point(375, 133)
        Me.lbInteressi.Name = "lbInteressi"
        Me.lbInteressi.NTSDbField = ""
        Me.lbInteressi.NTSFormat = "0"
        Me.lbInteressi.NTSForzaVisZoom = False
        Me.lbInteressi.NTSOldValue = ""
        Me.lbInteressi.Properties.Appearance.Options.UseTextOptions = True
        Me.lbInteressi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbInteressi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.lbInteressi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.lbInteressi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.lbInteressi.Properties.MaxLength = 65536
        Me.lbInteressi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbInteressi.Size = New System.Drawing.Size(113, 20)
        Me.lbInteressi.TabIndex = 548
        '
        'lbXxinteressi
        '
        Me.lbXxinteressi.AutoSize = True
        Me.lbXxinteressi.BackColor = System.Drawing.Color.Transparent
        Me.lbXxinteressi.Location = New System.Drawing.Point(13, 136)
        Me.lbXxinteressi.Name = "lbXxinteressi"
        Me.lbXxinteressi.NTSDbField = ""
        Me.lbXxinteressi.Size = New System.Drawing.Size(197, 13)
        Me.lbXxinteressi.TabIndex = 547
        Me.lbXxinteressi.Text = "Interessi (solo per trimestri su A - B - C)"
        Me.lbXxinteressi.Tooltip = ""
        Me.lbXxinteressi.UseMnemonic = False
        '
        'lbLine1
        '
        Me.lbLine1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbLine1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbLine1.Location = New System.Drawing.Point(16, 164)
        Me.lbLine1.Name = "lbLine1"
        Me.lbLine1.NTSDbField = ""
        Me.lbLine1.Size = New System.Drawing.Size(472, 1)
        Me.lbLine1.TabIndex = 549
        Me.lbLine1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbLine1.Tooltip = ""
        Me.lbLine1.UseMnemonic = False
        '
        'lbIvadavers
        '
        Me.lbIvadavers.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbIvadavers.EditValue = "0"
        Me.lbIvadavers.Enabled = False
        Me.lbIvadavers.Location = New System.Drawing.Point(375, 179)
        Me.lbIvadavers.Name = "lbIvadavers"
        Me.lbIvadavers.NTSDbField = ""
        Me.lbIvadavers.NTSFormat = "0"
        Me.lbIvadavers.NTSForzaVisZoom = False
        Me.lbIvadavers.NTSOldValue = ""
        Me.lbIvadavers.Properties.Appearance.Options.UseTextOptions = True
        Me.lbIvadavers.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbIvadavers.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.lbIvadavers.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.lbIvadavers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.lbIvadavers.Properties.MaxLength = 65536
        Me.lbIvadavers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbIvadavers.Size = New System.Drawing.Size(113, 20)
        Me.lbIvadavers.TabIndex = 551
        '
        'lbXxivadavers
        '
        Me.lbXxivadavers.AutoSize = True
        Me.lbXxivadavers.BackColor = System.Drawing.Color.Transparent
        Me.lbXxivadavers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbXxivadavers.Location = New System.Drawing.Point(13, 182)
        Me.lbXxivadavers.Name = "lbXxivadavers"
        Me.lbXxivadavers.NTSDbField = ""
        Me.lbXxivadavers.Size = New System.Drawing.Size(90, 13)
        Me.lbXxivadavers.TabIndex = 550
        Me.lbXxivadavers.Text = "Iva da versare"
        Me.lbXxivadavers.Tooltip = ""
        Me.lbXxivadavers.UseMnemonic = False
        '
        'NtsLabel1
        '
        Me.NtsLabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.NtsLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NtsLabel1.Location = New System.Drawing.Point(16, 210)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSDbField = ""
        Me.NtsLabel1.Size = New System.Drawing.Size(730, 1)
        Me.NtsLabel1.TabIndex = 552
        Me.NtsLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.NtsLabel1.Tooltip = ""
        Me.NtsLabel1.UseMnemonic = False
        '
        'edCredCompInF24
        '
        Me.edCredCompInF24.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCredCompInF24.EditValue = "0"
        Me.edCredCompInF24.Location = New System.Drawing.Point(627, 225)
        Me.edCredCompInF24.Name = "edCredCompInF24"
        Me.edCredCompInF24.NTSDbField = ""
        Me.edCredCompInF24.NTSFormat = "0"
        Me.edCredCompInF24.NTSForzaVisZoom = False
        Me.edCredCompInF24.NTSOldValue = ""
        Me.edCredCompInF24.Properties.Appearance.Options.UseTextOptions = True
        Me.edCredCompInF24.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCredCompInF24.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCredCompInF24.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCredCompInF24.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCredCompInF24.Properties.MaxLength = 65536
        Me.edCredCompInF24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCredCompInF24.Size = New System.Drawing.Size(113, 20)
        Me.edCredCompInF24.TabIndex = 554
        '
        'edXxcredCompInF24
        '
        Me.edXxcredCompInF24.AutoSize = True
        Me.edXxcredCompInF24.BackColor = System.Drawing.Color.Transparent
        Me.edXxcredCompInF24.Location = New System.Drawing.Point(12, 228)
        Me.edXxcredCompInF24.Name = "edXxcredCompInF24"
        Me.edXxcredCompInF24.NTSDbField = ""
        Me.edXxcredCompInF24.Size = New System.Drawing.Size(293, 13)
        Me.edXxcredCompInF24.TabIndex = 553
        Me.edXxcredCompInF24.Text = "Usa Credito Compensabile per diminuire altre imposte in F24"
        Me.edXxcredCompInF24.Tooltip = ""
        Me.edXxcredCompInF24.UseMnemonic = False
        '
        'edDesCredCompInF24
        '
        Me.edDesCredCompInF24.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDesCredCompInF24.Location = New System.Drawing.Point(153, 248)
        Me.edDesCredCompInF24.Name = "edDesCredCompInF24"
        Me.edDesCredCompInF24.NTSDbField = ""
        Me.edDesCredCompInF24.NTSForzaVisZoom = False
        Me.edDesCredCompInF24.NTSOldValue = ""
        Me.edDesCredCompInF24.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDesCredCompInF24.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDesCredCompInF24.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDesCredCompInF24.Properties.MaxLength = 65536
        Me.edDesCredCompInF24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDesCredCompInF24.Size = New System.Drawing.Size(587, 20)
        Me.edDesCredCompInF24.TabIndex = 556
        '
        'lbXxCredCompInF24
        '
        Me.lbXxCredCompInF24.AutoSize = True
        Me.lbXxCredCompInF24.BackColor = System.Drawing.Color.Transparent
        Me.lbXxCredCompInF24.Location = New System.Drawing.Point(13, 251)
        Me.lbXxCredCompInF24.Name = "lbXxCredCompInF24"
        Me.lbXxCredCompInF24.NTSDbField = ""
        Me.lbXxCredCompInF24.Size = New System.Drawing.Size(126, 13)
        Me.lbXxCredCompInF24.TabIndex = 555
        Me.lbXxCredCompInF24.Text = "Descrizione altre imposte"
        Me.lbXxCredCompInF24.Tooltip = ""
        Me.lbXxCredCompInF24.UseMnemonic = False
        '
        'lbXxdescr
        '
        Me.lbXxdescr.BackColor = System.Drawing.Color.Transparent
        Me.lbXxdescr.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbXxdescr.Location = New System.Drawing.Point(0, 422)
        Me.lbXxdescr.Name = "lbXxdescr"
        Me.lbXxdescr.NTSDbField = ""
        Me.lbXxdescr.Size = New System.Drawing.Size(760, 13)
        Me.lbXxdescr.TabIndex = 557
        Me.lbXxdescr.Text = "C/U: C = credito comp. consigliato; U = credito comp. utilizzato nella preceden" & _
            "te elaborazione"
        Me.lbXxdescr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbXxdescr.Tooltip = ""
        Me.lbXxdescr.UseMnemonic = False
        '
        'edCredaimp
        '
        Me.edCredaimp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCredaimp.EditValue = "0"
        Me.edCredaimp.Location = New System.Drawing.Point(699, 113)
        Me.edCredaimp.Name = "edCredaimp"
        Me.edCredaimp.NTSDbField = ""
        Me.edCredaimp.NTSFormat = "0"
        Me.edCredaimp.NTSForzaVisZoom = False
        Me.edCredaimp.NTSOldValue = ""
        Me.edCredaimp.Properties.Appearance.Options.UseTextOptions = True
        Me.edCredaimp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCredaimp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCredaimp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCredaimp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCredaimp.Properties.MaxLength = 65536
        Me.edCredaimp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCredaimp.Size = New System.Drawing.Size(40, 20)
        Me.edCredaimp.TabIndex = 558
        Me.edCredaimp.Visible = False
        '
        'FRMCGLIQ3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(760, 435)
        Me.ControlBox = False
        Me.Controls.Add(Me.fmTipoiva)
        Me.Controls.Add(Me.lbAlert)
        Me.Controls.Add(Me.edCredaimp)
        Me.Controls.Add(Me.fmEstremiVersamento)
        Me.Controls.Add(Me.lbXxdescr)
        Me.Controls.Add(Me.edDesCredCompInF24)
        Me.Controls.Add(Me.lbXxCredCompInF24)
        Me.Controls.Add(Me.edCredCompInF24)
        Me.Controls.Add(Me.edXxcredCompInF24)
        Me.Controls.Add(Me.NtsLabel1)
        Me.Controls.Add(Me.lbIvadavers)
        Me.Controls.Add(Me.lbXxivadavers)
        Me.Controls.Add(Me.lbLine1)
        Me.Controls.Add(Me.lbInteressi)
        Me.Controls.Add(Me.lbXxinteressi)
        Me.Controls.Add(Me.lbAccontodic)
        Me.Controls.Add(Me.lbXxaccontodic)
        Me.Controls.Add(Me.lbCredCompUsato)
        Me.Controls.Add(Me.edCrcompus)
        Me.Controls.Add(Me.lbXxcrcompus)
        Me.Controls.Add(Me.lbCredcomp)
        Me.Controls.Add(Me.lbXxcredcomp)
        Me.Controls.Add(Me.lbResiduo)
        Me.Controls.Add(Me.lbXxresiduo)
        Me.Controls.Add(Me.lbCredebpre)
        Me.Controls.Add(Me.lbXxcredebpre)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMCGLIQ3"
        Me.Text = "RISULTATO LIQUIDAZIONE IVA"
        CType(Me.fmTipoiva, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTipoiva.ResumeLayout(False)
        Me.fmTipoiva.PerformLayout()
        CType(Me.fmEstremiVersamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmEstremiVersamento.ResumeLayout(False)
        Me.fmEstremiVersamento.PerformLayout()
        CType(Me.edVersimpo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edVersdipe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edVersazie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edVersazcr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edVersdata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbCredebpre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbResiduo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbCredcomp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCrcompus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbAccontodic.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbInteressi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbIvadavers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCredCompInF24.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDesCredCompInF24.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCredaimp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
