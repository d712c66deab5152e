Partial Class FRMCSDAAT
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

	Public Overridable Sub InitializeComponent()
		Me.cmdOk = New SytaVan.NTSButton
		Me.pnDaat = New SytaVan.NTSPanel
		Me.lbRecord = New SytaVan.NTSLabel
		Me.cmdUltimo = New SytaVan.NTSButton
		Me.cmdSuccessivo = New SytaVan.NTSButton
		Me.cmdPrecedente = New SytaVan.NTSButton
		Me.cmdPrimo = New SytaVan.NTSButton
		Me.fmAttività = New SytaVan.NTSGroupBox
		Me.lbApd_Quant = New SytaVan.NTSLabel
		Me.edApd_Quant = New SytaVan.NTSTextBoxNum
		Me.lbAp_Note = New SytaVan.NTSLabel
		Me.edAp_Note = New SytaVan.NTSMemoBox
		Me.lbAp_Persona = New SytaVan.NTSLabel
		Me.edAp_Persona = New SytaVan.NTSTextBoxStr
		Me.lbAp_Luogo = New SytaVan.NTSLabel
		Me.edAp_Luogo = New SytaVan.NTSTextBoxStr
		Me.fmDatiChiamata = New SytaVan.NTSGroupBox
		Me.cbOp_Prior = New SytaVan.NTSComboBox
		Me.cbOp_Status = New SytaVan.NTSComboBox
		Me.lbOp_Note = New SytaVan.NTSLabel
		Me.lbOp_Codart = New SytaVan.NTSLabel
		Me.edOp_Note = New SytaVan.NTSMemoBox
		Me.lbXx_Commeca = New SytaVan.NTSLabel
		Me.lbOp_Commeca = New SytaVan.NTSLabel
		Me.edOp_Commeca = New SytaVan.NTSTextBoxNum
		Me.edOp_Matric = New SytaVan.NTSTextBoxStr
		Me.lbOp_Matric = New SytaVan.NTSLabel
		Me.lbXx_Codart = New SytaVan.NTSLabel
		Me.edOp_Codart = New SytaVan.NTSTextBoxStr
		Me.lbXx_Codtchi = New SytaVan.NTSLabel
		Me.lbOp_Codtchi = New SytaVan.NTSLabel
		Me.edOp_Codtchi = New SytaVan.NTSTextBoxNum
		Me.lbXx_Codmsos = New SytaVan.NTSLabel
		Me.lbOp_Codmsos = New SytaVan.NTSLabel
		Me.edOp_Codmsos = New SytaVan.NTSTextBoxNum
		Me.lbOp_Status = New SytaVan.NTSLabel
		Me.lbOp_Datscad = New SytaVan.NTSLabel
		Me.lbOp_Prior = New SytaVan.NTSLabel
		Me.lbOp_Oggetto = New SytaVan.NTSLabel
		Me.lbOp_Orascad = New SytaVan.NTSLabel
		Me.edOp_Orascad = New SytaVan.NTSTextBoxNum
		Me.edOp_Datscad = New SytaVan.NTSTextBoxData
		Me.edOp_Oggetto = New SytaVan.NTSTextBoxStr
		Me.lbDescr = New SytaVan.NTSLabel
		CType(Me.pnDaat, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnDaat.SuspendLayout()
		CType(Me.fmAttività, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.fmAttività.SuspendLayout()
		CType(Me.edApd_Quant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.edAp_Note.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.edAp_Persona.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.edAp_Luogo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.fmDatiChiamata, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.fmDatiChiamata.SuspendLayout()
		CType(Me.cbOp_Prior.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cbOp_Status.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.edOp_Note.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.edOp_Commeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.edOp_Matric.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.edOp_Codart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.edOp_Codtchi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.edOp_Codmsos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.edOp_Orascad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.edOp_Datscad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.edOp_Oggetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
		Me.cmdOk.Location = New System.Drawing.Point(585, 466)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.Size = New System.Drawing.Size(68, 26)
		Me.cmdOk.TabIndex = 12
		Me.cmdOk.Text = "&Ok"
		'
		'pnDaat
		'
		Me.pnDaat.AllowDrop = True
		Me.pnDaat.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.pnDaat.Appearance.Options.UseBackColor = True
		Me.pnDaat.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnDaat.Controls.Add(Me.lbRecord)
		Me.pnDaat.Controls.Add(Me.cmdUltimo)
		Me.pnDaat.Controls.Add(Me.cmdSuccessivo)
		Me.pnDaat.Controls.Add(Me.cmdPrecedente)
		Me.pnDaat.Controls.Add(Me.cmdPrimo)
		Me.pnDaat.Controls.Add(Me.fmAttività)
		Me.pnDaat.Controls.Add(Me.fmDatiChiamata)
		Me.pnDaat.Controls.Add(Me.cmdOk)
		Me.pnDaat.Cursor = System.Windows.Forms.Cursors.Default
		Me.pnDaat.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnDaat.Location = New System.Drawing.Point(0, 0)
		Me.pnDaat.Name = "pnDaat"
		Me.pnDaat.Size = New System.Drawing.Size(665, 497)
		Me.pnDaat.TabIndex = 22
		Me.pnDaat.Text = "SolnonexPanel1"
		'
		'lbRecord
		'
		Me.lbRecord.BackColor = System.Drawing.Color.Transparent
		Me.lbRecord.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbRecord.Location = New System.Drawing.Point(212, 463)
		Me.lbRecord.Name = "lbRecord"
		Me.lbRecord.NTSDbField = ""
		Me.lbRecord.Size = New System.Drawing.Size(180, 20)
		Me.lbRecord.TabIndex = 38
		Me.lbRecord.Tooltip = ""
		Me.lbRecord.UseMnemonic = False
		'
		'cmdUltimo
		'
		Me.cmdUltimo.ImageText = ""
		Me.cmdUltimo.Location = New System.Drawing.Point(472, 465)
		Me.cmdUltimo.Name = "cmdUltimo"
		Me.cmdUltimo.Size = New System.Drawing.Size(68, 26)
		Me.cmdUltimo.TabIndex = 18
		Me.cmdUltimo.Text = "Ultimo"
		'
		'cmdSuccessivo
		'
		Me.cmdSuccessivo.ImageText = ""
		Me.cmdSuccessivo.Location = New System.Drawing.Point(398, 466)
		Me.cmdSuccessivo.Name = "cmdSuccessivo"
		Me.cmdSuccessivo.Size = New System.Drawing.Size(68, 26)
		Me.cmdSuccessivo.TabIndex = 17
		Me.cmdSuccessivo.Text = "Successivo"
		'
		'cmdPrecedente
		'
		Me.cmdPrecedente.ImageText = ""
		Me.cmdPrecedente.Location = New System.Drawing.Point(138, 465)
		Me.cmdPrecedente.Name = "cmdPrecedente"
		Me.cmdPrecedente.Size = New System.Drawing.Size(68, 26)
		Me.cmdPrecedente.TabIndex = 16
		Me.cmdPrecedente.Text = "Precedente"
		'
		'cmdPrimo
		'
		Me.cmdPrimo.ImageText = ""
		Me.cmdPrimo.Location = New System.Drawing.Point(64, 465)
		Me.cmdPrimo.Name = "cmdPrimo"
		Me.cmdPrimo.Size = New System.Drawing.Size(68, 26)
		Me.cmdPrimo.TabIndex = 15
		Me.cmdPrimo.Text = "Primo"
		'
		'fmAttività
		'
		Me.fmAttività.AllowDrop = True
		Me.fmAttività.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.fmAttività.Appearance.Options.UseBackColor = True
		Me.fmAttività.Controls.Add(Me.lbApd_Quant)
		Me.fmAttività.Controls.Add(Me.edApd_Quant)
		Me.fmAttività.Controls.Add(Me.lbAp_Note)
		Me.fmAttività.Controls.Add(Me.edAp_Note)
		Me.fmAttività.Controls.Add(Me.lbAp_Persona)
		Me.fmAttività.Controls.Add(Me.edAp_Persona)
		Me.fmAttività.Controls.Add(Me.lbAp_Luogo)
		Me.fmAttività.Controls.Add(Me.edAp_Luogo)
		Me.fmAttività.Cursor = System.Windows.Forms.Cursors.Default
		Me.fmAttività.Location = New System.Drawing.Point(12, 314)
		Me.fmAttività.Name = "fmAttività"
		Me.fmAttività.Size = New System.Drawing.Size(641, 146)
		Me.fmAttività.TabIndex = 14
		Me.fmAttività.Text = " DATI ATTIVITA' DA SVOLGERE"
		'
		'lbApd_Quant
		'
		Me.lbApd_Quant.AutoSize = True
		Me.lbApd_Quant.BackColor = System.Drawing.Color.Transparent
		Me.lbApd_Quant.Location = New System.Drawing.Point(12, 102)
		Me.lbApd_Quant.Name = "lbApd_Quant"
		Me.lbApd_Quant.NTSDbField = ""
		Me.lbApd_Quant.Size = New System.Drawing.Size(81, 13)
		Me.lbApd_Quant.TabIndex = 49
		Me.lbApd_Quant.Text = "Tempo previsto"
		Me.lbApd_Quant.Tooltip = ""
		Me.lbApd_Quant.UseMnemonic = False
		'
		'edApd_Quant
		'
		Me.edApd_Quant.Cursor = System.Windows.Forms.Cursors.Default
		Me.edApd_Quant.Location = New System.Drawing.Point(124, 99)
		Me.edApd_Quant.Name = "edApd_Quant"
		Me.edApd_Quant.NTSDbField = ""
		Me.edApd_Quant.NTSFormat = "0"
		Me.edApd_Quant.NTSForzaVisZoom = False
		Me.edApd_Quant.NTSOldValue = ""
		Me.edApd_Quant.Properties.Appearance.Options.UseTextOptions = True
		Me.edApd_Quant.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edApd_Quant.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edApd_Quant.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edApd_Quant.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edApd_Quant.Properties.MaxLength = 65536
		Me.edApd_Quant.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edApd_Quant.Size = New System.Drawing.Size(86, 20)
		Me.edApd_Quant.TabIndex = 48
		'
		'lbAp_Note
		'
		Me.lbAp_Note.AutoSize = True
		Me.lbAp_Note.BackColor = System.Drawing.Color.Transparent
		Me.lbAp_Note.Location = New System.Drawing.Point(12, 77)
		Me.lbAp_Note.Name = "lbAp_Note"
		Me.lbAp_Note.NTSDbField = ""
		Me.lbAp_Note.Size = New System.Drawing.Size(30, 13)
		Me.lbAp_Note.TabIndex = 47
		Me.lbAp_Note.Text = "Note"
		Me.lbAp_Note.Tooltip = ""
		Me.lbAp_Note.UseMnemonic = False
		'
		'edAp_Note
		'
		Me.edAp_Note.Cursor = System.Windows.Forms.Cursors.Default
		Me.edAp_Note.Location = New System.Drawing.Point(124, 75)
		Me.edAp_Note.Name = "edAp_Note"
		Me.edAp_Note.NTSDbField = ""
		Me.edAp_Note.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edAp_Note.Size = New System.Drawing.Size(503, 18)
		Me.edAp_Note.TabIndex = 46
		'
		'lbAp_Persona
		'
		Me.lbAp_Persona.AutoSize = True
		Me.lbAp_Persona.BackColor = System.Drawing.Color.Transparent
		Me.lbAp_Persona.Location = New System.Drawing.Point(12, 52)
		Me.lbAp_Persona.Name = "lbAp_Persona"
		Me.lbAp_Persona.NTSDbField = ""
		Me.lbAp_Persona.Size = New System.Drawing.Size(46, 13)
		Me.lbAp_Persona.TabIndex = 33
		Me.lbAp_Persona.Text = "Persona"
		Me.lbAp_Persona.Tooltip = ""
		Me.lbAp_Persona.UseMnemonic = False
		'
		'edAp_Persona
		'
		Me.edAp_Persona.Cursor = System.Windows.Forms.Cursors.Default
		Me.edAp_Persona.Location = New System.Drawing.Point(124, 49)
		Me.edAp_Persona.Name = "edAp_Persona"
		Me.edAp_Persona.NTSDbField = ""
		Me.edAp_Persona.NTSForzaVisZoom = False
		Me.edAp_Persona.NTSOldValue = ""
		Me.edAp_Persona.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edAp_Persona.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edAp_Persona.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edAp_Persona.Properties.MaxLength = 65536
		Me.edAp_Persona.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edAp_Persona.Size = New System.Drawing.Size(345, 20)
		Me.edAp_Persona.TabIndex = 32
		'
		'lbAp_Luogo
		'
		Me.lbAp_Luogo.AutoSize = True
		Me.lbAp_Luogo.BackColor = System.Drawing.Color.Transparent
		Me.lbAp_Luogo.Location = New System.Drawing.Point(12, 26)
		Me.lbAp_Luogo.Name = "lbAp_Luogo"
		Me.lbAp_Luogo.NTSDbField = ""
		Me.lbAp_Luogo.Size = New System.Drawing.Size(36, 13)
		Me.lbAp_Luogo.TabIndex = 31
		Me.lbAp_Luogo.Text = "Luogo"
		Me.lbAp_Luogo.Tooltip = ""
		Me.lbAp_Luogo.UseMnemonic = False
		'
		'edAp_Luogo
		'
		Me.edAp_Luogo.Cursor = System.Windows.Forms.Cursors.Default
		Me.edAp_Luogo.Location = New System.Drawing.Point(124, 23)
		Me.edAp_Luogo.Name = "edAp_Luogo"
		Me.edAp_Luogo.NTSDbField = ""
		Me.edAp_Luogo.NTSForzaVisZoom = False
		Me.edAp_Luogo.NTSOldValue = ""
		Me.edAp_Luogo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edAp_Luogo.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edAp_Luogo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edAp_Luogo.Properties.MaxLength = 65536
		Me.edAp_Luogo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edAp_Luogo.Size = New System.Drawing.Size(345, 20)
		Me.edAp_Luogo.TabIndex = 30
		'
		'fmDatiChiamata
		'
		Me.fmDatiChiamata.AllowDrop = True
		Me.fmDatiChiamata.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.fmDatiChiamata.Appearance.Options.UseBackColor = True
		Me.fmDatiChiamata.Controls.Add(Me.cbOp_Prior)
		Me.fmDatiChiamata.Controls.Add(Me.cbOp_Status)
		Me.fmDatiChiamata.Controls.Add(Me.lbOp_Note)
		Me.fmDatiChiamata.Controls.Add(Me.lbOp_Codart)
		Me.fmDatiChiamata.Controls.Add(Me.edOp_Note)
		Me.fmDatiChiamata.Controls.Add(Me.lbXx_Commeca)
		Me.fmDatiChiamata.Controls.Add(Me.lbOp_Commeca)
		Me.fmDatiChiamata.Controls.Add(Me.edOp_Commeca)
		Me.fmDatiChiamata.Controls.Add(Me.edOp_Matric)
		Me.fmDatiChiamata.Controls.Add(Me.lbOp_Matric)
		Me.fmDatiChiamata.Controls.Add(Me.lbXx_Codart)
		Me.fmDatiChiamata.Controls.Add(Me.edOp_Codart)
		Me.fmDatiChiamata.Controls.Add(Me.lbXx_Codtchi)
		Me.fmDatiChiamata.Controls.Add(Me.lbOp_Codtchi)
		Me.fmDatiChiamata.Controls.Add(Me.edOp_Codtchi)
		Me.fmDatiChiamata.Controls.Add(Me.lbXx_Codmsos)
		Me.fmDatiChiamata.Controls.Add(Me.lbOp_Codmsos)
		Me.fmDatiChiamata.Controls.Add(Me.edOp_Codmsos)
		Me.fmDatiChiamata.Controls.Add(Me.lbOp_Status)
		Me.fmDatiChiamata.Controls.Add(Me.lbOp_Datscad)
		Me.fmDatiChiamata.Controls.Add(Me.lbOp_Prior)
		Me.fmDatiChiamata.Controls.Add(Me.lbOp_Oggetto)
		Me.fmDatiChiamata.Controls.Add(Me.lbOp_Orascad)
		Me.fmDatiChiamata.Controls.Add(Me.edOp_Orascad)
		Me.fmDatiChiamata.Controls.Add(Me.edOp_Datscad)
		Me.fmDatiChiamata.Controls.Add(Me.edOp_Oggetto)
		Me.fmDatiChiamata.Controls.Add(Me.lbDescr)
		Me.fmDatiChiamata.Cursor = System.Windows.Forms.Cursors.Default
		Me.fmDatiChiamata.Location = New System.Drawing.Point(12, 12)
		Me.fmDatiChiamata.Name = "fmDatiChiamata"
		Me.fmDatiChiamata.Size = New System.Drawing.Size(641, 296)
		Me.fmDatiChiamata.TabIndex = 13
		Me.fmDatiChiamata.Text = " DATI CHIAMATA"
		'
		'cbOp_Prior
		'
		Me.cbOp_Prior.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbOp_Prior.DataSource = Nothing
		Me.cbOp_Prior.DisplayMember = ""
		Me.cbOp_Prior.Location = New System.Drawing.Point(124, 69)
		Me.cbOp_Prior.Name = "cbOp_Prior"
		Me.cbOp_Prior.NTSDbField = ""
		Me.cbOp_Prior.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.cbOp_Prior.Properties.DropDownRows = 30
		Me.cbOp_Prior.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
		Me.cbOp_Prior.SelectedValue = ""
		Me.cbOp_Prior.Size = New System.Drawing.Size(100, 20)
		Me.cbOp_Prior.TabIndex = 47
		Me.cbOp_Prior.ValueMember = ""
		'
		'cbOp_Status
		'
		Me.cbOp_Status.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbOp_Status.DataSource = Nothing
		Me.cbOp_Status.DisplayMember = ""
		Me.cbOp_Status.Location = New System.Drawing.Point(124, 121)
		Me.cbOp_Status.Name = "cbOp_Status"
		Me.cbOp_Status.NTSDbField = ""
		Me.cbOp_Status.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.cbOp_Status.Properties.DropDownRows = 30
		Me.cbOp_Status.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
		Me.cbOp_Status.SelectedValue = ""
		Me.cbOp_Status.Size = New System.Drawing.Size(345, 20)
		Me.cbOp_Status.TabIndex = 46
		Me.cbOp_Status.ValueMember = ""
		'
		'lbOp_Note
		'
		Me.lbOp_Note.AutoSize = True
		Me.lbOp_Note.BackColor = System.Drawing.Color.Transparent
		Me.lbOp_Note.Location = New System.Drawing.Point(12, 253)
		Me.lbOp_Note.Name = "lbOp_Note"
		Me.lbOp_Note.NTSDbField = ""
		Me.lbOp_Note.Size = New System.Drawing.Size(30, 13)
		Me.lbOp_Note.TabIndex = 45
		Me.lbOp_Note.Text = "Note"
		Me.lbOp_Note.Tooltip = ""
		Me.lbOp_Note.UseMnemonic = False
		'
		'lbOp_Codart
		'
		Me.lbOp_Codart.AutoSize = True
		Me.lbOp_Codart.BackColor = System.Drawing.Color.Transparent
		Me.lbOp_Codart.Location = New System.Drawing.Point(12, 202)
		Me.lbOp_Codart.Name = "lbOp_Codart"
		Me.lbOp_Codart.NTSDbField = ""
		Me.lbOp_Codart.Size = New System.Drawing.Size(90, 13)
		Me.lbOp_Codart.TabIndex = 44
		Me.lbOp_Codart.Text = "Articolo/matricola"
		Me.lbOp_Codart.Tooltip = ""
		Me.lbOp_Codart.UseMnemonic = False
		'
		'edOp_Note
		'
		Me.edOp_Note.Cursor = System.Windows.Forms.Cursors.Default
		Me.edOp_Note.Location = New System.Drawing.Point(124, 251)
		Me.edOp_Note.Name = "edOp_Note"
		Me.edOp_Note.NTSDbField = ""
		Me.edOp_Note.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edOp_Note.Size = New System.Drawing.Size(503, 18)
		Me.edOp_Note.TabIndex = 43
		'
		'lbXx_Commeca
		'
		Me.lbXx_Commeca.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_Commeca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_Commeca.Location = New System.Drawing.Point(216, 225)
		Me.lbXx_Commeca.Name = "lbXx_Commeca"
		Me.lbXx_Commeca.NTSDbField = ""
		Me.lbXx_Commeca.Size = New System.Drawing.Size(253, 20)
		Me.lbXx_Commeca.TabIndex = 42
		Me.lbXx_Commeca.Tooltip = ""
		Me.lbXx_Commeca.UseMnemonic = False
		'
		'lbOp_Commeca
		'
		Me.lbOp_Commeca.AutoSize = True
		Me.lbOp_Commeca.BackColor = System.Drawing.Color.Transparent
		Me.lbOp_Commeca.Location = New System.Drawing.Point(12, 228)
		Me.lbOp_Commeca.Name = "lbOp_Commeca"
		Me.lbOp_Commeca.NTSDbField = ""
		Me.lbOp_Commeca.Size = New System.Drawing.Size(58, 13)
		Me.lbOp_Commeca.TabIndex = 41
		Me.lbOp_Commeca.Text = "Commessa"
		Me.lbOp_Commeca.Tooltip = ""
		Me.lbOp_Commeca.UseMnemonic = False
		'
		'edOp_Commeca
		'
		Me.edOp_Commeca.Cursor = System.Windows.Forms.Cursors.Default
		Me.edOp_Commeca.Location = New System.Drawing.Point(124, 225)
		Me.edOp_Commeca.Name = "edOp_Commeca"
		Me.edOp_Commeca.NTSDbField = ""
		Me.edOp_Commeca.NTSFormat = "0"
		Me.edOp_Commeca.NTSForzaVisZoom = False
		Me.edOp_Commeca.NTSOldValue = ""
		Me.edOp_Commeca.Properties.Appearance.Options.UseTextOptions = True
		Me.edOp_Commeca.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edOp_Commeca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edOp_Commeca.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edOp_Commeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edOp_Commeca.Properties.MaxLength = 65536
		Me.edOp_Commeca.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edOp_Commeca.Size = New System.Drawing.Size(86, 20)
		Me.edOp_Commeca.TabIndex = 40
		'
		'edOp_Matric
		'
		Me.edOp_Matric.Cursor = System.Windows.Forms.Cursors.Default
		Me.edOp_Matric.Location = New System.Drawing.Point(492, 199)
		Me.edOp_Matric.Name = "edOp_Matric"
		Me.edOp_Matric.NTSDbField = ""
		Me.edOp_Matric.NTSForzaVisZoom = False
		Me.edOp_Matric.NTSOldValue = ""
		Me.edOp_Matric.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edOp_Matric.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edOp_Matric.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edOp_Matric.Properties.MaxLength = 65536
		Me.edOp_Matric.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edOp_Matric.Size = New System.Drawing.Size(139, 20)
		Me.edOp_Matric.TabIndex = 39
		'
		'lbOp_Matric
		'
		Me.lbOp_Matric.AutoSize = True
		Me.lbOp_Matric.BackColor = System.Drawing.Color.Transparent
		Me.lbOp_Matric.Location = New System.Drawing.Point(475, 202)
		Me.lbOp_Matric.Name = "lbOp_Matric"
		Me.lbOp_Matric.NTSDbField = ""
		Me.lbOp_Matric.Size = New System.Drawing.Size(11, 13)
		Me.lbOp_Matric.TabIndex = 38
		Me.lbOp_Matric.Text = "/"
		Me.lbOp_Matric.Tooltip = ""
		Me.lbOp_Matric.UseMnemonic = False
		'
		'lbXx_Codart
		'
		Me.lbXx_Codart.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_Codart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_Codart.Location = New System.Drawing.Point(269, 199)
		Me.lbXx_Codart.Name = "lbXx_Codart"
		Me.lbXx_Codart.NTSDbField = ""
		Me.lbXx_Codart.Size = New System.Drawing.Size(200, 20)
		Me.lbXx_Codart.TabIndex = 37
		Me.lbXx_Codart.Tooltip = ""
		Me.lbXx_Codart.UseMnemonic = False
		'
		'edOp_Codart
		'
		Me.edOp_Codart.Cursor = System.Windows.Forms.Cursors.Default
		Me.edOp_Codart.Location = New System.Drawing.Point(124, 199)
		Me.edOp_Codart.Name = "edOp_Codart"
		Me.edOp_Codart.NTSDbField = ""
		Me.edOp_Codart.NTSForzaVisZoom = False
		Me.edOp_Codart.NTSOldValue = ""
		Me.edOp_Codart.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edOp_Codart.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edOp_Codart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edOp_Codart.Properties.MaxLength = 65536
		Me.edOp_Codart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edOp_Codart.Size = New System.Drawing.Size(139, 20)
		Me.edOp_Codart.TabIndex = 36
		'
		'lbXx_Codtchi
		'
		Me.lbXx_Codtchi.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_Codtchi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_Codtchi.Location = New System.Drawing.Point(193, 173)
		Me.lbXx_Codtchi.Name = "lbXx_Codtchi"
		Me.lbXx_Codtchi.NTSDbField = ""
		Me.lbXx_Codtchi.Size = New System.Drawing.Size(276, 20)
		Me.lbXx_Codtchi.TabIndex = 35
		Me.lbXx_Codtchi.Tooltip = ""
		Me.lbXx_Codtchi.UseMnemonic = False
		'
		'lbOp_Codtchi
		'
		Me.lbOp_Codtchi.AutoSize = True
		Me.lbOp_Codtchi.BackColor = System.Drawing.Color.Transparent
		Me.lbOp_Codtchi.Location = New System.Drawing.Point(12, 176)
		Me.lbOp_Codtchi.Name = "lbOp_Codtchi"
		Me.lbOp_Codtchi.NTSDbField = ""
		Me.lbOp_Codtchi.Size = New System.Drawing.Size(27, 13)
		Me.lbOp_Codtchi.TabIndex = 34
		Me.lbOp_Codtchi.Text = "Tipo"
		Me.lbOp_Codtchi.Tooltip = ""
		Me.lbOp_Codtchi.UseMnemonic = False
		'
		'edOp_Codtchi
		'
		Me.edOp_Codtchi.Cursor = System.Windows.Forms.Cursors.Default
		Me.edOp_Codtchi.Location = New System.Drawing.Point(124, 173)
		Me.edOp_Codtchi.Name = "edOp_Codtchi"
		Me.edOp_Codtchi.NTSDbField = ""
		Me.edOp_Codtchi.NTSFormat = "0"
		Me.edOp_Codtchi.NTSForzaVisZoom = False
		Me.edOp_Codtchi.NTSOldValue = ""
		Me.edOp_Codtchi.Properties.Appearance.Options.UseTextOptions = True
		Me.edOp_Codtchi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edOp_Codtchi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edOp_Codtchi.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edOp_Codtchi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edOp_Codtchi.Properties.MaxLength = 65536
		Me.edOp_Codtchi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edOp_Codtchi.Size = New System.Drawing.Size(63, 20)
		Me.edOp_Codtchi.TabIndex = 33
		'
		'lbXx_Codmsos
		'
		Me.lbXx_Codmsos.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_Codmsos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_Codmsos.Location = New System.Drawing.Point(193, 147)
		Me.lbXx_Codmsos.Name = "lbXx_Codmsos"
		Me.lbXx_Codmsos.NTSDbField = ""
		Me.lbXx_Codmsos.Size = New System.Drawing.Size(276, 20)
		Me.lbXx_Codmsos.TabIndex = 32
		Me.lbXx_Codmsos.Tooltip = ""
		Me.lbXx_Codmsos.UseMnemonic = False
		'
		'lbOp_Codmsos
		'
		Me.lbOp_Codmsos.AutoSize = True
		Me.lbOp_Codmsos.BackColor = System.Drawing.Color.Transparent
		Me.lbOp_Codmsos.Location = New System.Drawing.Point(12, 150)
		Me.lbOp_Codmsos.Name = "lbOp_Codmsos"
		Me.lbOp_Codmsos.NTSDbField = ""
		Me.lbOp_Codmsos.Size = New System.Drawing.Size(108, 13)
		Me.lbOp_Codmsos.TabIndex = 31
		Me.lbOp_Codmsos.Text = "Caus. chiusura/sosp."
		Me.lbOp_Codmsos.Tooltip = ""
		Me.lbOp_Codmsos.UseMnemonic = False
		'
		'edOp_Codmsos
		'
		Me.edOp_Codmsos.Cursor = System.Windows.Forms.Cursors.Default
		Me.edOp_Codmsos.Location = New System.Drawing.Point(124, 147)
		Me.edOp_Codmsos.Name = "edOp_Codmsos"
		Me.edOp_Codmsos.NTSDbField = ""
		Me.edOp_Codmsos.NTSFormat = "0"
		Me.edOp_Codmsos.NTSForzaVisZoom = False
		Me.edOp_Codmsos.NTSOldValue = ""
		Me.edOp_Codmsos.Properties.Appearance.Options.UseTextOptions = True
		Me.edOp_Codmsos.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edOp_Codmsos.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edOp_Codmsos.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edOp_Codmsos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edOp_Codmsos.Properties.MaxLength = 65536
		Me.edOp_Codmsos.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edOp_Codmsos.Size = New System.Drawing.Size(63, 20)
		Me.edOp_Codmsos.TabIndex = 30
		'
		'lbOp_Status
		'
		Me.lbOp_Status.AutoSize = True
		Me.lbOp_Status.BackColor = System.Drawing.Color.Transparent
		Me.lbOp_Status.Location = New System.Drawing.Point(12, 124)
		Me.lbOp_Status.Name = "lbOp_Status"
		Me.lbOp_Status.NTSDbField = ""
		Me.lbOp_Status.Size = New System.Drawing.Size(38, 13)
		Me.lbOp_Status.TabIndex = 29
		Me.lbOp_Status.Text = "Status"
		Me.lbOp_Status.Tooltip = ""
		Me.lbOp_Status.UseMnemonic = False
		'
		'lbOp_Datscad
		'
		Me.lbOp_Datscad.AutoSize = True
		Me.lbOp_Datscad.BackColor = System.Drawing.Color.Transparent
		Me.lbOp_Datscad.Location = New System.Drawing.Point(12, 98)
		Me.lbOp_Datscad.Name = "lbOp_Datscad"
		Me.lbOp_Datscad.NTSDbField = ""
		Me.lbOp_Datscad.Size = New System.Drawing.Size(98, 13)
		Me.lbOp_Datscad.TabIndex = 28
		Me.lbOp_Datscad.Text = "Data/ora scadenza"
		Me.lbOp_Datscad.Tooltip = ""
		Me.lbOp_Datscad.UseMnemonic = False
		'
		'lbOp_Prior
		'
		Me.lbOp_Prior.AutoSize = True
		Me.lbOp_Prior.BackColor = System.Drawing.Color.Transparent
		Me.lbOp_Prior.Location = New System.Drawing.Point(12, 72)
		Me.lbOp_Prior.Name = "lbOp_Prior"
		Me.lbOp_Prior.NTSDbField = ""
		Me.lbOp_Prior.Size = New System.Drawing.Size(41, 13)
		Me.lbOp_Prior.TabIndex = 27
		Me.lbOp_Prior.Text = "Priorità"
		Me.lbOp_Prior.Tooltip = ""
		Me.lbOp_Prior.UseMnemonic = False
		'
		'lbOp_Oggetto
		'
		Me.lbOp_Oggetto.AutoSize = True
		Me.lbOp_Oggetto.BackColor = System.Drawing.Color.Transparent
		Me.lbOp_Oggetto.Location = New System.Drawing.Point(12, 46)
		Me.lbOp_Oggetto.Name = "lbOp_Oggetto"
		Me.lbOp_Oggetto.NTSDbField = ""
		Me.lbOp_Oggetto.Size = New System.Drawing.Size(47, 13)
		Me.lbOp_Oggetto.TabIndex = 26
		Me.lbOp_Oggetto.Text = "Oggetto"
		Me.lbOp_Oggetto.Tooltip = ""
		Me.lbOp_Oggetto.UseMnemonic = False
		'
		'lbOp_Orascad
		'
		Me.lbOp_Orascad.AutoSize = True
		Me.lbOp_Orascad.BackColor = System.Drawing.Color.Transparent
		Me.lbOp_Orascad.Location = New System.Drawing.Point(230, 98)
		Me.lbOp_Orascad.Name = "lbOp_Orascad"
		Me.lbOp_Orascad.NTSDbField = ""
		Me.lbOp_Orascad.Size = New System.Drawing.Size(11, 13)
		Me.lbOp_Orascad.TabIndex = 25
		Me.lbOp_Orascad.Text = "/"
		Me.lbOp_Orascad.Tooltip = ""
		Me.lbOp_Orascad.UseMnemonic = False
		'
		'edOp_Orascad
		'
		Me.edOp_Orascad.Cursor = System.Windows.Forms.Cursors.Default
		Me.edOp_Orascad.Location = New System.Drawing.Point(258, 95)
		Me.edOp_Orascad.Name = "edOp_Orascad"
		Me.edOp_Orascad.NTSDbField = ""
		Me.edOp_Orascad.NTSFormat = "0"
		Me.edOp_Orascad.NTSForzaVisZoom = False
		Me.edOp_Orascad.NTSOldValue = ""
		Me.edOp_Orascad.Properties.Appearance.Options.UseTextOptions = True
		Me.edOp_Orascad.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edOp_Orascad.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edOp_Orascad.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edOp_Orascad.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edOp_Orascad.Properties.MaxLength = 65536
		Me.edOp_Orascad.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edOp_Orascad.Size = New System.Drawing.Size(63, 20)
		Me.edOp_Orascad.TabIndex = 23
		'
		'edOp_Datscad
		'
		Me.edOp_Datscad.Cursor = System.Windows.Forms.Cursors.Default
		Me.edOp_Datscad.Location = New System.Drawing.Point(124, 95)
		Me.edOp_Datscad.Name = "edOp_Datscad"
		Me.edOp_Datscad.NTSDbField = ""
		Me.edOp_Datscad.NTSForzaVisZoom = False
		Me.edOp_Datscad.NTSOldValue = ""
		Me.edOp_Datscad.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edOp_Datscad.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edOp_Datscad.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edOp_Datscad.Properties.MaxLength = 65536
		Me.edOp_Datscad.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edOp_Datscad.Size = New System.Drawing.Size(100, 20)
		Me.edOp_Datscad.TabIndex = 22
		'
		'edOp_Oggetto
		'
		Me.edOp_Oggetto.Cursor = System.Windows.Forms.Cursors.Default
		Me.edOp_Oggetto.Location = New System.Drawing.Point(124, 43)
		Me.edOp_Oggetto.Name = "edOp_Oggetto"
		Me.edOp_Oggetto.NTSDbField = ""
		Me.edOp_Oggetto.NTSForzaVisZoom = False
		Me.edOp_Oggetto.NTSOldValue = ""
		Me.edOp_Oggetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edOp_Oggetto.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edOp_Oggetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.edOp_Oggetto.Properties.MaxLength = 65536
		Me.edOp_Oggetto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edOp_Oggetto.Size = New System.Drawing.Size(503, 20)
		Me.edOp_Oggetto.TabIndex = 20
		'
		'lbDescr
		'
		Me.lbDescr.BackColor = System.Drawing.Color.Transparent
		Me.lbDescr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbDescr.Location = New System.Drawing.Point(15, 20)
		Me.lbDescr.Name = "lbDescr"
		Me.lbDescr.NTSDbField = ""
		Me.lbDescr.Size = New System.Drawing.Size(612, 20)
		Me.lbDescr.TabIndex = 19
		Me.lbDescr.Tooltip = ""
		Me.lbDescr.UseMnemonic = False
		'
		'FRMCSDAAT
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.ClientSize = New System.Drawing.Size(665, 497)
		Me.Controls.Add(Me.pnDaat)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "FRMCSDAAT"
		Me.Text = "DETTAGLIO CHIAMATA/ATTIVITÀ DA SVOLGERE"
		CType(Me.pnDaat, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnDaat.ResumeLayout(False)
		CType(Me.fmAttività, System.ComponentModel.ISupportInitialize).EndInit()
		Me.fmAttività.ResumeLayout(False)
		Me.fmAttività.PerformLayout()
		CType(Me.edApd_Quant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.edAp_Note.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.edAp_Persona.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.edAp_Luogo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.fmDatiChiamata, System.ComponentModel.ISupportInitialize).EndInit()
		Me.fmDatiChiamata.ResumeLayout(False)
		Me.fmDatiChiamata.PerformLayout()
		CType(Me.cbOp_Prior.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cbOp_Status.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.edOp_Note.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.edOp_Commeca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.edOp_Matric.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.edOp_Codart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.edOp_Codtchi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.edOp_Codmsos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.edOp_Orascad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.edOp_Datscad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.edOp_Oggetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

    End Sub

    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents fmAttività As SytaVan.NTSGroupBox
    Public WithEvents fmDatiChiamata As SytaVan.NTSGroupBox
    Public WithEvents lbDescr As SytaVan.NTSLabel
    Public WithEvents lbOp_Status As SytaVan.NTSLabel
    Public WithEvents lbOp_Datscad As SytaVan.NTSLabel
    Public WithEvents lbOp_Prior As SytaVan.NTSLabel
    Public WithEvents lbOp_Oggetto As SytaVan.NTSLabel
    Public WithEvents lbOp_Orascad As SytaVan.NTSLabel
    Public WithEvents edOp_Orascad As SytaVan.NTSTextBoxNum
    Public WithEvents edOp_Datscad As SytaVan.NTSTextBoxData
    Public WithEvents edOp_Oggetto As SytaVan.NTSTextBoxStr
    Public WithEvents lbOp_Note As SytaVan.NTSLabel
    Public WithEvents lbOp_Codart As SytaVan.NTSLabel
    Public WithEvents edOp_Note As SytaVan.NTSMemoBox
    Public WithEvents lbXx_Commeca As SytaVan.NTSLabel
    Public WithEvents lbOp_Commeca As SytaVan.NTSLabel
    Public WithEvents edOp_Commeca As SytaVan.NTSTextBoxNum
    Public WithEvents edOp_Matric As SytaVan.NTSTextBoxStr
    Public WithEvents lbOp_Matric As SytaVan.NTSLabel
    Public WithEvents lbXx_Codart As SytaVan.NTSLabel
    Public WithEvents edOp_Codart As SytaVan.NTSTextBoxStr
    Public WithEvents lbXx_Codtchi As SytaVan.NTSLabel
    Public WithEvents lbOp_Codtchi As SytaVan.NTSLabel
    Public WithEvents edOp_Codtchi As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_Codmsos As SytaVan.NTSLabel
    Public WithEvents lbOp_Codmsos As SytaVan.NTSLabel
    Public WithEvents edOp_Codmsos As SytaVan.NTSTextBoxNum
    Public WithEvents lbAp_Luogo As SytaVan.NTSLabel
    Public WithEvents edAp_Luogo As SytaVan.NTSTextBoxStr
    Public WithEvents lbApd_Quant As SytaVan.NTSLabel
    Public WithEvents edApd_Quant As SytaVan.NTSTextBoxNum
    Public WithEvents lbAp_Note As SytaVan.NTSLabel
    Public WithEvents edAp_Note As SytaVan.NTSMemoBox
    Public WithEvents lbAp_Persona As SytaVan.NTSLabel
    Public WithEvents edAp_Persona As SytaVan.NTSTextBoxStr
    Public WithEvents cmdUltimo As SytaVan.NTSButton
    Public WithEvents cmdSuccessivo As SytaVan.NTSButton
    Public WithEvents cmdPrecedente As SytaVan.NTSButton
    Public WithEvents cmdPrimo As SytaVan.NTSButton
    Public WithEvents cbOp_Prior As SytaVan.NTSComboBox
    Public WithEvents cbOp_Status As SytaVan.NTSComboBox
    Public WithEvents lbRecord As SytaVan.NTSLabel
    Public WithEvents pnDaat As SytaVan.NTSPanel

End Class
