Partial Class FRM__ART2
    Inherits FRM__CHIL

    Private components As System.ComponentModel.IContainer
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents pnButtons As SytaVan.NTSPanel
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents pnControlliTop As SytaVan.NTSPanel
    Public WithEvents edCodvalu As SytaVan.NTSTextBoxNum
    Public WithEvents cbEsistenza As SytaVan.NTSComboBox
    Public WithEvents lbEsistenza As SytaVan.NTSLabel
    Public WithEvents lbDescodvalu As SytaVan.NTSLabel
    Public WithEvents cbScorta As SytaVan.NTSComboBox
    Public WithEvents lbScorta As SytaVan.NTSLabel
    Public WithEvents lbCodvalu As SytaVan.NTSLabel
    Public WithEvents cbData As SytaVan.NTSComboBox
    Public WithEvents lbTestData As SytaVan.NTSLabel
    Public WithEvents edData As SytaVan.NTSTextBoxData
    Public WithEvents lbData As SytaVan.NTSLabel
    Public WithEvents edMagazfin As SytaVan.NTSTextBoxNum
    Public WithEvents lbMagazfin As SytaVan.NTSLabel
    Public WithEvents edMagazini As SytaVan.NTSTextBoxNum
    Public WithEvents lbMagazini As SytaVan.NTSLabel
    Public WithEvents pnControlliButtom As SytaVan.NTSPanel
    Public WithEvents fmListino As SytaVan.NTSGroupBox
    Public WithEvents edListino As SytaVan.NTSTextBoxNum
    Public WithEvents lbListino As SytaVan.NTSLabel
    Public WithEvents edContoini As SytaVan.NTSTextBoxNum
    Public WithEvents lbContoini As SytaVan.NTSLabel
    Public WithEvents cbTipolistini As SytaVan.NTSComboBox
    Public WithEvents edContofin As SytaVan.NTSTextBoxNum
    Public WithEvents lbContofin As SytaVan.NTSLabel
    Public WithEvents fmPrimoliv As SytaVan.NTSGroupBox
    Public WithEvents fmPromozione As SytaVan.NTSGroupBox
    Public WithEvents ckPromozione As SytaVan.NTSCheckBox
    Public WithEvents edCodtpro As SytaVan.NTSTextBoxNum
    Public WithEvents lbDescodtpro As SytaVan.NTSLabel
    Public WithEvents lbCodtpro As SytaVan.NTSLabel
    Public WithEvents ckPrimoliv As SytaVan.NTSCheckBox

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnButtons = New SytaVan.NTSPanel
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.pnControlliTop = New SytaVan.NTSPanel
        Me.edMagazfin = New SytaVan.NTSTextBoxNum
        Me.lbMagazfin = New SytaVan.NTSLabel
        Me.edMagazini = New SytaVan.NTSTextBoxNum
        Me.lbMagazini = New SytaVan.NTSLabel
        Me.edData = New SytaVan.NTSTextBoxData
        Me.lbData = New SytaVan.NTSLabel
        Me.cbData = New SytaVan.NTSComboBox
        Me.lbTestData = New SytaVan.NTSLabel
        Me.edCodvalu = New SytaVan.NTSTextBoxNum
        Me.cbEsistenza = New SytaVan.NTSComboBox
        Me.lbEsistenza = New SytaVan.NTSLabel
        Me.lbDescodvalu = New SytaVan.NTSLabel
        Me.cbScorta = New SytaVan.NTSComboBox
        Me.lbScorta = New SytaVan.NTSLabel
        Me.lbCodvalu = New SytaVan.NTSLabel
        Me.pnControlliButtom = New SytaVan.NTSPanel
        Me.fmPrimoliv = New SytaVan.NTSGroupBox
        Me.ckPrimoliv = New SytaVan.NTSCheckBox
        Me.fmPromozione = New SytaVan.NTSGroupBox
        Me.edCodtpro = New SytaVan.NTSTextBoxNum
        Me.lbDescodtpro = New SytaVan.NTSLabel
        Me.lbCodtpro = New SytaVan.NTSLabel
        Me.ckPromozione = New SytaVan.NTSCheckBox
        Me.fmListino = New SytaVan.NTSGroupBox
        Me.cbTipolistini = New SytaVan.NTSComboBox
        Me.edContofin = New SytaVan.NTSTextBoxNum
        Me.lbContofin = New SytaVan.NTSLabel
        Me.edContoini = New SytaVan.NTSTextBoxNum
        Me.lbContoini = New SytaVan.NTSLabel
        Me.edListino = New SytaVan.NTSTextBoxNum
        Me.lbListino = New SytaVan.NTSLabel
        CType(Me.pnButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnButtons.SuspendLayout()
        CType(Me.pnControlliTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnControlliTop.SuspendLayout()
        CType(Me.edMagazfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMagazini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodvalu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEsistenza.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbScorta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnControlliButtom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnControlliButtom.SuspendLayout()
        CType(Me.fmPrimoliv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPrimoliv.SuspendLayout()
        CType(Me.ckPrimoliv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmPromozione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPromozione.SuspendLayout()
        CType(Me.edCodtpro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPromozione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmListino, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmListino.SuspendLayout()
        CType(Me.cbTipolistini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edContofin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edContoini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edListino.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnButtons
        '
        Me.pnButtons.AllowDrop = True
        Me.pnButtons.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnButtons.Appearance.Options.UseBackColor = True
        Me.pnButtons.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnButtons.Controls.Add(Me.cmdAnnulla)
        Me.pnButtons.Controls.Add(Me.cmdOk)
        Me.pnButtons.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnButtons.Location = New System.Drawing.Point(695, 0)
        Me.pnButtons.Name = "pnButtons"
        Me.pnButtons.Size = New System.Drawing.Size(140, 160)
        Me.pnButtons.TabIndex = 4
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(3, 48)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(131, 24)
        Me.cmdAnnulla.TabIndex = 1
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(3, 23)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(131, 24)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "&Conferma"
        '
        'pnControlliTop
        '
        Me.pnControlliTop.AllowDrop = True
        Me.pnControlliTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnControlliTop.Appearance.Options.UseBackColor = True
        Me.pnControlliTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnControlliTop.Controls.Add(Me.edMagazfin)
        Me.pnControlliTop.Controls.Add(Me.lbMagazfin)
        Me.pnControlliTop.Controls.Add(Me.edMagazini)
        Me.pnControlliTop.Controls.Add(Me.lbMagazini)
        Me.pnControlliTop.Controls.Add(Me.edData)
        Me.pnControlliTop.Controls.Add(Me.lbData)
        Me.pnControlliTop.Controls.Add(Me.cbData)
        Me.pnControlliTop.Controls.Add(Me.lbTestData)
        Me.pnControlliTop.Controls.Add(Me.edCodvalu)
        Me.pnControlliTop.Controls.Add(Me.cbEsistenza)
        Me.pnControlliTop.Controls.Add(Me.lbEsistenza)
        Me.pnControlliTop.Controls.Add(Me.lbDescodvalu)
        Me.pnControlliTop.Controls.Add(Me.cbScorta)
        Me.pnControlliTop.Controls.Add(Me.lbScorta)
        Me.pnControlliTop.Controls.Add(Me.lbCodvalu)
        Me.pnControlliTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnControlliTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnControlliTop.Location = New System.Drawing.Point(0, 0)
        Me.pnControlliTop.Name = "pnControlliTop"
        Me.pnControlliTop.Size = New System.Drawing.Size(695, 162)
        Me.pnControlliTop.TabIndex = 5
        '
        'edMagazfin
        '
        Me.edMagazfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMagazfin.EditValue = "0"
        Me.edMagazfin.Location = New System.Drawing.Point(176, 133)
        Me.edMagazfin.Name = "edMagazfin"
        Me.edMagazfin.NTSDbField = ""
        Me.edMagazfin.NTSFormat = "0"
        Me.edMagazfin.NTSForzaVisZoom = False
        Me.edMagazfin.NTSOldValue = ""
        Me.edMagazfin.Properties.Appearance.Options.UseTextOptions = True
        Me.edMagazfin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMagazfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMagazfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMagazfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edMagazfin.Properties.MaxLength = 65536
        Me.edMagazfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMagazfin.Size = New System.Drawing.Size(51, 20)
        Me.edMagazfin.TabIndex = 173
        '
        'lbMagazfin
        '
        Me.lbMagazfin.AutoSize = True
        Me.lbMagazfin.BackColor = System.Drawing.Color.Transparent
        Me.lbMagazfin.Location = New System.Drawing.Point(24, 136)
        Me.lbMagazfin.Name = "lbMagazfin"
        Me.lbMagazfin.NTSDbField = ""
        Me.lbMagazfin.Size = New System.Drawing.Size(67, 13)
        Me.lbMagazfin.TabIndex = 172
        Me.lbMagazfin.Text = "A magazzino"
        Me.lbMagazfin.Tooltip = ""
        Me.lbMagazfin.UseMnemonic = False
        '
        'edMagazini
        '
        Me.edMagazini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMagazini.EditValue = "0"
        Me.edMagazini.Location = New System.Drawing.Point(176, 111)
        Me.edMagazini.Name = "edMagazini"
        Me.edMagazini.NTSDbField = ""
        Me.edMagazini.NTSFormat = "0"
        Me.edMagazini.NTSForzaVisZoom = False
        Me.edMagazini.NTSOldValue = ""
        Me.edMagazini.Properties.Appearance.Options.UseTextOptions = True
        Me.edMagazini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMagazini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMagazini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMagazini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edMagazini.Properties.MaxLength = 65536
        Me.edMagazini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMagazini.Size = New System.Drawing.Size(51, 20)
        Me.edMagazini.TabIndex = 171
        '
        'lbMagazini
        '
        Me.lbMagazini.AutoSize = True
        Me.lbMagazini.BackColor = System.Drawing.Color.Transparent
        Me.lbMagazini.Location = New System.Drawing.Point(24, 114)
        Me.lbMagazini.Name = "lbMagazini"
        Me.lbMagazini.NTSDbField = ""
        Me.lbMagazini.Size = New System.Drawing.Size(73, 13)
        Me.lbMagazini.TabIndex = 170
        Me.lbMagazini.Text = "Da magazzino"
        Me.lbMagazini.Tooltip = ""
        Me.lbMagazini.UseMnemonic = False
        '
        'edData
        '
        Me.edData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edData.EditValue = "01/01/1900"
        Me.edData.Location = New System.Drawing.Point(525, 67)
        Me.edData.Name = "edData"
        Me.edData.NTSDbField = ""
        Me.edData.NTSForzaVisZoom = False
        Me.edData.NTSOldValue = ""
        Me.edData.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edData.Properties.Appearance.Options.UseBackColor = True
        Me.edData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edData.Properties.MaxLength = 65536
        Me.edData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edData.Size = New System.Drawing.Size(97, 20)
        Me.edData.TabIndex = 169
        '
        'lbData
        '
        Me.lbData.AutoSize = True
        Me.lbData.BackColor = System.Drawing.Color.Transparent
        Me.lbData.Location = New System.Drawing.Point(434, 70)
        Me.lbData.Name = "lbData"
        Me.lbData.NTSDbField = ""
        Me.lbData.Size = New System.Drawing.Size(85, 13)
        Me.lbData.TabIndex = 168
        Me.lbData.Text = "Data riferimento"
        Me.lbData.Tooltip = ""
        Me.lbData.UseMnemonic = False
        '
        'cbData
        '
        Me.cbData.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbData.DataSource = CType(Nothing, System.Data.DataTable)
        Me.cbData.DisplayMember = ""
        Me.cbData.Location = New System.Drawing.Point(176, 67)
        Me.cbData.Name = "cbData"
        Me.cbData.NTSDbField = ""
        Me.cbData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbData.Properties.DropDownRows = 30
        Me.cbData.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbData.SelectedValue = ""
        Me.cbData.Size = New System.Drawing.Size(217, 20)
        Me.cbData.TabIndex = 167
        Me.cbData.ValueMember = ""
        '
        'lbTestData
        '
        Me.lbTestData.AutoSize = True
        Me.lbTestData.BackColor = System.Drawing.Color.Transparent
        Me.lbTestData.Location = New System.Drawing.Point(24, 70)
        Me.lbTestData.Name = "lbTestData"
        Me.lbTestData.NTSDbField = ""
        Me.lbTestData.Size = New System.Drawing.Size(137, 13)
        Me.lbTestData.TabIndex = 166
        Me.lbTestData.Text = "Test su data ultima vendita"
        Me.lbTestData.Tooltip = ""
        Me.lbTestData.UseMnemonic = False
        '
        'edCodvalu
        '
        Me.edCodvalu.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodvalu.EditValue = "0"
        Me.edCodvalu.Location = New System.Drawing.Point(176, 89)
        Me.edCodvalu.Name = "edCodvalu"
        Me.edCodvalu.NTSDbField = ""
        Me.edCodvalu.NTSFormat = "0"
        Me.edCodvalu.NTSForzaVisZoom = False
        Me.edCodvalu.NTSOldValue = ""
        Me.edCodvalu.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodvalu.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodvalu.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodvalu.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodvalu.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodvalu.Properties.MaxLength = 65536
        Me.edCodvalu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodvalu.Size = New System.Drawing.Size(51, 20)
        Me.edCodvalu.TabIndex = 165
        '
        'cbEsistenza
        '
        Me.cbEsistenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEsistenza.DataSource = CType(Nothing, System.Data.DataTable)
        Me.cbEsistenza.DisplayMember = ""
        Me.cbEsistenza.Location = New System.Drawing.Point(176, 45)
        Me.cbEsistenza.Name = "cbEsistenza"
        Me.cbEsistenza.NTSDbField = ""
        Me.cbEsistenza.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEsistenza.Properties.DropDownRows = 30
        Me.cbEsistenza.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEsistenza.SelectedValue = ""
        Me.cbEsistenza.Size = New System.Drawing.Size(217, 20)
        Me.cbEsistenza.TabIndex = 164
        Me.cbEsistenza.ValueMember = ""
        '
        'lbEsistenza
        '
        Me.lbEsistenza.AutoSize = True
        Me.lbEsistenza.BackColor = System.Drawing.Color.Transparent
        Me.lbEsistenza.Location = New System.Drawing.Point(24, 48)
        Me.lbEsistenza.Name = "lbEsistenza"
        Me.lbEsistenza.NTSDbField = ""
        Me.lbEsistenza.Size = New System.Drawing.Size(90, 13)
        Me.lbEsistenza.TabIndex = 163
        Me.lbEsistenza.Text = "Test su esistenza"
        Me.lbEsistenza.Tooltip = ""
        Me.lbEsistenza.UseMnemonic = False
        '
        'lbDescodvalu
        '
        Me.lbDescodvalu.BackColor = System.Drawing.Color.Transparent
        Me.lbDescodvalu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescodvalu.Location = New System.Drawing.Point(233, 88)
        Me.lbDescodvalu.Name = "lbDescodvalu"
        Me.lbDescodvalu.NTSDbField = ""
        Me.lbDescodvalu.Size = New System.Drawing.Size(286, 21)
        Me.lbDescodvalu.TabIndex = 162
        Me.lbDescodvalu.Tooltip = ""
        Me.lbDescodvalu.UseMnemonic = False
        '
        'cbScorta
        '
        Me.cbScorta.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbScorta.DataSource = CType(Nothing, System.Data.DataTable)
        Me.cbScorta.DisplayMember = ""
        Me.cbScorta.Location = New System.Drawing.Point(176, 23)
        Me.cbScorta.Name = "cbScorta"
        Me.cbScorta.NTSDbField = ""
        Me.cbScorta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbScorta.Properties.DropDownRows = 30
        Me.cbScorta.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbScorta.SelectedValue = ""
        Me.cbScorta.Size = New System.Drawing.Size(217, 20)
        Me.cbScorta.TabIndex = 161
        Me.cbScorta.ValueMember = ""
        '
        'lbScorta
        '
        Me.lbScorta.AutoSize = True
        Me.lbScorta.BackColor = System.Drawing.Color.Transparent
        Me.lbScorta.Location = New System.Drawing.Point(24, 26)
        Me.lbScorta.Name = "lbScorta"
        Me.lbScorta.NTSDbField = ""
        Me.lbScorta.Size = New System.Drawing.Size(110, 13)
        Me.lbScorta.TabIndex = 160
        Me.lbScorta.Text = "Test su scorta minima"
        Me.lbScorta.Tooltip = ""
        Me.lbScorta.UseMnemonic = False
        '
        'lbCodvalu
        '
        Me.lbCodvalu.AutoSize = True
        Me.lbCodvalu.BackColor = System.Drawing.Color.Transparent
        Me.lbCodvalu.Location = New System.Drawing.Point(24, 92)
        Me.lbCodvalu.Name = "lbCodvalu"
        Me.lbCodvalu.NTSDbField = ""
        Me.lbCodvalu.Size = New System.Drawing.Size(72, 13)
        Me.lbCodvalu.TabIndex = 158
        Me.lbCodvalu.Text = "Codice valuta"
        Me.lbCodvalu.Tooltip = ""
        Me.lbCodvalu.UseMnemonic = False
        '
        'pnControlliButtom
        '
        Me.pnControlliButtom.AllowDrop = True
        Me.pnControlliButtom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnControlliButtom.Appearance.Options.UseBackColor = True
        Me.pnControlliButtom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnControlliButtom.Controls.Add(Me.fmPrimoliv)
        Me.pnControlliButtom.Controls.Add(Me.fmPromozione)
        Me.pnControlliButtom.Controls.Add(Me.fmListino)
        Me.pnControlliButtom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnControlliButtom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnControlliButtom.Location = New System.Drawing.Point(0, 162)
        Me.pnControlliButtom.Name = "pnControlliButtom"
        Me.pnControlliButtom.Size = New System.Drawing.Size(695, 0)
        Me.pnControlliButtom.TabIndex = 6
        '
        'fmPrimoliv
        '
        Me.fmPrimoliv.AllowDrop = True
        Me.fmPrimoliv.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPrimoliv.Appearance.Options.UseBackColor = True
        Me.fmPrimoliv.Controls.Add(Me.ckPrimoliv)
        Me.fmPrimoliv.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPrimoliv.Location = New System.Drawing.Point(258, 70)
        Me.fmPrimoliv.Name = "fmPrimoliv"
        Me.fmPrimoliv.ShowCaption = False
        Me.fmPrimoliv.Size = New System.Drawing.Size(418, 40)
        Me.fmPrimoliv.TabIndex = 3
        '
        'ckPrimoliv
        '
        Me.ckPrimoliv.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPrimoliv.Location = New System.Drawing.Point(35, 9)
        Me.ckPrimoliv.Name = "ckPrimoliv"
        Me.ckPrimoliv.NTSCheckValue = "S"
        Me.ckPrimoliv.NTSUnCheckValue = "N"
        Me.ckPrimoliv.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPrimoliv.Properties.Appearance.Options.UseBackColor = True
        Me.ckPrimoliv.Properties.Caption = "Articoli a varianti con prezzi diversi al primo livello"
        Me.ckPrimoliv.Size = New System.Drawing.Size(274, 19)
        Me.ckPrimoliv.TabIndex = 6
        '
        'fmPromozione
        '
        Me.fmPromozione.AllowDrop = True
        Me.fmPromozione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPromozione.Appearance.Options.UseBackColor = True
        Me.fmPromozione.Controls.Add(Me.edCodtpro)
        Me.fmPromozione.Controls.Add(Me.lbDescodtpro)
        Me.fmPromozione.Controls.Add(Me.lbCodtpro)
        Me.fmPromozione.Controls.Add(Me.ckPromozione)
        Me.fmPromozione.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPromozione.Location = New System.Drawing.Point(258, 6)
        Me.fmPromozione.Name = "fmPromozione"
        Me.fmPromozione.Size = New System.Drawing.Size(418, 58)
        Me.fmPromozione.TabIndex = 2
        '
        'edCodtpro
        '
        Me.edCodtpro.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodtpro.EditValue = "0"
        Me.edCodtpro.Location = New System.Drawing.Point(117, 27)
        Me.edCodtpro.Name = "edCodtpro"
        Me.edCodtpro.NTSDbField = ""
        Me.edCodtpro.NTSFormat = "0"
        Me.edCodtpro.NTSForzaVisZoom = False
        Me.edCodtpro.NTSOldValue = ""
        Me.edCodtpro.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodtpro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodtpro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodtpro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodtpro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodtpro.Properties.MaxLength = 65536
        Me.edCodtpro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodtpro.Size = New System.Drawing.Size(51, 20)
        Me.edCodtpro.TabIndex = 168
        '
        'lbDescodtpro
        '
        Me.lbDescodtpro.BackColor = System.Drawing.Color.Transparent
        Me.lbDescodtpro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescodtpro.Location = New System.Drawing.Point(174, 26)
        Me.lbDescodtpro.Name = "lbDescodtpro"
        Me.lbDescodtpro.NTSDbField = ""
        Me.lbDescodtpro.Size = New System.Drawing.Size(223, 21)
        Me.lbDescodtpro.TabIndex = 167
        Me.lbDescodtpro.Tooltip = ""
        Me.lbDescodtpro.UseMnemonic = False
        '
        'lbCodtpro
        '
        Me.lbCodtpro.AutoSize = True
        Me.lbCodtpro.BackColor = System.Drawing.Color.Transparent
        Me.lbCodtpro.Location = New System.Drawing.Point(14, 30)
        Me.lbCodtpro.Name = "lbCodtpro"
        Me.lbCodtpro.NTSDbField = ""
        Me.lbCodtpro.Size = New System.Drawing.Size(97, 13)
        Me.lbCodtpro.TabIndex = 166
        Me.lbCodtpro.Text = "Codice promozione"
        Me.lbCodtpro.Tooltip = ""
        Me.lbCodtpro.UseMnemonic = False
        '
        'ckPromozione
        '
        Me.ckPromozione.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPromozione.Location = New System.Drawing.Point(8, 0)
        Me.ckPromozione.Name = "ckPromozione"
        Me.ckPromozione.NTSCheckValue = "S"
        Me.ckPromozione.NTSUnCheckValue = "N"
        Me.ckPromozione.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPromozione.Properties.Appearance.Options.UseBackColor = True
        Me.ckPromozione.Properties.Caption = "Prezzi in promozione"
        Me.ckPromozione.Size = New System.Drawing.Size(127, 19)
        Me.ckPromozione.TabIndex = 5
        '
        'fmListino
        '
        Me.fmListino.AllowDrop = True
        Me.fmListino.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmListino.Appearance.Options.UseBackColor = True
        Me.fmListino.Controls.Add(Me.cbTipolistini)
        Me.fmListino.Controls.Add(Me.edContofin)
        Me.fmListino.Controls.Add(Me.lbContofin)
        Me.fmListino.Controls.Add(Me.edContoini)
        Me.fmListino.Controls.Add(Me.lbContoini)
        Me.fmListino.Controls.Add(Me.edListino)
        Me.fmListino.Controls.Add(Me.lbListino)
        Me.fmListino.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmListino.Location = New System.Drawing.Point(12, 6)
        Me.fmListino.Name = "fmListino"
        Me.fmListino.Size = New System.Drawing.Size(240, 104)
        Me.fmListino.TabIndex = 1
        '
        'cbTipolistini
        '
        Me.cbTipolistini.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipolistini.DataSource = CType(Nothing, System.Data.DataTable)
        Me.cbTipolistini.DisplayMember = ""
        Me.cbTipolistini.Location = New System.Drawing.Point(15, 0)
        Me.cbTipolistini.Name = "cbTipolistini"
        Me.cbTipolistini.NTSDbField = ""
        Me.cbTipolistini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipolistini.Properties.DropDownRows = 30
        Me.cbTipolistini.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipolistini.SelectedValue = ""
        Me.cbTipolistini.Size = New System.Drawing.Size(155, 20)
        Me.cbTipolistini.TabIndex = 163
        Me.cbTipolistini.ValueMember = ""
        '
        'edContofin
        '
        Me.edContofin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edContofin.EditValue = "0"
        Me.edContofin.Location = New System.Drawing.Point(119, 75)
        Me.edContofin.Name = "edContofin"
        Me.edContofin.NTSDbField = ""
        Me.edContofin.NTSFormat = "0"
        Me.edContofin.NTSForzaVisZoom = False
        Me.edContofin.NTSOldValue = ""
        Me.edContofin.Properties.Appearance.Options.UseTextOptions = True
        Me.edContofin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edContofin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edContofin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edContofin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edContofin.Properties.MaxLength = 65536
        Me.edContofin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edContofin.Size = New System.Drawing.Size(96, 20)
        Me.edContofin.TabIndex = 171
        '
        'lbContofin
        '
        Me.lbContofin.AutoSize = True
        Me.lbContofin.BackColor = System.Drawing.Color.Transparent
        Me.lbContofin.Location = New System.Drawing.Point(12, 78)
        Me.lbContofin.Name = "lbContofin"
        Me.lbContofin.NTSDbField = ""
        Me.lbContofin.Size = New System.Drawing.Size(58, 13)
        Me.lbContofin.TabIndex = 170
        Me.lbContofin.Text = "a fornitore"
        Me.lbContofin.Tooltip = ""
        Me.lbContofin.UseMnemonic = False
        '
        'edContoini
        '
        Me.edContoini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edContoini.EditValue = "0"
        Me.edContoini.Location = New System.Drawing.Point(119, 53)
        Me.edContoini.Name = "edContoini"
        Me.edContoini.NTSDbField = ""
        Me.edContoini.NTSFormat = "0"
        Me.edContoini.NTSForzaVisZoom = False
        Me.edContoini.NTSOldValue = ""
        Me.edContoini.Properties.Appearance.Options.UseTextOptions = True
        Me.edContoini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edContoini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edContoini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edContoini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edContoini.Properties.MaxLength = 65536
        Me.edContoini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edContoini.Size = New System.Drawing.Size(96, 20)
        Me.edContoini.TabIndex = 169
        '
        'lbContoini
        '
        Me.lbContoini.AutoSize = True
        Me.lbContoini.BackColor = System.Drawing.Color.Transparent
        Me.lbContoini.Location = New System.Drawing.Point(12, 56)
        Me.lbContoini.Name = "lbContoini"
        Me.lbContoini.NTSDbField = ""
        Me.lbContoini.Size = New System.Drawing.Size(65, 13)
        Me.lbContoini.TabIndex = 168
        Me.lbContoini.Text = "Da fornitore"
        Me.lbContoini.Tooltip = ""
        Me.lbContoini.UseMnemonic = False
        '
        'edListino
        '
        Me.edListino.Cursor = System.Windows.Forms.Cursors.Default
        Me.edListino.EditValue = "0"
        Me.edListino.Location = New System.Drawing.Point(119, 31)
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
        Me.edListino.Size = New System.Drawing.Size(51, 20)
        Me.edListino.TabIndex = 167
        '
        'lbListino
        '
        Me.lbListino.AutoSize = True
        Me.lbListino.BackColor = System.Drawing.Color.Transparent
        Me.lbListino.Location = New System.Drawing.Point(12, 34)
        Me.lbListino.Name = "lbListino"
        Me.lbListino.NTSDbField = ""
        Me.lbListino.Size = New System.Drawing.Size(74, 13)
        Me.lbListino.TabIndex = 166
        Me.lbListino.Text = "Numero listino"
        Me.lbListino.Tooltip = ""
        Me.lbListino.UseMnemonic = False
        '
        'FRM__ART2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(835, 160)
        Me.Controls.Add(Me.pnControlliButtom)
        Me.Controls.Add(Me.pnControlliTop)
        Me.Controls.Add(Me.pnButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM__ART2"
        Me.Text = "FILTRI SU DATI CONTABILI"
        CType(Me.pnButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnButtons.ResumeLayout(False)
        CType(Me.pnControlliTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnControlliTop.ResumeLayout(False)
        Me.pnControlliTop.PerformLayout()
        CType(Me.edMagazfin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMagazini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodvalu.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEsistenza.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbScorta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnControlliButtom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnControlliButtom.ResumeLayout(False)
        CType(Me.fmPrimoliv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmPrimoliv.ResumeLayout(False)
        Me.fmPrimoliv.PerformLayout()
        CType(Me.ckPrimoliv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmPromozione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmPromozione.ResumeLayout(False)
        Me.fmPromozione.PerformLayout()
        CType(Me.edCodtpro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPromozione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmListino, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmListino.ResumeLayout(False)
        Me.fmListino.PerformLayout()
        CType(Me.cbTipolistini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edContofin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edContoini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edListino.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
