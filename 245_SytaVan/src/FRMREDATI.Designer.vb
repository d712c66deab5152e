Partial Class FRMREDATI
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

    Public WithEvents lbDesStag As NTSLabel
    Public WithEvents lbStagione As NTSLabel
    Public WithEvents edStagione As NTSTextBoxNum
    Public WithEvents lbAnno As NTSLabel
    Public WithEvents edAnno As NTSTextBoxNum
    Public WithEvents lbDesTipoBF As NTSLabel
    Public WithEvents edTipoBf As NTSTextBoxNum
    Public WithEvents lbTipoBf As NTSLabel
    Public WithEvents lbAnnoOrd As NTSLabel
    Public WithEvents edAnnoOrd As NTSTextBoxNum
    Public WithEvents edSerieOrd As NTSTextBoxStr
    Public WithEvents lbSerieOrd As NTSLabel
    Public WithEvents lbNumordOrd As NTSLabel
    Public WithEvents edNumordOrd As NTSTextBoxNum
    Public WithEvents fmTCO As NTSGroupBox
    Public WithEvents edDatordOrd As NTSTextBoxData
    Public WithEvents lbDatordOrd As NTSLabel
    Public WithEvents fmDataOrdine As NTSGroupBox
    Public WithEvents pnPulsanti As NTSPanel
    Public WithEvents cmdAnnulla As NTSButton
    Public WithEvents cmdOk As NTSButton
    Public WithEvents cbTipoOrd As NTSComboBox

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata utilizzando il Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREDATI))
        Me.lbDesStag = New SytaVan.NTSLabel
        Me.lbStagione = New SytaVan.NTSLabel
        Me.edStagione = New SytaVan.NTSTextBoxNum
        Me.lbAnno = New SytaVan.NTSLabel
        Me.edAnno = New SytaVan.NTSTextBoxNum
        Me.lbDesTipoBF = New SytaVan.NTSLabel
        Me.edTipoBf = New SytaVan.NTSTextBoxNum
        Me.lbTipoBf = New SytaVan.NTSLabel
        Me.lbAnnoOrd = New SytaVan.NTSLabel
        Me.edAnnoOrd = New SytaVan.NTSTextBoxNum
        Me.edSerieOrd = New SytaVan.NTSTextBoxStr
        Me.lbSerieOrd = New SytaVan.NTSLabel
        Me.lbNumordOrd = New SytaVan.NTSLabel
        Me.edNumordOrd = New SytaVan.NTSTextBoxNum
        Me.fmTCO = New SytaVan.NTSGroupBox
        Me.edDatordOrd = New SytaVan.NTSTextBoxData
        Me.lbDatordOrd = New SytaVan.NTSLabel
        Me.fmDataOrdine = New SytaVan.NTSGroupBox
        Me.cbTipoOrd = New SytaVan.NTSComboBox
        Me.pnPulsanti = New SytaVan.NTSPanel
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        CType(Me.edStagione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTipoBf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnnoOrd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerieOrd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumordOrd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTCO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTCO.SuspendLayout()
        CType(Me.edDatordOrd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDataOrdine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataOrdine.SuspendLayout()
        CType(Me.cbTipoOrd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPulsanti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPulsanti.SuspendLayout()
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
        'lbDesStag
        '
        Me.lbDesStag.BackColor = System.Drawing.Color.Transparent
        Me.lbDesStag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesStag.Location = New System.Drawing.Point(203, 23)
        Me.lbDesStag.Name = "lbDesStag"
        Me.lbDesStag.NTSDbField = ""
        Me.lbDesStag.Size = New System.Drawing.Size(334, 26)
        Me.lbDesStag.TabIndex = 20
        Me.lbDesStag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDesStag.Tooltip = ""
        Me.lbDesStag.UseMnemonic = False
        '
        'lbStagione
        '
        Me.lbStagione.AutoSize = True
        Me.lbStagione.BackColor = System.Drawing.Color.Transparent
        Me.lbStagione.Location = New System.Drawing.Point(99, 29)
        Me.lbStagione.Name = "lbStagione"
        Me.lbStagione.NTSDbField = ""
        Me.lbStagione.Size = New System.Drawing.Size(49, 13)
        Me.lbStagione.TabIndex = 19
        Me.lbStagione.Text = "Stagione"
        Me.lbStagione.Tooltip = ""
        Me.lbStagione.UseMnemonic = False
        '
        'edStagione
        '
        Me.edStagione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edStagione.EditValue = "0"
        Me.edStagione.Location = New System.Drawing.Point(150, 23)
        Me.edStagione.Name = "edStagione"
        Me.edStagione.NTSDbField = ""
        Me.edStagione.NTSFormat = "0"
        Me.edStagione.NTSForzaVisZoom = False
        Me.edStagione.NTSOldValue = ""
        Me.edStagione.Properties.Appearance.Options.UseTextOptions = True
        Me.edStagione.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edStagione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edStagione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edStagione.Properties.AutoHeight = False
        Me.edStagione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edStagione.Properties.MaxLength = 65536
        Me.edStagione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edStagione.Size = New System.Drawing.Size(51, 26)
        Me.edStagione.TabIndex = 18
        '
        'lbAnno
        '
        Me.lbAnno.AutoSize = True
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(5, 30)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSDbField = ""
        Me.lbAnno.Size = New System.Drawing.Size(32, 13)
        Me.lbAnno.TabIndex = 17
        Me.lbAnno.Text = "Anno"
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        '
        'edAnno
        '
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.EditValue = "1900"
        Me.edAnno.Location = New System.Drawing.Point(43, 23)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.NTSDbField = ""
        Me.edAnno.NTSFormat = "0"
        Me.edAnno.NTSForzaVisZoom = False
        Me.edAnno.NTSOldValue = "1900"
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.AutoHeight = False
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(50, 26)
        Me.edAnno.TabIndex = 16
        '
        'lbDesTipoBF
        '
        Me.lbDesTipoBF.BackColor = System.Drawing.Color.Transparent
        Me.lbDesTipoBF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesTipoBF.Location = New System.Drawing.Point(290, 52)
        Me.lbDesTipoBF.Name = "lbDesTipoBF"
        Me.lbDesTipoBF.NTSDbField = ""
        Me.lbDesTipoBF.Size = New System.Drawing.Size(247, 26)
        Me.lbDesTipoBF.TabIndex = 15
        Me.lbDesTipoBF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDesTipoBF.Tooltip = ""
        Me.lbDesTipoBF.UseMnemonic = False
        '
        'edTipoBf
        '
        Me.edTipoBf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTipoBf.EditValue = ""
        Me.edTipoBf.Location = New System.Drawing.Point(238, 52)
        Me.edTipoBf.Name = "edTipoBf"
        Me.edTipoBf.NTSDbField = ""
        Me.edTipoBf.NTSFormat = "0"
        Me.edTipoBf.NTSForzaVisZoom = False
        Me.edTipoBf.NTSOldValue = ""
        Me.edTipoBf.Properties.Appearance.Options.UseTextOptions = True
        Me.edTipoBf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTipoBf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTipoBf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTipoBf.Properties.AutoHeight = False
        Me.edTipoBf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTipoBf.Properties.MaxLength = 65536
        Me.edTipoBf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTipoBf.Size = New System.Drawing.Size(50, 26)
        Me.edTipoBf.TabIndex = 14
        '
        'lbTipoBf
        '
        Me.lbTipoBf.AutoSize = True
        Me.lbTipoBf.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoBf.Location = New System.Drawing.Point(140, 58)
        Me.lbTipoBf.Name = "lbTipoBf"
        Me.lbTipoBf.NTSDbField = ""
        Me.lbTipoBf.Size = New System.Drawing.Size(92, 13)
        Me.lbTipoBf.TabIndex = 13
        Me.lbTipoBf.Text = "Tipo Bolla/Fattura"
        Me.lbTipoBf.Tooltip = ""
        Me.lbTipoBf.UseMnemonic = False
        '
        'lbAnnoOrd
        '
        Me.lbAnnoOrd.AutoSize = True
        Me.lbAnnoOrd.BackColor = System.Drawing.Color.Transparent
        Me.lbAnnoOrd.Location = New System.Drawing.Point(5, 28)
        Me.lbAnnoOrd.Name = "lbAnnoOrd"
        Me.lbAnnoOrd.NTSDbField = ""
        Me.lbAnnoOrd.Size = New System.Drawing.Size(32, 13)
        Me.lbAnnoOrd.TabIndex = 22
        Me.lbAnnoOrd.Text = "Anno"
        Me.lbAnnoOrd.Tooltip = ""
        Me.lbAnnoOrd.UseMnemonic = False
        '
        'edAnnoOrd
        '
        Me.edAnnoOrd.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnnoOrd.EditValue = ""
        Me.edAnnoOrd.Location = New System.Drawing.Point(43, 22)
        Me.edAnnoOrd.Name = "edAnnoOrd"
        Me.edAnnoOrd.NTSDbField = ""
        Me.edAnnoOrd.NTSFormat = "0"
        Me.edAnnoOrd.NTSForzaVisZoom = False
        Me.edAnnoOrd.NTSOldValue = ""
        Me.edAnnoOrd.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnnoOrd.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnnoOrd.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnnoOrd.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnnoOrd.Properties.AutoHeight = False
        Me.edAnnoOrd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnnoOrd.Properties.MaxLength = 65536
        Me.edAnnoOrd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnnoOrd.Size = New System.Drawing.Size(50, 26)
        Me.edAnnoOrd.TabIndex = 21
        '
        'edSerieOrd
        '
        Me.edSerieOrd.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerieOrd.Location = New System.Drawing.Point(150, 22)
        Me.edSerieOrd.Name = "edSerieOrd"
        Me.edSerieOrd.NTSDbField = ""
        Me.edSerieOrd.NTSForzaVisZoom = False
        Me.edSerieOrd.NTSOldValue = ""
        Me.edSerieOrd.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerieOrd.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerieOrd.Properties.AutoHeight = False
        Me.edSerieOrd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSerieOrd.Properties.MaxLength = 65536
        Me.edSerieOrd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerieOrd.Size = New System.Drawing.Size(50, 26)
        Me.edSerieOrd.TabIndex = 598
        '
        'lbSerieOrd
        '
        Me.lbSerieOrd.AutoSize = True
        Me.lbSerieOrd.BackColor = System.Drawing.Color.Transparent
        Me.lbSerieOrd.Location = New System.Drawing.Point(110, 28)
        Me.lbSerieOrd.Name = "lbSerieOrd"
        Me.lbSerieOrd.NTSDbField = ""
        Me.lbSerieOrd.Size = New System.Drawing.Size(34, 13)
        Me.lbSerieOrd.TabIndex = 597
        Me.lbSerieOrd.Text = " Serie"
        Me.lbSerieOrd.Tooltip = ""
        Me.lbSerieOrd.UseMnemonic = False
        '
        'lbNumordOrd
        '
        Me.lbNumordOrd.AutoSize = True
        Me.lbNumordOrd.BackColor = System.Drawing.Color.Transparent
        Me.lbNumordOrd.Location = New System.Drawing.Point(205, 28)
        Me.lbNumordOrd.Name = "lbNumordOrd"
        Me.lbNumordOrd.NTSDbField = ""
        Me.lbNumordOrd.Size = New System.Drawing.Size(44, 13)
        Me.lbNumordOrd.TabIndex = 600
        Me.lbNumordOrd.Text = "Numero"
        Me.lbNumordOrd.Tooltip = ""
        Me.lbNumordOrd.UseMnemonic = False
        '
        'edNumordOrd
        '
        Me.edNumordOrd.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumordOrd.EditValue = ""
        Me.edNumordOrd.Location = New System.Drawing.Point(255, 22)
        Me.edNumordOrd.Name = "edNumordOrd"
        Me.edNumordOrd.NTSDbField = ""
        Me.edNumordOrd.NTSFormat = "0"
        Me.edNumordOrd.NTSForzaVisZoom = False
        Me.edNumordOrd.NTSOldValue = "0"
        Me.edNumordOrd.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumordOrd.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumordOrd.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumordOrd.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumordOrd.Properties.AutoHeight = False
        Me.edNumordOrd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumordOrd.Properties.MaxLength = 65536
        Me.edNumordOrd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumordOrd.Size = New System.Drawing.Size(86, 26)
        Me.edNumordOrd.TabIndex = 599
        '
        'fmTCO
        '
        Me.fmTCO.AllowDrop = True
        Me.fmTCO.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTCO.Appearance.Options.UseBackColor = True
        Me.fmTCO.Controls.Add(Me.edStagione)
        Me.fmTCO.Controls.Add(Me.edAnno)
        Me.fmTCO.Controls.Add(Me.lbAnno)
        Me.fmTCO.Controls.Add(Me.lbStagione)
        Me.fmTCO.Controls.Add(Me.lbDesStag)
        Me.fmTCO.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTCO.Location = New System.Drawing.Point(3, 87)
        Me.fmTCO.Name = "fmTCO"
        Me.fmTCO.Size = New System.Drawing.Size(542, 53)
        Me.fmTCO.TabIndex = 601
        Me.fmTCO.Text = "Taglie e Colori"
        '
        'edDatordOrd
        '
        Me.edDatordOrd.AllowDrop = True
        Me.edDatordOrd.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatordOrd.EditValue = ""
        Me.edDatordOrd.Location = New System.Drawing.Point(43, 52)
        Me.edDatordOrd.Name = "edDatordOrd"
        Me.edDatordOrd.NTSDbField = ""
        Me.edDatordOrd.NTSForzaVisZoom = False
        Me.edDatordOrd.NTSOldValue = ""
        Me.edDatordOrd.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatordOrd.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatordOrd.Properties.AutoHeight = False
        Me.edDatordOrd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatordOrd.Properties.MaxLength = 65536
        Me.edDatordOrd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatordOrd.Size = New System.Drawing.Size(86, 26)
        Me.edDatordOrd.TabIndex = 660
        '
        'lbDatordOrd
        '
        Me.lbDatordOrd.AutoSize = True
        Me.lbDatordOrd.BackColor = System.Drawing.Color.Transparent
        Me.lbDatordOrd.Location = New System.Drawing.Point(5, 58)
        Me.lbDatordOrd.Name = "lbDatordOrd"
        Me.lbDatordOrd.NTSDbField = ""
        Me.lbDatordOrd.Size = New System.Drawing.Size(30, 13)
        Me.lbDatordOrd.TabIndex = 659
        Me.lbDatordOrd.Text = "Data"
        Me.lbDatordOrd.Tooltip = ""
        Me.lbDatordOrd.UseMnemonic = False
        '
        'fmDataOrdine
        '
        Me.fmDataOrdine.AllowDrop = True
        Me.fmDataOrdine.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDataOrdine.Appearance.Options.UseBackColor = True
        Me.fmDataOrdine.Controls.Add(Me.edTipoBf)
        Me.fmDataOrdine.Controls.Add(Me.edDatordOrd)
        Me.fmDataOrdine.Controls.Add(Me.lbTipoBf)
        Me.fmDataOrdine.Controls.Add(Me.lbDatordOrd)
        Me.fmDataOrdine.Controls.Add(Me.lbDesTipoBF)
        Me.fmDataOrdine.Controls.Add(Me.edAnnoOrd)
        Me.fmDataOrdine.Controls.Add(Me.lbNumordOrd)
        Me.fmDataOrdine.Controls.Add(Me.lbAnnoOrd)
        Me.fmDataOrdine.Controls.Add(Me.edNumordOrd)
        Me.fmDataOrdine.Controls.Add(Me.lbSerieOrd)
        Me.fmDataOrdine.Controls.Add(Me.edSerieOrd)
        Me.fmDataOrdine.Controls.Add(Me.cbTipoOrd)
        Me.fmDataOrdine.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDataOrdine.Location = New System.Drawing.Point(3, 3)
        Me.fmDataOrdine.Name = "fmDataOrdine"
        Me.fmDataOrdine.Size = New System.Drawing.Size(542, 82)
        Me.fmDataOrdine.TabIndex = 661
        Me.fmDataOrdine.Text = "Dati testata"
        '
        'cbTipoOrd
        '
        Me.cbTipoOrd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipoOrd.DataSource = Nothing
        Me.cbTipoOrd.DisplayMember = ""
        Me.cbTipoOrd.Location = New System.Drawing.Point(5, 22)
        Me.cbTipoOrd.Name = "cbTipoOrd"
        Me.cbTipoOrd.NTSDbField = ""
        Me.cbTipoOrd.Properties.AutoHeight = False
        Me.cbTipoOrd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoOrd.Properties.DropDownRows = 30
        Me.cbTipoOrd.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipoOrd.SelectedValue = ""
        Me.cbTipoOrd.Size = New System.Drawing.Size(189, 26)
        Me.cbTipoOrd.TabIndex = 661
        Me.cbTipoOrd.ValueMember = ""
        Me.cbTipoOrd.Visible = False
        '
        'pnPulsanti
        '
        Me.pnPulsanti.AllowDrop = True
        Me.pnPulsanti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPulsanti.Appearance.Options.UseBackColor = True
        Me.pnPulsanti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPulsanti.Controls.Add(Me.cmdAnnulla)
        Me.pnPulsanti.Controls.Add(Me.cmdOk)
        Me.pnPulsanti.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPulsanti.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnPulsanti.Location = New System.Drawing.Point(0, 143)
        Me.pnPulsanti.Name = "pnPulsanti"
        Me.pnPulsanti.NTSActiveTrasparency = True
        Me.pnPulsanti.Size = New System.Drawing.Size(547, 66)
        Me.pnPulsanti.TabIndex = 662
        Me.pnPulsanti.Text = "NtsPanel1"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.AllowFocus = False
        Me.cmdAnnulla.Appearance.Options.UseTextOptions = True
        Me.cmdAnnulla.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdAnnulla.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdAnnulla.ImageText = "Annulla"
        Me.cmdAnnulla.Location = New System.Drawing.Point(3, 3)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(80, 60)
        Me.cmdAnnulla.TabIndex = 14
        Me.cmdAnnulla.TabStop = False
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.AllowFocus = False
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Appearance.Options.UseTextOptions = True
        Me.cmdOk.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdOk.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdOk.ImageText = "Procedi"
        Me.cmdOk.Location = New System.Drawing.Point(464, 3)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 60)
        Me.cmdOk.TabIndex = 13
        Me.cmdOk.TabStop = False
        Me.cmdOk.Text = "Procedi"
        '
        'FRMREDATI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(547, 209)
        Me.Controls.Add(Me.pnPulsanti)
        Me.Controls.Add(Me.fmDataOrdine)
        Me.Controls.Add(Me.fmTCO)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMREDATI"
        Me.Text = "IMPOSTAZIONE DATI NUOVO ORDINE/IMPEGNO"
        CType(Me.edStagione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTipoBf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnnoOrd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerieOrd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumordOrd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmTCO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTCO.ResumeLayout(False)
        Me.fmTCO.PerformLayout()
        CType(Me.edDatordOrd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmDataOrdine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDataOrdine.ResumeLayout(False)
        Me.fmDataOrdine.PerformLayout()
        CType(Me.cbTipoOrd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPulsanti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPulsanti.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
