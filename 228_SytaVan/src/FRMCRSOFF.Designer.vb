Partial Class FRMCRSOFF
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

    Public WithEvents pnTopLeft As SytaVan.NTSPanel
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents pnRight As SytaVan.NTSPanel
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents lbDescr1 As SytaVan.NTSLabel
    Public WithEvents lbCodlead As SytaVan.NTSLabel
    Public WithEvents ckSerie As SytaVan.NTSCheckBox
    Public WithEvents edSerie As SytaVan.NTSTextBoxStr
    Public WithEvents edCodlead As SytaVan.NTSTextBoxNum
    Public WithEvents lbDatordini As SytaVan.NTSLabel
    Public WithEvents edDatordini As SytaVan.NTSTextBoxData
    Public WithEvents lbDatrilafin As SytaVan.NTSLabel
    Public WithEvents edDatrilafin As SytaVan.NTSTextBoxData
    Public WithEvents lbDatrilaini As SytaVan.NTSLabel
    Public WithEvents edDatrilaini As SytaVan.NTSTextBoxData
    Public WithEvents lbDatordfin As SytaVan.NTSLabel
    Public WithEvents edDatordfin As SytaVan.NTSTextBoxData
    Public WithEvents lbDesagen As SytaVan.NTSLabel
    Public WithEvents lbCodagen As SytaVan.NTSLabel
    Public WithEvents edCodagen As SytaVan.NTSTextBoxNum
    Public WithEvents lbDesmast As SytaVan.NTSLabel
    Public WithEvents lbCodmast As SytaVan.NTSLabel
    Public WithEvents edCodmast As SytaVan.NTSTextBoxNum
    Public WithEvents fmBottomLeft As SytaVan.NTSGroupBox
    Public WithEvents edNewAnno As SytaVan.NTSTextBoxNum
    Public WithEvents lbBarra1 As SytaVan.NTSLabel
    Public WithEvents edNewSerie As SytaVan.NTSTextBoxStr
    Public WithEvents opDatiDiOrigine As SytaVan.NTSRadioButton
    Public WithEvents opDatiImpostati As SytaVan.NTSRadioButton
    Public WithEvents edNewDatord As SytaVan.NTSTextBoxData
    Public WithEvents lbBarra2 As SytaVan.NTSLabel
    Public WithEvents lbTesto1 As SytaVan.NTSLabel
    Public WithEvents pnOptionValuta As SytaVan.NTSPanel
    Public WithEvents ckDeroga As SytaVan.NTSCheckBox
    Public WithEvents opValuta1 As SytaVan.NTSRadioButton
    Public WithEvents opValuta0 As SytaVan.NTSRadioButton
    Public WithEvents lbNewStagione As SytaVan.NTSLabel
    Public WithEvents lbStagioneLabel As SytaVan.NTSLabel
    Public WithEvents edNewStagione As SytaVan.NTSTextBoxNum
    Public WithEvents lbAnnoTcLabel As SytaVan.NTSLabel
    Public WithEvents edNewAnnoTc As SytaVan.NTSTextBoxNum
    Public WithEvents lbNewMagazzino As SytaVan.NTSLabel
    Public WithEvents lbMagazzinoLabel As SytaVan.NTSLabel
    Public WithEvents edNewMagazzino As SytaVan.NTSTextBoxNum
    Public WithEvents lbAnnoOff As SytaVan.NTSLabel
    Public WithEvents edRevis As SytaVan.NTSTextBoxNum
    Public WithEvents edNumero As SytaVan.NTSTextBoxNum
    Public WithEvents edAnno As SytaVan.NTSTextBoxNum
    Public WithEvents edNewNum As SytaVan.NTSTextBoxNum
    Public WithEvents lbPrimoNum As SytaVan.NTSLabel
    Public WithEvents lbDesComm As SytaVan.NTSLabel
    Public WithEvents lbCommessa As SytaVan.NTSLabel
    Public WithEvents edCommessa As SytaVan.NTSTextBoxNum

    Private Sub InitializeComponent()
        Me.pnTopLeft = New SytaVan.NTSPanel
        Me.lbAnnoOff = New SytaVan.NTSLabel
        Me.edRevis = New SytaVan.NTSTextBoxNum
        Me.edNumero = New SytaVan.NTSTextBoxNum
        Me.edAnno = New SytaVan.NTSTextBoxNum
        Me.lbDesmast = New SytaVan.NTSLabel
        Me.lbCodmast = New SytaVan.NTSLabel
        Me.edCodmast = New SytaVan.NTSTextBoxNum
        Me.lbDesagen = New SytaVan.NTSLabel
        Me.lbCodagen = New SytaVan.NTSLabel
        Me.edCodagen = New SytaVan.NTSTextBoxNum
        Me.lbDatrilafin = New SytaVan.NTSLabel
        Me.edDatrilafin = New SytaVan.NTSTextBoxData
        Me.lbDatrilaini = New SytaVan.NTSLabel
        Me.edDatrilaini = New SytaVan.NTSTextBoxData
        Me.lbDatordfin = New SytaVan.NTSLabel
        Me.edDatordfin = New SytaVan.NTSTextBoxData
        Me.lbDescr1 = New SytaVan.NTSLabel
        Me.lbCodlead = New SytaVan.NTSLabel
        Me.ckSerie = New SytaVan.NTSCheckBox
        Me.edSerie = New SytaVan.NTSTextBoxStr
        Me.edCodlead = New SytaVan.NTSTextBoxNum
        Me.lbDatordini = New SytaVan.NTSLabel
        Me.edDatordini = New SytaVan.NTSTextBoxData
        Me.cmdOk = New SytaVan.NTSButton
        Me.pnRight = New SytaVan.NTSPanel
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.fmBottomLeft = New SytaVan.NTSGroupBox
        Me.lbNewMagazzino = New SytaVan.NTSLabel
        Me.lbMagazzinoLabel = New SytaVan.NTSLabel
        Me.edNewMagazzino = New SytaVan.NTSTextBoxNum
        Me.lbNewStagione = New SytaVan.NTSLabel
        Me.lbStagioneLabel = New SytaVan.NTSLabel
        Me.edNewStagione = New SytaVan.NTSTextBoxNum
        Me.lbAnnoTcLabel = New SytaVan.NTSLabel
        Me.edNewAnnoTc = New SytaVan.NTSTextBoxNum
        Me.pnOptionValuta = New SytaVan.NTSPanel
        Me.ckDeroga = New SytaVan.NTSCheckBox
        Me.opValuta1 = New SytaVan.NTSRadioButton
        Me.opValuta0 = New SytaVan.NTSRadioButton
        Me.lbTesto1 = New SytaVan.NTSLabel
        Me.edNewDatord = New SytaVan.NTSTextBoxData
        Me.lbBarra2 = New SytaVan.NTSLabel
        Me.edNewAnno = New SytaVan.NTSTextBoxNum
        Me.lbBarra1 = New SytaVan.NTSLabel
        Me.edNewSerie = New SytaVan.NTSTextBoxStr
        Me.opDatiDiOrigine = New SytaVan.NTSRadioButton
        Me.opDatiImpostati = New SytaVan.NTSRadioButton
        Me.lbPrimoNum = New SytaVan.NTSLabel
        Me.edNewNum = New SytaVan.NTSTextBoxNum
        Me.edCommessa = New SytaVan.NTSTextBoxNum
        Me.lbCommessa = New SytaVan.NTSLabel
        Me.lbDesComm = New SytaVan.NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTopLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTopLeft.SuspendLayout()
        CType(Me.edRevis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodmast.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodagen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatrilafin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatrilaini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatordfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodlead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatordini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRight.SuspendLayout()
        CType(Me.fmBottomLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmBottomLeft.SuspendLayout()
        CType(Me.edNewMagazzino.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNewStagione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNewAnnoTc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnOptionValuta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnOptionValuta.SuspendLayout()
        CType(Me.ckDeroga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opValuta1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opValuta0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNewDatord.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNewAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNewSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opDatiDiOrigine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opDatiImpostati.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNewNum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCommessa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnTopLeft
        '
        Me.pnTopLeft.AllowDrop = True
        Me.pnTopLeft.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTopLeft.Appearance.Options.UseBackColor = True
        Me.pnTopLeft.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTopLeft.Controls.Add(Me.lbAnnoOff)
        Me.pnTopLeft.Controls.Add(Me.edRevis)
        Me.pnTopLeft.Controls.Add(Me.edNumero)
        Me.pnTopLeft.Controls.Add(Me.edAnno)
        Me.pnTopLeft.Controls.Add(Me.lbDesmast)
        Me.pnTopLeft.Controls.Add(Me.lbCodmast)
        Me.pnTopLeft.Controls.Add(Me.edCodmast)
        Me.pnTopLeft.Controls.Add(Me.lbDesagen)
        Me.pnTopLeft.Controls.Add(Me.lbCodagen)
        Me.pnTopLeft.Controls.Add(Me.edCodagen)
        Me.pnTopLeft.Controls.Add(Me.lbDatrilafin)
        Me.pnTopLeft.Controls.Add(Me.edDatrilafin)
        Me.pnTopLeft.Controls.Add(Me.lbDatrilaini)
        Me.pnTopLeft.Controls.Add(Me.edDatrilaini)
        Me.pnTopLeft.Controls.Add(Me.lbDatordfin)
        Me.pnTopLeft.Controls.Add(Me.edDatordfin)
        Me.pnTopLeft.Controls.Add(Me.lbDescr1)
        Me.pnTopLeft.Controls.Add(Me.lbCodlead)
        Me.pnTopLeft.Controls.Add(Me.ckSerie)
        Me.pnTopLeft.Controls.Add(Me.edSerie)
        Me.pnTopLeft.Controls.Add(Me.edCodlead)
        Me.pnTopLeft.Controls.Add(Me.lbDatordini)
        Me.pnTopLeft.Controls.Add(Me.edDatordini)
        Me.pnTopLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTopLeft.Location = New System.Drawing.Point(6, 3)
        Me.pnTopLeft.Name = "pnTopLeft"
        Me.pnTopLeft.NTSActiveTrasparency = True
        Me.pnTopLeft.Size = New System.Drawing.Size(527, 155)
        Me.pnTopLeft.TabIndex = 11
        Me.pnTopLeft.Text = "NtsPanel1"
        '
        'lbAnnoOff
        '
        Me.lbAnnoOff.AutoSize = True
        Me.lbAnnoOff.BackColor = System.Drawing.Color.Transparent
        Me.lbAnnoOff.Location = New System.Drawing.Point(11, 129)
        Me.lbAnnoOff.Name = "lbAnnoOff"
        Me.lbAnnoOff.NTSDbField = ""
        Me.lbAnnoOff.Size = New System.Drawing.Size(103, 13)
        Me.lbAnnoOff.TabIndex = 70
        Me.lbAnnoOff.Text = "Anno/numero/revis."
        Me.lbAnnoOff.Tooltip = ""
        Me.lbAnnoOff.UseMnemonic = False
        '
        'edRevis
        '
        Me.edRevis.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRevis.EditValue = "0"
        Me.edRevis.Location = New System.Drawing.Point(322, 126)
        Me.edRevis.Name = "edRevis"
        Me.edRevis.NTSDbField = ""
        Me.edRevis.NTSFormat = "0"
        Me.edRevis.NTSForzaVisZoom = False
        Me.edRevis.NTSOldValue = ""
        Me.edRevis.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edRevis.Properties.Appearance.Options.UseBackColor = True
        Me.edRevis.Properties.Appearance.Options.UseTextOptions = True
        Me.edRevis.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRevis.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRevis.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRevis.Properties.AutoHeight = False
        Me.edRevis.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRevis.Properties.MaxLength = 9
        Me.edRevis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRevis.Size = New System.Drawing.Size(48, 20)
        Me.edRevis.TabIndex = 69
        '
        'edNumero
        '
        Me.edNumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumero.EditValue = "0"
        Me.edNumero.Location = New System.Drawing.Point(223, 126)
        Me.edNumero.Name = "edNumero"
        Me.edNumero.NTSDbField = ""
        Me.edNumero.NTSFormat = "0"
        Me.edNumero.NTSForzaVisZoom = False
        Me.edNumero.NTSOldValue = ""
        Me.edNumero.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNumero.Properties.Appearance.Options.UseBackColor = True
        Me.edNumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumero.Properties.AutoHeight = False
        Me.edNumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumero.Properties.MaxLength = 9
        Me.edNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumero.Size = New System.Drawing.Size(83, 20)
        Me.edNumero.TabIndex = 68
        '
        'edAnno
        '
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.EditValue = "1900"
        Me.edAnno.Location = New System.Drawing.Point(134, 126)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.NTSDbField = ""
        Me.edAnno.NTSFormat = "0"
        Me.edAnno.NTSForzaVisZoom = False
        Me.edAnno.NTSOldValue = "1900"
        Me.edAnno.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edAnno.Properties.Appearance.Options.UseBackColor = True
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.AutoHeight = False
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(83, 20)
        Me.edAnno.TabIndex = 67
        '
        'lbDesmast
        '
        Me.lbDesmast.BackColor = System.Drawing.Color.Transparent
        Me.lbDesmast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesmast.Location = New System.Drawing.Point(223, 103)
        Me.lbDesmast.Name = "lbDesmast"
        Me.lbDesmast.NTSDbField = ""
        Me.lbDesmast.Size = New System.Drawing.Size(291, 20)
        Me.lbDesmast.TabIndex = 66
        Me.lbDesmast.Tooltip = ""
        Me.lbDesmast.UseMnemonic = False
        '
        'lbCodmast
        '
        Me.lbCodmast.AutoSize = True
        Me.lbCodmast.BackColor = System.Drawing.Color.Transparent
        Me.lbCodmast.Location = New System.Drawing.Point(12, 106)
        Me.lbCodmast.Name = "lbCodmast"
        Me.lbCodmast.NTSDbField = ""
        Me.lbCodmast.Size = New System.Drawing.Size(101, 13)
        Me.lbCodmast.TabIndex = 64
        Me.lbCodmast.Text = "Mastro nuovi Clienti"
        Me.lbCodmast.Tooltip = ""
        Me.lbCodmast.UseMnemonic = False
        '
        'edCodmast
        '
        Me.edCodmast.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodmast.EditValue = "0"
        Me.edCodmast.Location = New System.Drawing.Point(134, 103)
        Me.edCodmast.Name = "edCodmast"
        Me.edCodmast.NTSDbField = ""
        Me.edCodmast.NTSFormat = "0"
        Me.edCodmast.NTSForzaVisZoom = False
        Me.edCodmast.NTSOldValue = ""
        Me.edCodmast.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCodmast.Properties.Appearance.Options.UseBackColor = True
        Me.edCodmast.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodmast.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodmast.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodmast.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodmast.Properties.AutoHeight = False
        Me.edCodmast.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodmast.Properties.MaxLength = 9
        Me.edCodmast.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodmast.Size = New System.Drawing.Size(83, 20)
        Me.edCodmast.TabIndex = 65
        '
        'lbDesagen
        '
        Me.lbDesagen.BackColor = System.Drawing.Color.Transparent
        Me.lbDesagen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesagen.Location = New System.Drawing.Point(223, 80)
        Me.lbDesagen.Name = "lbDesagen"
        Me.lbDesagen.NTSDbField = ""
        Me.lbDesagen.Size = New System.Drawing.Size(291, 20)
        Me.lbDesagen.TabIndex = 63
        Me.lbDesagen.Tooltip = ""
        Me.lbDesagen.UseMnemonic = False
        '
        'lbCodagen
        '
        Me.lbCodagen.AutoSize = True
        Me.lbCodagen.BackColor = System.Drawing.Color.Transparent
        Me.lbCodagen.Location = New System.Drawing.Point(12, 83)
        Me.lbCodagen.Name = "lbCodagen"
        Me.lbCodagen.NTSDbField = ""
        Me.lbCodagen.Size = New System.Drawing.Size(93, 13)
        Me.lbCodagen.TabIndex = 61
        Me.lbCodagen.Text = "Agente (0 = tutti)"
        Me.lbCodagen.Tooltip = ""
        Me.lbCodagen.UseMnemonic = False
        '
        'edCodagen
        '
        Me.edCodagen.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodagen.EditValue = "0"
        Me.edCodagen.Location = New System.Drawing.Point(134, 80)
        Me.edCodagen.Name = "edCodagen"
        Me.edCodagen.NTSDbField = ""
        Me.edCodagen.NTSFormat = "0"
        Me.edCodagen.NTSForzaVisZoom = False
        Me.edCodagen.NTSOldValue = ""
        Me.edCodagen.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCodagen.Properties.Appearance.Options.UseBackColor = True
        Me.edCodagen.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodagen.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodagen.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodagen.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodagen.Properties.AutoHeight = False
        Me.edCodagen.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodagen.Properties.MaxLength = 9
        Me.edCodagen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodagen.Size = New System.Drawing.Size(83, 20)
        Me.edCodagen.TabIndex = 62
        '
        'lbDatrilafin
        '
        Me.lbDatrilafin.AutoSize = True
        Me.lbDatrilafin.BackColor = System.Drawing.Color.Transparent
        Me.lbDatrilafin.Location = New System.Drawing.Point(239, 36)
        Me.lbDatrilafin.Name = "lbDatrilafin"
        Me.lbDatrilafin.NTSDbField = ""
        Me.lbDatrilafin.Size = New System.Drawing.Size(73, 13)
        Me.lbDatrilafin.TabIndex = 59
        Me.lbDatrilafin.Text = "a data rilascio"
        Me.lbDatrilafin.Tooltip = ""
        Me.lbDatrilafin.UseMnemonic = False
        '
        'edDatrilafin
        '
        Me.edDatrilafin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatrilafin.EditValue = "31/12/2099"
        Me.edDatrilafin.Location = New System.Drawing.Point(322, 33)
        Me.edDatrilafin.Name = "edDatrilafin"
        Me.edDatrilafin.NTSDbField = ""
        Me.edDatrilafin.NTSForzaVisZoom = False
        Me.edDatrilafin.NTSOldValue = ""
        Me.edDatrilafin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatrilafin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatrilafin.Properties.AutoHeight = False
        Me.edDatrilafin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatrilafin.Properties.MaxLength = 65536
        Me.edDatrilafin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatrilafin.Size = New System.Drawing.Size(83, 20)
        Me.edDatrilafin.TabIndex = 60
        '
        'lbDatrilaini
        '
        Me.lbDatrilaini.AutoSize = True
        Me.lbDatrilaini.BackColor = System.Drawing.Color.Transparent
        Me.lbDatrilaini.Location = New System.Drawing.Point(12, 36)
        Me.lbDatrilaini.Name = "lbDatrilaini"
        Me.lbDatrilaini.NTSDbField = ""
        Me.lbDatrilaini.Size = New System.Drawing.Size(80, 13)
        Me.lbDatrilaini.TabIndex = 57
        Me.lbDatrilaini.Text = "Da data rilascio"
        Me.lbDatrilaini.Tooltip = ""
        Me.lbDatrilaini.UseMnemonic = False
        '
        'edDatrilaini
        '
        Me.edDatrilaini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatrilaini.EditValue = "01/01/1900"
        Me.edDatrilaini.Location = New System.Drawing.Point(134, 34)
        Me.edDatrilaini.Name = "edDatrilaini"
        Me.edDatrilaini.NTSDbField = ""
        Me.edDatrilaini.NTSForzaVisZoom = False
        Me.edDatrilaini.NTSOldValue = ""
        Me.edDatrilaini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatrilaini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatrilaini.Properties.AutoHeight = False
        Me.edDatrilaini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatrilaini.Properties.MaxLength = 65536
        Me.edDatrilaini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatrilaini.Size = New System.Drawing.Size(83, 20)
        Me.edDatrilaini.TabIndex = 58
        '
        'lbDatordfin
        '
        Me.lbDatordfin.AutoSize = True
        Me.lbDatordfin.BackColor = System.Drawing.Color.Transparent
        Me.lbDatordfin.Location = New System.Drawing.Point(239, 14)
        Me.lbDatordfin.Name = "lbDatordfin"
        Me.lbDatordfin.NTSDbField = ""
        Me.lbDatordfin.Size = New System.Drawing.Size(77, 13)
        Me.lbDatordfin.TabIndex = 55
        Me.lbDatordfin.Text = "a data Offerta"
        Me.lbDatordfin.Tooltip = ""
        Me.lbDatordfin.UseMnemonic = False
        '
        'edDatordfin
        '
        Me.edDatordfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatordfin.EditValue = "31/12/2099"
        Me.edDatordfin.Location = New System.Drawing.Point(322, 11)
        Me.edDatordfin.Name = "edDatordfin"
        Me.edDatordfin.NTSDbField = ""
        Me.edDatordfin.NTSForzaVisZoom = False
        Me.edDatordfin.NTSOldValue = ""
        Me.edDatordfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatordfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatordfin.Properties.AutoHeight = False
        Me.edDatordfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatordfin.Properties.MaxLength = 65536
        Me.edDatordfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatordfin.Size = New System.Drawing.Size(83, 20)
        Me.edDatordfin.TabIndex = 56
        '
        'lbDescr1
        '
        Me.lbDescr1.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescr1.Location = New System.Drawing.Point(223, 57)
        Me.lbDescr1.Name = "lbDescr1"
        Me.lbDescr1.NTSDbField = ""
        Me.lbDescr1.Size = New System.Drawing.Size(291, 20)
        Me.lbDescr1.TabIndex = 54
        Me.lbDescr1.Tooltip = ""
        Me.lbDescr1.UseMnemonic = False
        '
        'lbCodlead
        '
        Me.lbCodlead.AutoSize = True
        Me.lbCodlead.BackColor = System.Drawing.Color.Transparent
        Me.lbCodlead.Location = New System.Drawing.Point(12, 60)
        Me.lbCodlead.Name = "lbCodlead"
        Me.lbCodlead.NTSDbField = ""
        Me.lbCodlead.Size = New System.Drawing.Size(81, 13)
        Me.lbCodlead.TabIndex = 52
        Me.lbCodlead.Text = "Lead (0 = tutti)"
        Me.lbCodlead.Tooltip = ""
        Me.lbCodlead.UseMnemonic = False
        '
        'ckSerie
        '
        Me.ckSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckSerie.Location = New System.Drawing.Point(385, 127)
        Me.ckSerie.Name = "ckSerie"
        Me.ckSerie.NTSCheckValue = "S"
        Me.ckSerie.NTSUnCheckValue = "N"
        Me.ckSerie.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckSerie.Properties.Appearance.Options.UseBackColor = True
        Me.ckSerie.Properties.AutoHeight = False
        Me.ckSerie.Properties.Caption = "Selez. serie"
        Me.ckSerie.Size = New System.Drawing.Size(82, 19)
        Me.ckSerie.TabIndex = 11
        '
        'edSerie
        '
        Me.edSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerie.EditValue = " "
        Me.edSerie.Enabled = False
        Me.edSerie.Location = New System.Drawing.Point(469, 126)
        Me.edSerie.Name = "edSerie"
        Me.edSerie.NTSDbField = ""
        Me.edSerie.NTSForzaVisZoom = False
        Me.edSerie.NTSOldValue = " "
        Me.edSerie.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edSerie.Properties.Appearance.Options.UseBackColor = True
        Me.edSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerie.Properties.AutoHeight = False
        Me.edSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSerie.Properties.MaxLength = 1
        Me.edSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerie.Size = New System.Drawing.Size(45, 20)
        Me.edSerie.TabIndex = 0
        '
        'edCodlead
        '
        Me.edCodlead.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodlead.EditValue = "0"
        Me.edCodlead.Location = New System.Drawing.Point(134, 57)
        Me.edCodlead.Name = "edCodlead"
        Me.edCodlead.NTSDbField = ""
        Me.edCodlead.NTSFormat = "0"
        Me.edCodlead.NTSForzaVisZoom = False
        Me.edCodlead.NTSOldValue = ""
        Me.edCodlead.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCodlead.Properties.Appearance.Options.UseBackColor = True
        Me.edCodlead.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodlead.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodlead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodlead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodlead.Properties.AutoHeight = False
        Me.edCodlead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodlead.Properties.MaxLength = 9
        Me.edCodlead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodlead.Size = New System.Drawing.Size(83, 20)
        Me.edCodlead.TabIndex = 53
        '
        'lbDatordini
        '
        Me.lbDatordini.AutoSize = True
        Me.lbDatordini.BackColor = System.Drawing.Color.Transparent
        Me.lbDatordini.Location = New System.Drawing.Point(12, 14)
        Me.lbDatordini.Name = "lbDatordini"
        Me.lbDatordini.NTSDbField = ""
        Me.lbDatordini.Size = New System.Drawing.Size(84, 13)
        Me.lbDatordini.TabIndex = 9
        Me.lbDatordini.Text = "Da data Offerta"
        Me.lbDatordini.Tooltip = ""
        Me.lbDatordini.UseMnemonic = False
        '
        'edDatordini
        '
        Me.edDatordini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatordini.EditValue = "01/01/1900"
        Me.edDatordini.Location = New System.Drawing.Point(134, 11)
        Me.edDatordini.Name = "edDatordini"
        Me.edDatordini.NTSDbField = ""
        Me.edDatordini.NTSForzaVisZoom = False
        Me.edDatordini.NTSOldValue = ""
        Me.edDatordini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatordini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatordini.Properties.AutoHeight = False
        Me.edDatordini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatordini.Properties.MaxLength = 65536
        Me.edDatordini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatordini.Size = New System.Drawing.Size(83, 20)
        Me.edDatordini.TabIndex = 10
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.ImagePath = ""
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(3, 26)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.NTSContextMenu = Nothing
        Me.cmdOk.Size = New System.Drawing.Size(145, 24)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "&Conferma"
        '
        'pnRight
        '
        Me.pnRight.AllowDrop = True
        Me.pnRight.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnRight.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnRight.Appearance.Options.UseBackColor = True
        Me.pnRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRight.Controls.Add(Me.cmdAnnulla)
        Me.pnRight.Controls.Add(Me.cmdOk)
        Me.pnRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnRight.Location = New System.Drawing.Point(539, 386)
        Me.pnRight.Name = "pnRight"
        Me.pnRight.NTSActiveTrasparency = True
        Me.pnRight.Size = New System.Drawing.Size(151, 80)
        Me.pnRight.TabIndex = 12
        Me.pnRight.Text = "NtsPanel1"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.ImagePath = ""
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(3, 51)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(146, 24)
        Me.cmdAnnulla.TabIndex = 2
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'fmBottomLeft
        '
        Me.fmBottomLeft.AllowDrop = True
        Me.fmBottomLeft.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmBottomLeft.Appearance.Options.UseBackColor = True
        Me.fmBottomLeft.Controls.Add(Me.edNewNum)
        Me.fmBottomLeft.Controls.Add(Me.lbPrimoNum)
        Me.fmBottomLeft.Controls.Add(Me.lbNewMagazzino)
        Me.fmBottomLeft.Controls.Add(Me.lbMagazzinoLabel)
        Me.fmBottomLeft.Controls.Add(Me.edNewMagazzino)
        Me.fmBottomLeft.Controls.Add(Me.lbDesComm)
        Me.fmBottomLeft.Controls.Add(Me.lbNewStagione)
        Me.fmBottomLeft.Controls.Add(Me.lbCommessa)
        Me.fmBottomLeft.Controls.Add(Me.lbStagioneLabel)
        Me.fmBottomLeft.Controls.Add(Me.edCommessa)
        Me.fmBottomLeft.Controls.Add(Me.edNewStagione)
        Me.fmBottomLeft.Controls.Add(Me.lbAnnoTcLabel)
        Me.fmBottomLeft.Controls.Add(Me.edNewAnnoTc)
        Me.fmBottomLeft.Controls.Add(Me.pnOptionValuta)
        Me.fmBottomLeft.Controls.Add(Me.lbTesto1)
        Me.fmBottomLeft.Controls.Add(Me.edNewDatord)
        Me.fmBottomLeft.Controls.Add(Me.lbBarra2)
        Me.fmBottomLeft.Controls.Add(Me.edNewAnno)
        Me.fmBottomLeft.Controls.Add(Me.lbBarra1)
        Me.fmBottomLeft.Controls.Add(Me.edNewSerie)
        Me.fmBottomLeft.Controls.Add(Me.opDatiDiOrigine)
        Me.fmBottomLeft.Controls.Add(Me.opDatiImpostati)
        Me.fmBottomLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmBottomLeft.Location = New System.Drawing.Point(6, 162)
        Me.fmBottomLeft.Name = "fmBottomLeft"
        Me.fmBottomLeft.Size = New System.Drawing.Size(527, 298)
        Me.fmBottomLeft.TabIndex = 112
        Me.fmBottomLeft.Text = "Dati per generazione nuovi Impegni"
        '
        'lbNewMagazzino
        '
        Me.lbNewMagazzino.BackColor = System.Drawing.Color.Transparent
        Me.lbNewMagazzino.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbNewMagazzino.Location = New System.Drawing.Point(197, 158)
        Me.lbNewMagazzino.Name = "lbNewMagazzino"
        Me.lbNewMagazzino.NTSDbField = ""
        Me.lbNewMagazzino.Size = New System.Drawing.Size(318, 20)
        Me.lbNewMagazzino.TabIndex = 69
        Me.lbNewMagazzino.Tooltip = ""
        Me.lbNewMagazzino.UseMnemonic = False
        '
        'lbMagazzinoLabel
        '
        Me.lbMagazzinoLabel.AutoSize = True
        Me.lbMagazzinoLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbMagazzinoLabel.Location = New System.Drawing.Point(12, 141)
        Me.lbMagazzinoLabel.Name = "lbMagazzinoLabel"
        Me.lbMagazzinoLabel.NTSDbField = ""
        Me.lbMagazzinoLabel.Size = New System.Drawing.Size(380, 13)
        Me.lbMagazzinoLabel.TabIndex = 67
        Me.lbMagazzinoLabel.Text = "Magazzino (se inesistente associato al tipo Bolla/Fattura dell'offerta di origine)" & _
            ""
        Me.lbMagazzinoLabel.Tooltip = ""
        Me.lbMagazzinoLabel.UseMnemonic = False
        '
        'edNewMagazzino
        '
        Me.edNewMagazzino.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNewMagazzino.EditValue = "0"
        Me.edNewMagazzino.Location = New System.Drawing.Point(135, 158)
        Me.edNewMagazzino.Name = "edNewMagazzino"
        Me.edNewMagazzino.NTSDbField = ""
        Me.edNewMagazzino.NTSFormat = "0"
        Me.edNewMagazzino.NTSForzaVisZoom = False
        Me.edNewMagazzino.NTSOldValue = ""
        Me.edNewMagazzino.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNewMagazzino.Properties.Appearance.Options.UseBackColor = True
        Me.edNewMagazzino.Properties.Appearance.Options.UseTextOptions = True
        Me.edNewMagazzino.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNewMagazzino.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNewMagazzino.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNewMagazzino.Properties.AutoHeight = False
        Me.edNewMagazzino.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNewMagazzino.Properties.MaxLength = 9
        Me.edNewMagazzino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNewMagazzino.Size = New System.Drawing.Size(56, 20)
        Me.edNewMagazzino.TabIndex = 68
        '
        'lbNewStagione
        '
        Me.lbNewStagione.BackColor = System.Drawing.Color.Transparent
        Me.lbNewStagione.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbNewStagione.Location = New System.Drawing.Point(356, 115)
        Me.lbNewStagione.Name = "lbNewStagione"
        Me.lbNewStagione.NTSDbField = ""
        Me.lbNewStagione.Size = New System.Drawing.Size(158, 20)
        Me.lbNewStagione.TabIndex = 66
        Me.lbNewStagione.Tooltip = ""
        Me.lbNewStagione.UseMnemonic = False
        '
        'lbStagioneLabel
        '
        Me.lbStagioneLabel.AutoSize = True
        Me.lbStagioneLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbStagioneLabel.Location = New System.Drawing.Point(194, 118)
        Me.lbStagioneLabel.Name = "lbStagioneLabel"
        Me.lbStagioneLabel.NTSDbField = ""
        Me.lbStagioneLabel.Size = New System.Drawing.Size(49, 13)
        Me.lbStagioneLabel.TabIndex = 64
        Me.lbStagioneLabel.Text = "Stagione"
        Me.lbStagioneLabel.Tooltip = ""
        Me.lbStagioneLabel.UseMnemonic = False
        '
        'edNewStagione
        '
        Me.edNewStagione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNewStagione.EditValue = "0"
        Me.edNewStagione.Location = New System.Drawing.Point(294, 115)
        Me.edNewStagione.Name = "edNewStagione"
        Me.edNewStagione.NTSDbField = ""
        Me.edNewStagione.NTSFormat = "0"
        Me.edNewStagione.NTSForzaVisZoom = False
        Me.edNewStagione.NTSOldValue = ""
        Me.edNewStagione.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNewStagione.Properties.Appearance.Options.UseBackColor = True
        Me.edNewStagione.Properties.Appearance.Options.UseTextOptions = True
        Me.edNewStagione.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNewStagione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNewStagione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNewStagione.Properties.AutoHeight = False
        Me.edNewStagione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNewStagione.Properties.MaxLength = 9
        Me.edNewStagione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNewStagione.Size = New System.Drawing.Size(56, 20)
        Me.edNewStagione.TabIndex = 65
        '
        'lbAnnoTcLabel
        '
        Me.lbAnnoTcLabel.AutoSize = True
        Me.lbAnnoTcLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbAnnoTcLabel.Location = New System.Drawing.Point(12, 118)
        Me.lbAnnoTcLabel.Name = "lbAnnoTcLabel"
        Me.lbAnnoTcLabel.NTSDbField = ""
        Me.lbAnnoTcLabel.Size = New System.Drawing.Size(56, 13)
        Me.lbAnnoTcLabel.TabIndex = 62
        Me.lbAnnoTcLabel.Text = "Anno (TC)"
        Me.lbAnnoTcLabel.Tooltip = ""
        Me.lbAnnoTcLabel.UseMnemonic = False
        '
        'edNewAnnoTc
        '
        Me.edNewAnnoTc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNewAnnoTc.EditValue = "2008"
        Me.edNewAnnoTc.Location = New System.Drawing.Point(134, 115)
        Me.edNewAnnoTc.Name = "edNewAnnoTc"
        Me.edNewAnnoTc.NTSDbField = ""
        Me.edNewAnnoTc.NTSFormat = "0"
        Me.edNewAnnoTc.NTSForzaVisZoom = False
        Me.edNewAnnoTc.NTSOldValue = "2008"
        Me.edNewAnnoTc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNewAnnoTc.Properties.Appearance.Options.UseBackColor = True
        Me.edNewAnnoTc.Properties.Appearance.Options.UseTextOptions = True
        Me.edNewAnnoTc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNewAnnoTc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNewAnnoTc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNewAnnoTc.Properties.AutoHeight = False
        Me.edNewAnnoTc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNewAnnoTc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNewAnnoTc.Size = New System.Drawing.Size(56, 20)
        Me.edNewAnnoTc.TabIndex = 63
        '
        'pnOptionValuta
        '
        Me.pnOptionValuta.AllowDrop = True
        Me.pnOptionValuta.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnOptionValuta.Appearance.Options.UseBackColor = True
        Me.pnOptionValuta.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnOptionValuta.Controls.Add(Me.ckDeroga)
        Me.pnOptionValuta.Controls.Add(Me.opValuta1)
        Me.pnOptionValuta.Controls.Add(Me.opValuta0)
        Me.pnOptionValuta.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnOptionValuta.Location = New System.Drawing.Point(4, 231)
        Me.pnOptionValuta.Name = "pnOptionValuta"
        Me.pnOptionValuta.NTSActiveTrasparency = True
        Me.pnOptionValuta.Size = New System.Drawing.Size(516, 61)
        Me.pnOptionValuta.TabIndex = 61
        Me.pnOptionValuta.Text = "NtsPanel1"
        '
        'ckDeroga
        '
        Me.ckDeroga.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDeroga.EditValue = True
        Me.ckDeroga.Location = New System.Drawing.Point(63, 40)
        Me.ckDeroga.Name = "ckDeroga"
        Me.ckDeroga.NTSCheckValue = "S"
        Me.ckDeroga.NTSUnCheckValue = "N"
        Me.ckDeroga.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDeroga.Properties.Appearance.Options.UseBackColor = True
        Me.ckDeroga.Properties.AutoHeight = False
        Me.ckDeroga.Properties.Caption = "In deroga verrà considerato il cambio più vicino a tale data."
        Me.ckDeroga.Size = New System.Drawing.Size(313, 19)
        Me.ckDeroga.TabIndex = 63
        '
        'opValuta1
        '
        Me.opValuta1.Cursor = System.Windows.Forms.Cursors.Default
        Me.opValuta1.EditValue = True
        Me.opValuta1.Location = New System.Drawing.Point(46, 22)
        Me.opValuta1.Name = "opValuta1"
        Me.opValuta1.NTSCheckValue = "S"
        Me.opValuta1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opValuta1.Properties.Appearance.Options.UseBackColor = True
        Me.opValuta1.Properties.AutoHeight = False
        Me.opValuta1.Properties.Caption = "Determina il cambio alla data di elaborazione."
        Me.opValuta1.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opValuta1.Size = New System.Drawing.Size(242, 19)
        Me.opValuta1.TabIndex = 62
        '
        'opValuta0
        '
        Me.opValuta0.Cursor = System.Windows.Forms.Cursors.Default
        Me.opValuta0.Location = New System.Drawing.Point(46, 4)
        Me.opValuta0.Name = "opValuta0"
        Me.opValuta0.NTSCheckValue = "S"
        Me.opValuta0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opValuta0.Properties.Appearance.Options.UseBackColor = True
        Me.opValuta0.Properties.AutoHeight = False
        Me.opValuta0.Properties.Caption = "Usa il cambio della proposta dell'Offerta"
        Me.opValuta0.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opValuta0.Size = New System.Drawing.Size(218, 19)
        Me.opValuta0.TabIndex = 61
        '
        'lbTesto1
        '
        Me.lbTesto1.AutoSize = True
        Me.lbTesto1.BackColor = System.Drawing.Color.Transparent
        Me.lbTesto1.Location = New System.Drawing.Point(11, 215)
        Me.lbTesto1.Name = "lbTesto1"
        Me.lbTesto1.NTSDbField = ""
        Me.lbTesto1.Size = New System.Drawing.Size(424, 13)
        Me.lbTesto1.TabIndex = 57
        Me.lbTesto1.Text = "Eventuali Impegni in valuta avranno un cambio specificato da una delle seguenti sc" & _
            "elte."
        Me.lbTesto1.Tooltip = ""
        Me.lbTesto1.UseMnemonic = False
        '
        'edNewDatord
        '
        Me.edNewDatord.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNewDatord.EditValue = "01/01/1900"
        Me.edNewDatord.Location = New System.Drawing.Point(424, 60)
        Me.edNewDatord.Name = "edNewDatord"
        Me.edNewDatord.NTSDbField = ""
        Me.edNewDatord.NTSForzaVisZoom = False
        Me.edNewDatord.NTSOldValue = ""
        Me.edNewDatord.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNewDatord.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNewDatord.Properties.AutoHeight = False
        Me.edNewDatord.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNewDatord.Properties.MaxLength = 65536
        Me.edNewDatord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNewDatord.Size = New System.Drawing.Size(90, 20)
        Me.edNewDatord.TabIndex = 56
        '
        'lbBarra2
        '
        Me.lbBarra2.AutoSize = True
        Me.lbBarra2.BackColor = System.Drawing.Color.Transparent
        Me.lbBarra2.Location = New System.Drawing.Point(407, 63)
        Me.lbBarra2.Name = "lbBarra2"
        Me.lbBarra2.NTSDbField = ""
        Me.lbBarra2.Size = New System.Drawing.Size(11, 13)
        Me.lbBarra2.TabIndex = 55
        Me.lbBarra2.Text = "/"
        Me.lbBarra2.Tooltip = ""
        Me.lbBarra2.UseMnemonic = False
        '
        'edNewAnno
        '
        Me.edNewAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNewAnno.EditValue = "0"
        Me.edNewAnno.Location = New System.Drawing.Point(277, 60)
        Me.edNewAnno.Name = "edNewAnno"
        Me.edNewAnno.NTSDbField = ""
        Me.edNewAnno.NTSFormat = "0"
        Me.edNewAnno.NTSForzaVisZoom = False
        Me.edNewAnno.NTSOldValue = ""
        Me.edNewAnno.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNewAnno.Properties.Appearance.Options.UseBackColor = True
        Me.edNewAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edNewAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNewAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNewAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNewAnno.Properties.AutoHeight = False
        Me.edNewAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNewAnno.Properties.MaxLength = 9
        Me.edNewAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNewAnno.Size = New System.Drawing.Size(56, 20)
        Me.edNewAnno.TabIndex = 54
        '
        'lbBarra1
        '
        Me.lbBarra1.AutoSize = True
        Me.lbBarra1.BackColor = System.Drawing.Color.Transparent
        Me.lbBarra1.Location = New System.Drawing.Point(339, 63)
        Me.lbBarra1.Name = "lbBarra1"
        Me.lbBarra1.NTSDbField = ""
        Me.lbBarra1.Size = New System.Drawing.Size(11, 13)
        Me.lbBarra1.TabIndex = 53
        Me.lbBarra1.Text = "/"
        Me.lbBarra1.Tooltip = ""
        Me.lbBarra1.UseMnemonic = False
        '
        'edNewSerie
        '
        Me.edNewSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNewSerie.EditValue = " "
        Me.edNewSerie.Location = New System.Drawing.Point(356, 60)
        Me.edNewSerie.Name = "edNewSerie"
        Me.edNewSerie.NTSDbField = ""
        Me.edNewSerie.NTSForzaVisZoom = False
        Me.edNewSerie.NTSOldValue = " "
        Me.edNewSerie.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNewSerie.Properties.Appearance.Options.UseBackColor = True
        Me.edNewSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNewSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNewSerie.Properties.AutoHeight = False
        Me.edNewSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNewSerie.Properties.MaxLength = 1
        Me.edNewSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNewSerie.Size = New System.Drawing.Size(45, 20)
        Me.edNewSerie.TabIndex = 4
        '
        'opDatiDiOrigine
        '
        Me.opDatiDiOrigine.Cursor = System.Windows.Forms.Cursors.Default
        Me.opDatiDiOrigine.Location = New System.Drawing.Point(15, 32)
        Me.opDatiDiOrigine.Name = "opDatiDiOrigine"
        Me.opDatiDiOrigine.NTSCheckValue = "S"
        Me.opDatiDiOrigine.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opDatiDiOrigine.Properties.Appearance.Options.UseBackColor = True
        Me.opDatiDiOrigine.Properties.AutoHeight = False
        Me.opDatiDiOrigine.Properties.Caption = "Utilizza Anno/Serie/Data dell'Offerta di origine"
        Me.opDatiDiOrigine.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opDatiDiOrigine.Size = New System.Drawing.Size(247, 19)
        Me.opDatiDiOrigine.TabIndex = 3
        '
        'opDatiImpostati
        '
        Me.opDatiImpostati.Cursor = System.Windows.Forms.Cursors.Default
        Me.opDatiImpostati.EditValue = True
        Me.opDatiImpostati.Location = New System.Drawing.Point(15, 61)
        Me.opDatiImpostati.Name = "opDatiImpostati"
        Me.opDatiImpostati.NTSCheckValue = "S"
        Me.opDatiImpostati.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opDatiImpostati.Properties.Appearance.Options.UseBackColor = True
        Me.opDatiImpostati.Properties.AutoHeight = False
        Me.opDatiImpostati.Properties.Caption = "Imposta Anno/Serie/Data sui nuovi Impegni"
        Me.opDatiImpostati.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opDatiImpostati.Size = New System.Drawing.Size(240, 19)
        Me.opDatiImpostati.TabIndex = 2
        '
        'lbPrimoNum
        '
        Me.lbPrimoNum.AutoSize = True
        Me.lbPrimoNum.BackColor = System.Drawing.Color.Transparent
        Me.lbPrimoNum.Location = New System.Drawing.Point(178, 87)
        Me.lbPrimoNum.Name = "lbPrimoNum"
        Me.lbPrimoNum.NTSDbField = ""
        Me.lbPrimoNum.Size = New System.Drawing.Size(245, 13)
        Me.lbPrimoNum.TabIndex = 70
        Me.lbPrimoNum.Text = "numero primo impegno (0 = preso dai progressivi)"
        Me.lbPrimoNum.Tooltip = ""
        Me.lbPrimoNum.UseMnemonic = False
        '
        'edNewNum
        '
        Me.edNewNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNewNum.EditValue = "0"
        Me.edNewNum.Location = New System.Drawing.Point(424, 84)
        Me.edNewNum.Name = "edNewNum"
        Me.edNewNum.NTSDbField = ""
        Me.edNewNum.NTSFormat = "0"
        Me.edNewNum.NTSForzaVisZoom = False
        Me.edNewNum.NTSOldValue = ""
        Me.edNewNum.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNewNum.Properties.Appearance.Options.UseBackColor = True
        Me.edNewNum.Properties.Appearance.Options.UseTextOptions = True
        Me.edNewNum.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNewNum.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNewNum.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNewNum.Properties.AutoHeight = False
        Me.edNewNum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNewNum.Properties.MaxLength = 9
        Me.edNewNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNewNum.Size = New System.Drawing.Size(90, 20)
        Me.edNewNum.TabIndex = 71
        '
        'edCommessa
        '
        Me.edCommessa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCommessa.EditValue = "0"
        Me.edCommessa.Location = New System.Drawing.Point(92, 184)
        Me.edCommessa.Name = "edCommessa"
        Me.edCommessa.NTSDbField = ""
        Me.edCommessa.NTSFormat = "0"
        Me.edCommessa.NTSForzaVisZoom = False
        Me.edCommessa.NTSOldValue = ""
        Me.edCommessa.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edCommessa.Properties.Appearance.Options.UseBackColor = True
        Me.edCommessa.Properties.Appearance.Options.UseTextOptions = True
        Me.edCommessa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCommessa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCommessa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCommessa.Properties.AutoHeight = False
        Me.edCommessa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCommessa.Properties.MaxLength = 9
        Me.edCommessa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCommessa.Size = New System.Drawing.Size(99, 20)
        Me.edCommessa.TabIndex = 65
        '
        'lbCommessa
        '
        Me.lbCommessa.AutoSize = True
        Me.lbCommessa.BackColor = System.Drawing.Color.Transparent
        Me.lbCommessa.Location = New System.Drawing.Point(12, 187)
        Me.lbCommessa.Name = "lbCommessa"
        Me.lbCommessa.NTSDbField = ""
        Me.lbCommessa.Size = New System.Drawing.Size(58, 13)
        Me.lbCommessa.TabIndex = 64
        Me.lbCommessa.Text = "Commessa"
        Me.lbCommessa.Tooltip = ""
        Me.lbCommessa.UseMnemonic = False
        '
        'lbDesComm
        '
        Me.lbDesComm.BackColor = System.Drawing.Color.Transparent
        Me.lbDesComm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesComm.Location = New System.Drawing.Point(197, 184)
        Me.lbDesComm.Name = "lbDesComm"
        Me.lbDesComm.NTSDbField = ""
        Me.lbDesComm.Size = New System.Drawing.Size(317, 20)
        Me.lbDesComm.TabIndex = 66
        Me.lbDesComm.Tooltip = ""
        Me.lbDesComm.UseMnemonic = False
        '
        'FRMCRSOFF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(696, 472)
        Me.Controls.Add(Me.fmBottomLeft)
        Me.Controls.Add(Me.pnRight)
        Me.Controls.Add(Me.pnTopLeft)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMCRSOFF"
        Me.Text = "SELEZIONE OFFERTE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTopLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTopLeft.ResumeLayout(False)
        Me.pnTopLeft.PerformLayout()
        CType(Me.edRevis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodmast.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodagen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatrilafin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatrilaini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatordfin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodlead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatordini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRight.ResumeLayout(False)
        CType(Me.fmBottomLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmBottomLeft.ResumeLayout(False)
        Me.fmBottomLeft.PerformLayout()
        CType(Me.edNewMagazzino.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNewStagione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNewAnnoTc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnOptionValuta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnOptionValuta.ResumeLayout(False)
        Me.pnOptionValuta.PerformLayout()
        CType(Me.ckDeroga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opValuta1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opValuta0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNewDatord.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNewAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNewSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opDatiDiOrigine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opDatiImpostati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNewNum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCommessa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
