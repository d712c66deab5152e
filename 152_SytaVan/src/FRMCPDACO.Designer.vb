Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Partial Class FRMCPDACO
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Variabili private utilizzate dal sistema
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice. 
    Public Overridable Sub InitializeComponent()
        Me.pnDaco = New SytaVan.NTSPanel
        Me.cbTipoins = New SytaVan.NTSComboBox
        Me.edPostcreaz = New SytaVan.NTSTextBoxNum
        Me.lbDespostcreaz = New SytaVan.NTSLabel
        Me.lbPostcreaz = New SytaVan.NTSLabel
        Me.edFin = New SytaVan.NTSTextBoxNum
        Me.lbDesfin = New SytaVan.NTSLabel
        Me.lbFin = New SytaVan.NTSLabel
        Me.edIniz = New SytaVan.NTSTextBoxNum
        Me.edGendes = New SytaVan.NTSTextBoxNum
        Me.edCodcas = New SytaVan.NTSTextBoxStr
        Me.edOperatore = New SytaVan.NTSTextBoxStr
        Me.lbOperatore = New SytaVan.NTSLabel
        Me.edDataultagg = New SytaVan.NTSTextBoxData
        Me.lbDataultagg = New SytaVan.NTSLabel
        Me.lbCodcas = New SytaVan.NTSLabel
        Me.lbDesgencod = New SytaVan.NTSLabel
        Me.edGencod = New SytaVan.NTSTextBoxNum
        Me.lbGencod = New SytaVan.NTSLabel
        Me.lbTipoins = New SytaVan.NTSLabel
        Me.lbDesiniz = New SytaVan.NTSLabel
        Me.lbIniz = New SytaVan.NTSLabel
        Me.lbDesgendes = New SytaVan.NTSLabel
        Me.lbGendes = New SytaVan.NTSLabel
        Me.lbDesconfiguratore = New SytaVan.NTSLabel
        Me.edConfiguratore = New SytaVan.NTSTextBoxStr
        Me.lbConfiguratore = New SytaVan.NTSLabel
        Me.cmdAbort = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        CType(Me.pnDaco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDaco.SuspendLayout()
        CType(Me.cbTipoins.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPostcreaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edIniz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edGendes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodcas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOperatore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataultagg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edGencod.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edConfiguratore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(231, Byte), Integer))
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
        'pnDaco
        '
        Me.pnDaco.AllowDrop = True
        Me.pnDaco.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDaco.Appearance.Options.UseBackColor = True
        Me.pnDaco.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDaco.Controls.Add(Me.cbTipoins)
        Me.pnDaco.Controls.Add(Me.edPostcreaz)
        Me.pnDaco.Controls.Add(Me.lbDespostcreaz)
        Me.pnDaco.Controls.Add(Me.lbPostcreaz)
        Me.pnDaco.Controls.Add(Me.edFin)
        Me.pnDaco.Controls.Add(Me.lbDesfin)
        Me.pnDaco.Controls.Add(Me.lbFin)
        Me.pnDaco.Controls.Add(Me.edIniz)
        Me.pnDaco.Controls.Add(Me.edGendes)
        Me.pnDaco.Controls.Add(Me.edCodcas)
        Me.pnDaco.Controls.Add(Me.edOperatore)
        Me.pnDaco.Controls.Add(Me.lbOperatore)
        Me.pnDaco.Controls.Add(Me.edDataultagg)
        Me.pnDaco.Controls.Add(Me.lbDataultagg)
        Me.pnDaco.Controls.Add(Me.lbCodcas)
        Me.pnDaco.Controls.Add(Me.lbDesgencod)
        Me.pnDaco.Controls.Add(Me.edGencod)
        Me.pnDaco.Controls.Add(Me.lbGencod)
        Me.pnDaco.Controls.Add(Me.lbTipoins)
        Me.pnDaco.Controls.Add(Me.lbDesiniz)
        Me.pnDaco.Controls.Add(Me.lbIniz)
        Me.pnDaco.Controls.Add(Me.lbDesgendes)
        Me.pnDaco.Controls.Add(Me.lbGendes)
        Me.pnDaco.Controls.Add(Me.lbDesconfiguratore)
        Me.pnDaco.Controls.Add(Me.edConfiguratore)
        Me.pnDaco.Controls.Add(Me.lbConfiguratore)
        Me.pnDaco.Controls.Add(Me.cmdAbort)
        Me.pnDaco.Controls.Add(Me.cmdOk)
        Me.pnDaco.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDaco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDaco.Location = New System.Drawing.Point(0, 0)
        Me.pnDaco.Name = "pnDaco"
        Me.pnDaco.Size = New System.Drawing.Size(638, 227)
        Me.pnDaco.TabIndex = 0
        Me.pnDaco.Text = "NtsPanel1"
        '
        'cbTipoins
        '
        Me.cbTipoins.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipoins.DataSource = Nothing
        Me.cbTipoins.DisplayMember = ""
        Me.cbTipoins.Location = New System.Drawing.Point(194, 33)
        Me.cbTipoins.Name = "cbTipoins"
        Me.cbTipoins.NTSDbField = ""
        Me.cbTipoins.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoins.Properties.DropDownRows = 30
        Me.cbTipoins.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipoins.SelectedValue = ""
        Me.cbTipoins.Size = New System.Drawing.Size(136, 20)
        Me.cbTipoins.TabIndex = 107
        Me.cbTipoins.ValueMember = ""
        '
        'edPostcreaz
        '
        Me.edPostcreaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPostcreaz.Location = New System.Drawing.Point(194, 177)
        Me.edPostcreaz.Name = "edPostcreaz"
        Me.edPostcreaz.NTSDbField = ""
        Me.edPostcreaz.NTSFormat = "0"
        Me.edPostcreaz.NTSForzaVisZoom = False
        Me.edPostcreaz.NTSOldValue = ""
        Me.edPostcreaz.Properties.Appearance.Options.UseTextOptions = True
        Me.edPostcreaz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPostcreaz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPostcreaz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPostcreaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPostcreaz.Properties.MaxLength = 65536
        Me.edPostcreaz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPostcreaz.Size = New System.Drawing.Size(100, 20)
        Me.edPostcreaz.TabIndex = 106
        '
        'lbDespostcreaz
        '
        Me.lbDespostcreaz.BackColor = System.Drawing.Color.Transparent
        Me.lbDespostcreaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDespostcreaz.Location = New System.Drawing.Point(298, 177)
        Me.lbDespostcreaz.Name = "lbDespostcreaz"
        Me.lbDespostcreaz.NTSDbField = ""
        Me.lbDespostcreaz.Size = New System.Drawing.Size(334, 20)
        Me.lbDespostcreaz.TabIndex = 105
        Me.lbDespostcreaz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDespostcreaz.Tooltip = ""
        Me.lbDespostcreaz.UseMnemonic = False
        '
        'lbPostcreaz
        '
        Me.lbPostcreaz.AutoSize = True
        Me.lbPostcreaz.BackColor = System.Drawing.Color.Transparent
        Me.lbPostcreaz.Location = New System.Drawing.Point(3, 181)
        Me.lbPostcreaz.Name = "lbPostcreaz"
        Me.lbPostcreaz.NTSDbField = ""
        Me.lbPostcreaz.Size = New System.Drawing.Size(192, 13)
        Me.lbPostcreaz.TabIndex = 104
        Me.lbPostcreaz.Text = "Cod. Funz. post-creaz. articolo config."
        Me.lbPostcreaz.Tooltip = ""
        Me.lbPostcreaz.UseMnemonic = False
        '
        'edFin
        '
        Me.edFin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFin.Location = New System.Drawing.Point(194, 153)
        Me.edFin.Name = "edFin"
        Me.edFin.NTSDbField = ""
        Me.edFin.NTSFormat = "0"
        Me.edFin.NTSForzaVisZoom = False
        Me.edFin.NTSOldValue = ""
        Me.edFin.Properties.Appearance.Options.UseTextOptions = True
        Me.edFin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edFin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edFin.Properties.MaxLength = 65536
        Me.edFin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFin.Size = New System.Drawing.Size(100, 20)
        Me.edFin.TabIndex = 103
        '
        'lbDesfin
        '
        Me.lbDesfin.BackColor = System.Drawing.Color.Transparent
        Me.lbDesfin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesfin.Location = New System.Drawing.Point(298, 153)
        Me.lbDesfin.Name = "lbDesfin"
        Me.lbDesfin.NTSDbField = ""
        Me.lbDesfin.Size = New System.Drawing.Size(334, 20)
        Me.lbDesfin.TabIndex = 102
        Me.lbDesfin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDesfin.Tooltip = ""
        Me.lbDesfin.UseMnemonic = False
        '
        'lbFin
        '
        Me.lbFin.AutoSize = True
        Me.lbFin.BackColor = System.Drawing.Color.Transparent
        Me.lbFin.Location = New System.Drawing.Point(3, 157)
        Me.lbFin.Name = "lbFin"
        Me.lbFin.NTSDbField = ""
        Me.lbFin.Size = New System.Drawing.Size(194, 13)
        Me.lbFin.TabIndex = 101
        Me.lbFin.Text = "Cod. Funz. per valid. finale configuraz."
        Me.lbFin.Tooltip = ""
        Me.lbFin.UseMnemonic = False
        '
        'edIniz
        '
        Me.edIniz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edIniz.Location = New System.Drawing.Point(194, 129)
        Me.edIniz.Name = "edIniz"
        Me.edIniz.NTSDbField = ""
        Me.edIniz.NTSFormat = "0"
        Me.edIniz.NTSForzaVisZoom = False
        Me.edIniz.NTSOldValue = ""
        Me.edIniz.Properties.Appearance.Options.UseTextOptions = True
        Me.edIniz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edIniz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edIniz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edIniz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edIniz.Properties.MaxLength = 65536
        Me.edIniz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edIniz.Size = New System.Drawing.Size(100, 20)
        Me.edIniz.TabIndex = 100
        '
        'edGendes
        '
        Me.edGendes.Cursor = System.Windows.Forms.Cursors.Default
        Me.edGendes.Location = New System.Drawing.Point(194, 105)
        Me.edGendes.Name = "edGendes"
        Me.edGendes.NTSDbField = ""
        Me.edGendes.NTSFormat = "0"
        Me.edGendes.NTSForzaVisZoom = False
        Me.edGendes.NTSOldValue = ""
        Me.edGendes.Properties.Appearance.Options.UseTextOptions = True
        Me.edGendes.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edGendes.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edGendes.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edGendes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edGendes.Properties.MaxLength = 65536
        Me.edGendes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edGendes.Size = New System.Drawing.Size(100, 20)
        Me.edGendes.TabIndex = 99
        '
        'edCodcas
        '
        Me.edCodcas.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodcas.Location = New System.Drawing.Point(194, 57)
        Me.edCodcas.Name = "edCodcas"
        Me.edCodcas.NTSDbField = ""
        Me.edCodcas.NTSForzaVisZoom = False
        Me.edCodcas.NTSOldValue = ""
        Me.edCodcas.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodcas.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodcas.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodcas.Properties.MaxLength = 65536
        Me.edCodcas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodcas.Size = New System.Drawing.Size(136, 20)
        Me.edCodcas.TabIndex = 98
        '
        'edOperatore
        '
        Me.edOperatore.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOperatore.Enabled = False
        Me.edOperatore.Location = New System.Drawing.Point(489, 201)
        Me.edOperatore.Name = "edOperatore"
        Me.edOperatore.NTSDbField = ""
        Me.edOperatore.NTSForzaVisZoom = False
        Me.edOperatore.NTSOldValue = ""
        Me.edOperatore.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOperatore.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOperatore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOperatore.Properties.MaxLength = 65536
        Me.edOperatore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOperatore.Size = New System.Drawing.Size(143, 20)
        Me.edOperatore.TabIndex = 97
        '
        'lbOperatore
        '
        Me.lbOperatore.AutoSize = True
        Me.lbOperatore.BackColor = System.Drawing.Color.Transparent
        Me.lbOperatore.Location = New System.Drawing.Point(364, 205)
        Me.lbOperatore.Name = "lbOperatore"
        Me.lbOperatore.NTSDbField = ""
        Me.lbOperatore.Size = New System.Drawing.Size(119, 13)
        Me.lbOperatore.TabIndex = 85
        Me.lbOperatore.Text = "Operatore modificatore"
        Me.lbOperatore.Tooltip = ""
        Me.lbOperatore.UseMnemonic = False
        '
        'edDataultagg
        '
        Me.edDataultagg.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataultagg.Enabled = False
        Me.edDataultagg.Location = New System.Drawing.Point(194, 201)
        Me.edDataultagg.Name = "edDataultagg"
        Me.edDataultagg.NTSDbField = ""
        Me.edDataultagg.NTSForzaVisZoom = False
        Me.edDataultagg.NTSOldValue = ""
        Me.edDataultagg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataultagg.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataultagg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataultagg.Properties.MaxLength = 65536
        Me.edDataultagg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataultagg.Size = New System.Drawing.Size(148, 20)
        Me.edDataultagg.TabIndex = 84
        '
        'lbDataultagg
        '
        Me.lbDataultagg.AutoSize = True
        Me.lbDataultagg.BackColor = System.Drawing.Color.Transparent
        Me.lbDataultagg.Location = New System.Drawing.Point(3, 205)
        Me.lbDataultagg.Name = "lbDataultagg"
        Me.lbDataultagg.NTSDbField = ""
        Me.lbDataultagg.Size = New System.Drawing.Size(156, 13)
        Me.lbDataultagg.TabIndex = 83
        Me.lbDataultagg.Text = "Data/ora ultimo aggiornamento"
        Me.lbDataultagg.Tooltip = ""
        Me.lbDataultagg.UseMnemonic = False
        '
        'lbCodcas
        '
        Me.lbCodcas.AutoSize = True
        Me.lbCodcas.BackColor = System.Drawing.Color.Transparent
        Me.lbCodcas.Location = New System.Drawing.Point(3, 61)
        Me.lbCodcas.Name = "lbCodcas"
        Me.lbCodcas.NTSDbField = ""
        Me.lbCodcas.Size = New System.Drawing.Size(67, 13)
        Me.lbCodcas.TabIndex = 40
        Me.lbCodcas.Text = "Cod. Casella"
        Me.lbCodcas.Tooltip = ""
        Me.lbCodcas.UseMnemonic = False
        '
        'lbDesgencod
        '
        Me.lbDesgencod.BackColor = System.Drawing.Color.Transparent
        Me.lbDesgencod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesgencod.Location = New System.Drawing.Point(298, 81)
        Me.lbDesgencod.Name = "lbDesgencod"
        Me.lbDesgencod.NTSDbField = ""
        Me.lbDesgencod.Size = New System.Drawing.Size(334, 20)
        Me.lbDesgencod.TabIndex = 39
        Me.lbDesgencod.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDesgencod.Tooltip = ""
        Me.lbDesgencod.UseMnemonic = False
        '
        'edGencod
        '
        Me.edGencod.Cursor = System.Windows.Forms.Cursors.Default
        Me.edGencod.Location = New System.Drawing.Point(194, 81)
        Me.edGencod.Name = "edGencod"
        Me.edGencod.NTSDbField = ""
        Me.edGencod.NTSFormat = "0"
        Me.edGencod.NTSForzaVisZoom = False
        Me.edGencod.NTSOldValue = ""
        Me.edGencod.Properties.Appearance.Options.UseTextOptions = True
        Me.edGencod.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edGencod.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edGencod.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edGencod.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edGencod.Properties.MaxLength = 65536
        Me.edGencod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edGencod.Size = New System.Drawing.Size(100, 20)
        Me.edGencod.TabIndex = 38
        '
        'lbGencod
        '
        Me.lbGencod.AutoSize = True
        Me.lbGencod.BackColor = System.Drawing.Color.Transparent
        Me.lbGencod.Location = New System.Drawing.Point(3, 85)
        Me.lbGencod.Name = "lbGencod"
        Me.lbGencod.NTSDbField = ""
        Me.lbGencod.Size = New System.Drawing.Size(176, 13)
        Me.lbGencod.TabIndex = 37
        Me.lbGencod.Text = "Cod. Funz. per gener. cod. articolo"
        Me.lbGencod.Tooltip = ""
        Me.lbGencod.UseMnemonic = False
        '
        'lbTipoins
        '
        Me.lbTipoins.AutoSize = True
        Me.lbTipoins.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoins.Location = New System.Drawing.Point(3, 36)
        Me.lbTipoins.Name = "lbTipoins"
        Me.lbTipoins.NTSDbField = ""
        Me.lbTipoins.Size = New System.Drawing.Size(67, 13)
        Me.lbTipoins.TabIndex = 35
        Me.lbTipoins.Text = "Tipo Insieme"
        Me.lbTipoins.Tooltip = ""
        Me.lbTipoins.UseMnemonic = False
        '
        'lbDesiniz
        '
        Me.lbDesiniz.BackColor = System.Drawing.Color.Transparent
        Me.lbDesiniz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesiniz.Location = New System.Drawing.Point(298, 129)
        Me.lbDesiniz.Name = "lbDesiniz"
        Me.lbDesiniz.NTSDbField = ""
        Me.lbDesiniz.Size = New System.Drawing.Size(334, 20)
        Me.lbDesiniz.TabIndex = 34
        Me.lbDesiniz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDesiniz.Tooltip = ""
        Me.lbDesiniz.UseMnemonic = False
        '
        'lbIniz
        '
        Me.lbIniz.AutoSize = True
        Me.lbIniz.BackColor = System.Drawing.Color.Transparent
        Me.lbIniz.Location = New System.Drawing.Point(3, 132)
        Me.lbIniz.Name = "lbIniz"
        Me.lbIniz.NTSDbField = ""
        Me.lbIniz.Size = New System.Drawing.Size(175, 13)
        Me.lbIniz.TabIndex = 32
        Me.lbIniz.Text = "Cod. Funz. per inizializ. configuraz."
        Me.lbIniz.Tooltip = ""
        Me.lbIniz.UseMnemonic = False
        '
        'lbDesgendes
        '
        Me.lbDesgendes.BackColor = System.Drawing.Color.Transparent
        Me.lbDesgendes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesgendes.Location = New System.Drawing.Point(298, 105)
        Me.lbDesgendes.Name = "lbDesgendes"
        Me.lbDesgendes.NTSDbField = ""
        Me.lbDesgendes.Size = New System.Drawing.Size(334, 20)
        Me.lbDesgendes.TabIndex = 31
        Me.lbDesgendes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDesgendes.Tooltip = ""
        Me.lbDesgendes.UseMnemonic = False
        '
        'lbGendes
        '
        Me.lbGendes.AutoSize = True
        Me.lbGendes.BackColor = System.Drawing.Color.Transparent
        Me.lbGendes.Location = New System.Drawing.Point(3, 109)
        Me.lbGendes.Name = "lbGendes"
        Me.lbGendes.NTSDbField = ""
        Me.lbGendes.Size = New System.Drawing.Size(185, 13)
        Me.lbGendes.TabIndex = 29
        Me.lbGendes.Text = "Cod. Funz. per gener. descr. articolo"
        Me.lbGendes.Tooltip = ""
        Me.lbGendes.UseMnemonic = False
        '
        'lbDesconfiguratore
        '
        Me.lbDesconfiguratore.BackColor = System.Drawing.Color.Transparent
        Me.lbDesconfiguratore.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesconfiguratore.Location = New System.Drawing.Point(336, 9)
        Me.lbDesconfiguratore.Name = "lbDesconfiguratore"
        Me.lbDesconfiguratore.NTSDbField = ""
        Me.lbDesconfiguratore.Size = New System.Drawing.Size(296, 20)
        Me.lbDesconfiguratore.TabIndex = 28
        Me.lbDesconfiguratore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDesconfiguratore.Tooltip = ""
        Me.lbDesconfiguratore.UseMnemonic = False
        '
        'edConfiguratore
        '
        Me.edConfiguratore.Cursor = System.Windows.Forms.Cursors.Default
        Me.edConfiguratore.Enabled = False
        Me.edConfiguratore.Location = New System.Drawing.Point(194, 9)
        Me.edConfiguratore.Name = "edConfiguratore"
        Me.edConfiguratore.NTSDbField = ""
        Me.edConfiguratore.NTSForzaVisZoom = False
        Me.edConfiguratore.NTSOldValue = ""
        Me.edConfiguratore.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edConfiguratore.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edConfiguratore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edConfiguratore.Properties.MaxLength = 65536
        Me.edConfiguratore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edConfiguratore.Size = New System.Drawing.Size(136, 20)
        Me.edConfiguratore.TabIndex = 27
        '
        'lbConfiguratore
        '
        Me.lbConfiguratore.AutoSize = True
        Me.lbConfiguratore.BackColor = System.Drawing.Color.Transparent
        Me.lbConfiguratore.Location = New System.Drawing.Point(3, 13)
        Me.lbConfiguratore.Name = "lbConfiguratore"
        Me.lbConfiguratore.NTSDbField = ""
        Me.lbConfiguratore.Size = New System.Drawing.Size(100, 13)
        Me.lbConfiguratore.TabIndex = 26
        Me.lbConfiguratore.Text = "Cod. Configuratore"
        Me.lbConfiguratore.Tooltip = ""
        Me.lbConfiguratore.UseMnemonic = False
        '
        'cmdAbort
        '
        Me.cmdAbort.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbort.ImageText = ""
        Me.cmdAbort.Location = New System.Drawing.Point(533, 55)
        Me.cmdAbort.Name = "cmdAbort"
        Me.cmdAbort.Size = New System.Drawing.Size(80, 24)
        Me.cmdAbort.TabIndex = 21
        Me.cmdAbort.Text = "&Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(533, 31)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 24)
        Me.cmdOk.TabIndex = 20
        Me.cmdOk.Text = "&Ok"
        '
        'FRMCPDACO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.cmdAbort
        Me.ClientSize = New System.Drawing.Size(638, 227)
        Me.Controls.Add(Me.pnDaco)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FRMCPDACO"
        Me.Text = "DATI CONFIGURATORE"
        CType(Me.pnDaco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDaco.ResumeLayout(False)
        Me.pnDaco.PerformLayout()
        CType(Me.cbTipoins.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPostcreaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edIniz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edGendes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodcas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOperatore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataultagg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edGencod.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edConfiguratore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents cmdAbort As NTSButton
    Public WithEvents cmdOk As NTSButton
    Public WithEvents pnDaco As NTSPanel
    Public WithEvents lbDesconfiguratore As NTSLabel
    Public WithEvents edConfiguratore As NTSTextBoxStr
    Public WithEvents lbConfiguratore As NTSLabel
    Public WithEvents lbDesiniz As NTSLabel
    Public WithEvents lbIniz As NTSLabel
    Public WithEvents lbDesgendes As NTSLabel
    Public WithEvents lbGendes As NTSLabel
    Public WithEvents lbCodcas As NTSLabel
    Public WithEvents lbDesgencod As NTSLabel
    Public WithEvents edGencod As NTSTextBoxNum
    Public WithEvents lbGencod As NTSLabel
    Public WithEvents lbTipoins As NTSLabel
    Public WithEvents lbOperatore As NTSLabel
    Public WithEvents edDataultagg As NTSTextBoxData
    Public WithEvents lbDataultagg As NTSLabel
    Public WithEvents edOperatore As NTSTextBoxStr
    Public WithEvents edCodcas As NTSTextBoxStr
    Public WithEvents edGendes As NTSTextBoxNum
    Public WithEvents edPostcreaz As NTSTextBoxNum
    Public WithEvents lbDespostcreaz As NTSLabel
    Public WithEvents lbPostcreaz As NTSLabel
    Public WithEvents edFin As NTSTextBoxNum
    Public WithEvents lbDesfin As NTSLabel
    Public WithEvents lbFin As NTSLabel
    Public WithEvents edIniz As NTSTextBoxNum
    Public WithEvents cbTipoins As NTSComboBox
End Class
