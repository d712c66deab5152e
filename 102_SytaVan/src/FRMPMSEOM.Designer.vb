Partial Class FRMPMSEOM
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents edDatregini As SytaVan.NTSTextBoxData
    Public WithEvents edDatregfin As SytaVan.NTSTextBoxData
    Public WithEvents edComme As SytaVan.NTSTextBoxNum
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents lbDatreg As SytaVan.NTSLabel
    Public WithEvents edDatreg As SytaVan.NTSTextBoxData
    Public WithEvents edEscomp As SytaVan.NTSTextBoxNum
    Public WithEvents lbEscomp As SytaVan.NTSLabel
    Public WithEvents lbDatregini As SytaVan.NTSLabel
    Public WithEvents lbDatregfin As SytaVan.NTSLabel
    Public WithEvents lbNumdoc As SytaVan.NTSLabel
    Public WithEvents edNumdoc As SytaVan.NTSTextBoxNum
    Public WithEvents lbAlfdoc As SytaVan.NTSLabel
    Public WithEvents edAlfdoc As SytaVan.NTSTextBoxStr
    Public WithEvents edCodcope As SytaVan.NTSTextBoxNum
    Public WithEvents lbCodcope As SytaVan.NTSLabel
    Public WithEvents lbComme As SytaVan.NTSLabel
    Public WithEvents lbXxComme As SytaVan.NTSLabel
    Public WithEvents lbXxCodcope As SytaVan.NTSLabel
    Public WithEvents ckDatafineprevista As SytaVan.NTSCheckBox
    Public WithEvents edDadatafineprevista As SytaVan.NTSTextBoxData
    Public WithEvents lbDadatafineprevista As SytaVan.NTSLabel
    Public WithEvents edAdatafineprevista As SytaVan.NTSTextBoxData
    Public WithEvents lbAdatafineprevista As SytaVan.NTSLabel
    Public WithEvents edAdatafineprogrammata As SytaVan.NTSTextBoxData
    Public WithEvents lbAdatafineprogrammata As SytaVan.NTSLabel
    Public WithEvents edDadatafineprogrammata As SytaVan.NTSTextBoxData
    Public WithEvents lbDadatafineprogrammata As SytaVan.NTSLabel
    Public WithEvents ckDatafineprogrammata As SytaVan.NTSCheckBox
    Public WithEvents fmAttività As SytaVan.NTSGroupBox
    Public WithEvents ckPreventivi As SytaVan.NTSCheckBox
    Public WithEvents ckRilasciati As SytaVan.NTSCheckBox

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponent()
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.lbDatreg = New SytaVan.NTSLabel
        Me.edDatreg = New SytaVan.NTSTextBoxData
        Me.edEscomp = New SytaVan.NTSTextBoxNum
        Me.lbEscomp = New SytaVan.NTSLabel
        Me.lbDatregini = New SytaVan.NTSLabel
        Me.lbDatregfin = New SytaVan.NTSLabel
        Me.lbNumdoc = New SytaVan.NTSLabel
        Me.edNumdoc = New SytaVan.NTSTextBoxNum
        Me.lbAlfdoc = New SytaVan.NTSLabel
        Me.edAlfdoc = New SytaVan.NTSTextBoxStr
        Me.edCodcope = New SytaVan.NTSTextBoxNum
        Me.lbCodcope = New SytaVan.NTSLabel
        Me.lbComme = New SytaVan.NTSLabel
        Me.lbXxComme = New SytaVan.NTSLabel
        Me.lbXxCodcope = New SytaVan.NTSLabel
        Me.ckDatafineprevista = New SytaVan.NTSCheckBox
        Me.edDadatafineprevista = New SytaVan.NTSTextBoxData
        Me.lbDadatafineprevista = New SytaVan.NTSLabel
        Me.edAdatafineprevista = New SytaVan.NTSTextBoxData
        Me.lbAdatafineprevista = New SytaVan.NTSLabel
        Me.edAdatafineprogrammata = New SytaVan.NTSTextBoxData
        Me.lbAdatafineprogrammata = New SytaVan.NTSLabel
        Me.edDadatafineprogrammata = New SytaVan.NTSTextBoxData
        Me.lbDadatafineprogrammata = New SytaVan.NTSLabel
        Me.ckDatafineprogrammata = New SytaVan.NTSCheckBox
        Me.fmAttività = New SytaVan.NTSGroupBox
        Me.ckPreventivi = New SytaVan.NTSCheckBox
        Me.ckRilasciati = New SytaVan.NTSCheckBox
        Me.edDatregini = New SytaVan.NTSTextBoxData
        Me.edDatregfin = New SytaVan.NTSTextBoxData
        Me.edComme = New SytaVan.NTSTextBoxNum
        CType(Me.edDatreg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEscomp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumdoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAlfdoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodcope.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDatafineprevista.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDadatafineprevista.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAdatafineprevista.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAdatafineprogrammata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDadatafineprogrammata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDatafineprogrammata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmAttività, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmAttività.SuspendLayout()
        CType(Me.ckPreventivi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRilasciati.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatregini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatregfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edComme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(560, 49)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(116, 23)
        Me.cmdAnnulla.TabIndex = 5
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(560, 24)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(116, 23)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "Conferma"
        '
        'lbDatreg
        '
        Me.lbDatreg.AutoSize = True
        Me.lbDatreg.BackColor = System.Drawing.Color.Transparent
        Me.lbDatreg.Location = New System.Drawing.Point(12, 9)
        Me.lbDatreg.Name = "lbDatreg"
        Me.lbDatreg.NTSDbField = ""
        Me.lbDatreg.Size = New System.Drawing.Size(95, 13)
        Me.lbDatreg.TabIndex = 6
        Me.lbDatreg.Text = "Data registrazione"
        Me.lbDatreg.Tooltip = ""
        Me.lbDatreg.UseMnemonic = False
        '
        'edDatreg
        '
        Me.edDatreg.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatreg.Location = New System.Drawing.Point(146, 6)
        Me.edDatreg.Name = "edDatreg"
        Me.edDatreg.NTSDbField = ""
        Me.edDatreg.NTSForzaVisZoom = False
        Me.edDatreg.NTSOldValue = ""
        Me.edDatreg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatreg.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatreg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatreg.Properties.MaxLength = 65536
        Me.edDatreg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatreg.Size = New System.Drawing.Size(101, 20)
        Me.edDatreg.TabIndex = 7
        '
        'edEscomp
        '
        Me.edEscomp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEscomp.Location = New System.Drawing.Point(394, 6)
        Me.edEscomp.Name = "edEscomp"
        Me.edEscomp.NTSDbField = ""
        Me.edEscomp.NTSFormat = "0"
        Me.edEscomp.NTSForzaVisZoom = False
        Me.edEscomp.NTSOldValue = ""
        Me.edEscomp.Properties.Appearance.Options.UseTextOptions = True
        Me.edEscomp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEscomp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEscomp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEscomp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEscomp.Properties.MaxLength = 65536
        Me.edEscomp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEscomp.Size = New System.Drawing.Size(82, 20)
        Me.edEscomp.TabIndex = 8
        '
        'lbEscomp
        '
        Me.lbEscomp.AutoSize = True
        Me.lbEscomp.BackColor = System.Drawing.Color.Transparent
        Me.lbEscomp.Location = New System.Drawing.Point(276, 9)
        Me.lbEscomp.Name = "lbEscomp"
        Me.lbEscomp.NTSDbField = ""
        Me.lbEscomp.Size = New System.Drawing.Size(80, 13)
        Me.lbEscomp.TabIndex = 9
        Me.lbEscomp.Text = "Eserc. di comp."
        Me.lbEscomp.Tooltip = ""
        Me.lbEscomp.UseMnemonic = False
        '
        'lbDatregini
        '
        Me.lbDatregini.AutoSize = True
        Me.lbDatregini.BackColor = System.Drawing.Color.Transparent
        Me.lbDatregini.Location = New System.Drawing.Point(12, 34)
        Me.lbDatregini.Name = "lbDatregini"
        Me.lbDatregini.NTSDbField = ""
        Me.lbDatregini.Size = New System.Drawing.Size(116, 13)
        Me.lbDatregini.TabIndex = 11
        Me.lbDatregini.Text = "Dalla registrazione del:"
        Me.lbDatregini.Tooltip = ""
        Me.lbDatregini.UseMnemonic = False
        '
        'lbDatregfin
        '
        Me.lbDatregfin.AutoSize = True
        Me.lbDatregfin.BackColor = System.Drawing.Color.Transparent
        Me.lbDatregfin.Location = New System.Drawing.Point(276, 35)
        Me.lbDatregfin.Name = "lbDatregfin"
        Me.lbDatregfin.NTSDbField = ""
        Me.lbDatregfin.Size = New System.Drawing.Size(109, 13)
        Me.lbDatregfin.TabIndex = 13
        Me.lbDatregfin.Text = "alla registrazione del:"
        Me.lbDatregfin.Tooltip = ""
        Me.lbDatregfin.UseMnemonic = False
        '
        'lbNumdoc
        '
        Me.lbNumdoc.AutoSize = True
        Me.lbNumdoc.BackColor = System.Drawing.Color.Transparent
        Me.lbNumdoc.Location = New System.Drawing.Point(12, 60)
        Me.lbNumdoc.Name = "lbNumdoc"
        Me.lbNumdoc.NTSDbField = ""
        Me.lbNumdoc.Size = New System.Drawing.Size(128, 13)
        Me.lbNumdoc.TabIndex = 15
        Me.lbNumdoc.Text = "Numero/Serie documento"
        Me.lbNumdoc.Tooltip = ""
        Me.lbNumdoc.UseMnemonic = False
        '
        'edNumdoc
        '
        Me.edNumdoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumdoc.Location = New System.Drawing.Point(146, 58)
        Me.edNumdoc.Name = "edNumdoc"
        Me.edNumdoc.NTSDbField = ""
        Me.edNumdoc.NTSFormat = "0"
        Me.edNumdoc.NTSForzaVisZoom = False
        Me.edNumdoc.NTSOldValue = ""
        Me.edNumdoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumdoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumdoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumdoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumdoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumdoc.Properties.MaxLength = 65536
        Me.edNumdoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumdoc.Size = New System.Drawing.Size(71, 20)
        Me.edNumdoc.TabIndex = 14
        '
        'lbAlfdoc
        '
        Me.lbAlfdoc.AutoSize = True
        Me.lbAlfdoc.BackColor = System.Drawing.Color.Transparent
        Me.lbAlfdoc.Location = New System.Drawing.Point(223, 61)
        Me.lbAlfdoc.Name = "lbAlfdoc"
        Me.lbAlfdoc.NTSDbField = ""
        Me.lbAlfdoc.Size = New System.Drawing.Size(11, 13)
        Me.lbAlfdoc.TabIndex = 16
        Me.lbAlfdoc.Text = "/"
        Me.lbAlfdoc.Tooltip = ""
        Me.lbAlfdoc.UseMnemonic = False
        '
        'edAlfdoc
        '
        Me.edAlfdoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAlfdoc.Location = New System.Drawing.Point(239, 58)
        Me.edAlfdoc.Name = "edAlfdoc"
        Me.edAlfdoc.NTSDbField = ""
        Me.edAlfdoc.NTSForzaVisZoom = False
        Me.edAlfdoc.NTSOldValue = ""
        Me.edAlfdoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAlfdoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAlfdoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAlfdoc.Properties.MaxLength = 65536
        Me.edAlfdoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAlfdoc.Size = New System.Drawing.Size(45, 20)
        Me.edAlfdoc.TabIndex = 17
        '
        'edCodcope
        '
        Me.edCodcope.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodcope.Location = New System.Drawing.Point(147, 110)
        Me.edCodcope.Name = "edCodcope"
        Me.edCodcope.NTSDbField = ""
        Me.edCodcope.NTSFormat = "0"
        Me.edCodcope.NTSForzaVisZoom = False
        Me.edCodcope.NTSOldValue = ""
        Me.edCodcope.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodcope.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodcope.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodcope.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodcope.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodcope.Properties.MaxLength = 65536
        Me.edCodcope.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodcope.Size = New System.Drawing.Size(100, 20)
        Me.edCodcope.TabIndex = 19
        '
        'lbCodcope
        '
        Me.lbCodcope.AutoSize = True
        Me.lbCodcope.BackColor = System.Drawing.Color.Transparent
        Me.lbCodcope.Location = New System.Drawing.Point(12, 112)
        Me.lbCodcope.Name = "lbCodcope"
        Me.lbCodcope.NTSDbField = ""
        Me.lbCodcope.Size = New System.Drawing.Size(78, 13)
        Me.lbCodcope.TabIndex = 21
        Me.lbCodcope.Text = "Codice operaio"
        Me.lbCodcope.Tooltip = ""
        Me.lbCodcope.UseMnemonic = False
        '
        'lbComme
        '
        Me.lbComme.AutoSize = True
        Me.lbComme.BackColor = System.Drawing.Color.Transparent
        Me.lbComme.Location = New System.Drawing.Point(12, 87)
        Me.lbComme.Name = "lbComme"
        Me.lbComme.NTSDbField = ""
        Me.lbComme.Size = New System.Drawing.Size(91, 13)
        Me.lbComme.TabIndex = 20
        Me.lbComme.Text = "Codice commessa"
        Me.lbComme.Tooltip = ""
        Me.lbComme.UseMnemonic = False
        '
        'lbXxComme
        '
        Me.lbXxComme.BackColor = System.Drawing.Color.Transparent
        Me.lbXxComme.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXxComme.Location = New System.Drawing.Point(253, 84)
        Me.lbXxComme.Name = "lbXxComme"
        Me.lbXxComme.NTSDbField = ""
        Me.lbXxComme.Size = New System.Drawing.Size(279, 20)
        Me.lbXxComme.TabIndex = 22
        Me.lbXxComme.Tooltip = ""
        Me.lbXxComme.UseMnemonic = False
        '
        'lbXxCodcope
        '
        Me.lbXxCodcope.BackColor = System.Drawing.Color.Transparent
        Me.lbXxCodcope.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXxCodcope.Location = New System.Drawing.Point(253, 110)
        Me.lbXxCodcope.Name = "lbXxCodcope"
        Me.lbXxCodcope.NTSDbField = ""
        Me.lbXxCodcope.Size = New System.Drawing.Size(279, 20)
        Me.lbXxCodcope.TabIndex = 23
        Me.lbXxCodcope.Tooltip = ""
        Me.lbXxCodcope.UseMnemonic = False
        '
        'ckDatafineprevista
        '
        Me.ckDatafineprevista.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDatafineprevista.Location = New System.Drawing.Point(15, 138)
        Me.ckDatafineprevista.Name = "ckDatafineprevista"
        Me.ckDatafineprevista.NTSCheckValue = "S"
        Me.ckDatafineprevista.NTSUnCheckValue = "N"
        Me.ckDatafineprevista.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDatafineprevista.Properties.Appearance.Options.UseBackColor = True
        Me.ckDatafineprevista.Properties.Caption = "Filtra per data fine prevista"
        Me.ckDatafineprevista.Size = New System.Drawing.Size(159, 19)
        Me.ckDatafineprevista.TabIndex = 24
        '
        'edDadatafineprevista
        '
        Me.edDadatafineprevista.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDadatafineprevista.Location = New System.Drawing.Point(146, 160)
        Me.edDadatafineprevista.Name = "edDadatafineprevista"
        Me.edDadatafineprevista.NTSDbField = ""
        Me.edDadatafineprevista.NTSForzaVisZoom = False
        Me.edDadatafineprevista.NTSOldValue = ""
        Me.edDadatafineprevista.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDadatafineprevista.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDadatafineprevista.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDadatafineprevista.Properties.MaxLength = 65536
        Me.edDadatafineprevista.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDadatafineprevista.Size = New System.Drawing.Size(101, 20)
        Me.edDadatafineprevista.TabIndex = 26
        '
        'lbDadatafineprevista
        '
        Me.lbDadatafineprevista.AutoSize = True
        Me.lbDadatafineprevista.BackColor = System.Drawing.Color.Transparent
        Me.lbDadatafineprevista.Location = New System.Drawing.Point(12, 163)
        Me.lbDadatafineprevista.Name = "lbDadatafineprevista"
        Me.lbDadatafineprevista.NTSDbField = ""
        Me.lbDadatafineprevista.Size = New System.Drawing.Size(112, 13)
        Me.lbDadatafineprevista.TabIndex = 25
        Me.lbDadatafineprevista.Text = "Da data fine prevista:"
        Me.lbDadatafineprevista.Tooltip = ""
        Me.lbDadatafineprevista.UseMnemonic = False
        '
        'edAdatafineprevista
        '
        Me.edAdatafineprevista.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAdatafineprevista.Location = New System.Drawing.Point(394, 160)
        Me.edAdatafineprevista.Name = "edAdatafineprevista"
        Me.edAdatafineprevista.NTSDbField = ""
        Me.edAdatafineprevista.NTSForzaVisZoom = False
        Me.edAdatafineprevista.NTSOldValue = ""
        Me.edAdatafineprevista.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAdatafineprevista.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAdatafineprevista.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAdatafineprevista.Properties.MaxLength = 65536
        Me.edAdatafineprevista.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAdatafineprevista.Size = New System.Drawing.Size(101, 20)
        Me.edAdatafineprevista.TabIndex = 28
        '
        'lbAdatafineprevista
        '
        Me.lbAdatafineprevista.AutoSize = True
        Me.lbAdatafineprevista.BackColor = System.Drawing.Color.Transparent
        Me.lbAdatafineprevista.Location = New System.Drawing.Point(270, 163)
        Me.lbAdatafineprevista.Name = "lbAdatafineprevista"
        Me.lbAdatafineprevista.NTSDbField = ""
        Me.lbAdatafineprevista.Size = New System.Drawing.Size(105, 13)
        Me.lbAdatafineprevista.TabIndex = 27
        Me.lbAdatafineprevista.Text = "a data fine prevista:"
        Me.lbAdatafineprevista.Tooltip = ""
        Me.lbAdatafineprevista.UseMnemonic = False
        '
        'edAdatafineprogrammata
        '
        Me.edAdatafineprogrammata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAdatafineprogrammata.Location = New System.Drawing.Point(394, 210)
        Me.edAdatafineprogrammata.Name = "edAdatafineprogrammata"
        Me.edAdatafineprogrammata.NTSDbField = ""
        Me.edAdatafineprogrammata.NTSForzaVisZoom = False
        Me.edAdatafineprogrammata.NTSOldValue = ""
        Me.edAdatafineprogrammata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAdatafineprogrammata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAdatafineprogrammata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAdatafineprogrammata.Properties.MaxLength = 65536
        Me.edAdatafineprogrammata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAdatafineprogrammata.Size = New System.Drawing.Size(101, 20)
        Me.edAdatafineprogrammata.TabIndex = 33
        '
        'lbAdatafineprogrammata
        '
        Me.lbAdatafineprogrammata.AutoSize = True
        Me.lbAdatafineprogrammata.BackColor = System.Drawing.Color.Transparent
        Me.lbAdatafineprogrammata.Location = New System.Drawing.Point(270, 213)
        Me.lbAdatafineprogrammata.Name = "lbAdatafineprogrammata"
        Me.lbAdatafineprogrammata.NTSDbField = ""
        Me.lbAdatafineprogrammata.Size = New System.Drawing.Size(118, 13)
        Me.lbAdatafineprogrammata.TabIndex = 32
        Me.lbAdatafineprogrammata.Text = "a data fine programm.:"
        Me.lbAdatafineprogrammata.Tooltip = ""
        Me.lbAdatafineprogrammata.UseMnemonic = False
        '
        'edDadatafineprogrammata
        '
        Me.edDadatafineprogrammata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDadatafineprogrammata.Location = New System.Drawing.Point(146, 210)
        Me.edDadatafineprogrammata.Name = "edDadatafineprogrammata"
        Me.edDadatafineprogrammata.NTSDbField = ""
        Me.edDadatafineprogrammata.NTSForzaVisZoom = False
        Me.edDadatafineprogrammata.NTSOldValue = ""
        Me.edDadatafineprogrammata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDadatafineprogrammata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDadatafineprogrammata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDadatafineprogrammata.Properties.MaxLength = 65536
        Me.edDadatafineprogrammata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDadatafineprogrammata.Size = New System.Drawing.Size(101, 20)
        Me.edDadatafineprogrammata.TabIndex = 31
        '
        'lbDadatafineprogrammata
        '
        Me.lbDadatafineprogrammata.AutoSize = True
        Me.lbDadatafineprogrammata.BackColor = System.Drawing.Color.Transparent
        Me.lbDadatafineprogrammata.Location = New System.Drawing.Point(12, 213)
        Me.lbDadatafineprogrammata.Name = "lbDadatafineprogrammata"
        Me.lbDadatafineprogrammata.NTSDbField = ""
        Me.lbDadatafineprogrammata.Size = New System.Drawing.Size(125, 13)
        Me.lbDadatafineprogrammata.TabIndex = 30
        Me.lbDadatafineprogrammata.Text = "Da data fine programm.:"
        Me.lbDadatafineprogrammata.Tooltip = ""
        Me.lbDadatafineprogrammata.UseMnemonic = False
        '
        'ckDatafineprogrammata
        '
        Me.ckDatafineprogrammata.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDatafineprogrammata.Location = New System.Drawing.Point(15, 188)
        Me.ckDatafineprogrammata.Name = "ckDatafineprogrammata"
        Me.ckDatafineprogrammata.NTSCheckValue = "S"
        Me.ckDatafineprogrammata.NTSUnCheckValue = "N"
        Me.ckDatafineprogrammata.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDatafineprogrammata.Properties.Appearance.Options.UseBackColor = True
        Me.ckDatafineprogrammata.Properties.Caption = "Filtra per data fine programmata"
        Me.ckDatafineprogrammata.Size = New System.Drawing.Size(186, 19)
        Me.ckDatafineprogrammata.TabIndex = 29
        '
        'fmAttività
        '
        Me.fmAttività.AllowDrop = True
        Me.fmAttività.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmAttività.Appearance.Options.UseBackColor = True
        Me.fmAttività.Controls.Add(Me.ckPreventivi)
        Me.fmAttività.Controls.Add(Me.ckRilasciati)
        Me.fmAttività.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmAttività.Location = New System.Drawing.Point(516, 149)
        Me.fmAttività.Name = "fmAttività"
        Me.fmAttività.Size = New System.Drawing.Size(159, 80)
        Me.fmAttività.TabIndex = 34
        Me.fmAttività.Text = "Filtra attività:"
        '
        'ckPreventivi
        '
        Me.ckPreventivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPreventivi.Location = New System.Drawing.Point(5, 49)
        Me.ckPreventivi.Name = "ckPreventivi"
        Me.ckPreventivi.NTSCheckValue = "S"
        Me.ckPreventivi.NTSUnCheckValue = "N"
        Me.ckPreventivi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPreventivi.Properties.Appearance.Options.UseBackColor = True
        Me.ckPreventivi.Properties.Caption = "Solo di prev. approvati"
        Me.ckPreventivi.Size = New System.Drawing.Size(137, 19)
        Me.ckPreventivi.TabIndex = 1
        '
        'ckRilasciati
        '
        Me.ckRilasciati.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckRilasciati.Location = New System.Drawing.Point(5, 24)
        Me.ckRilasciati.Name = "ckRilasciati"
        Me.ckRilasciati.NTSCheckValue = "S"
        Me.ckRilasciati.NTSUnCheckValue = "N"
        Me.ckRilasciati.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRilasciati.Properties.Appearance.Options.UseBackColor = True
        Me.ckRilasciati.Properties.Caption = "Solo rilasciate"
        Me.ckRilasciati.Size = New System.Drawing.Size(96, 19)
        Me.ckRilasciati.TabIndex = 0
        '
        'edDatregini
        '
        Me.edDatregini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatregini.Location = New System.Drawing.Point(146, 32)
        Me.edDatregini.Name = "edDatregini"
        Me.edDatregini.NTSDbField = ""
        Me.edDatregini.NTSForzaVisZoom = False
        Me.edDatregini.NTSOldValue = ""
        Me.edDatregini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatregini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatregini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatregini.Properties.MaxLength = 65536
        Me.edDatregini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatregini.Size = New System.Drawing.Size(101, 20)
        Me.edDatregini.TabIndex = 35
        '
        'edDatregfin
        '
        Me.edDatregfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatregfin.Location = New System.Drawing.Point(394, 32)
        Me.edDatregfin.Name = "edDatregfin"
        Me.edDatregfin.NTSDbField = ""
        Me.edDatregfin.NTSForzaVisZoom = False
        Me.edDatregfin.NTSOldValue = ""
        Me.edDatregfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatregfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatregfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatregfin.Properties.MaxLength = 65536
        Me.edDatregfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatregfin.Size = New System.Drawing.Size(101, 20)
        Me.edDatregfin.TabIndex = 36
        '
        'edComme
        '
        Me.edComme.Cursor = System.Windows.Forms.Cursors.Default
        Me.edComme.Location = New System.Drawing.Point(147, 84)
        Me.edComme.Name = "edComme"
        Me.edComme.NTSDbField = ""
        Me.edComme.NTSFormat = "0"
        Me.edComme.NTSForzaVisZoom = False
        Me.edComme.NTSOldValue = ""
        Me.edComme.Properties.Appearance.Options.UseTextOptions = True
        Me.edComme.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edComme.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edComme.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edComme.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edComme.Properties.MaxLength = 65536
        Me.edComme.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edComme.Size = New System.Drawing.Size(100, 20)
        Me.edComme.TabIndex = 37
        '
        'FRMPMSEOM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(689, 289)
        Me.Controls.Add(Me.edComme)
        Me.Controls.Add(Me.edDatregfin)
        Me.Controls.Add(Me.edDatregini)
        Me.Controls.Add(Me.fmAttività)
        Me.Controls.Add(Me.edAdatafineprogrammata)
        Me.Controls.Add(Me.lbAdatafineprogrammata)
        Me.Controls.Add(Me.edDadatafineprogrammata)
        Me.Controls.Add(Me.lbDadatafineprogrammata)
        Me.Controls.Add(Me.ckDatafineprogrammata)
        Me.Controls.Add(Me.edAdatafineprevista)
        Me.Controls.Add(Me.lbAdatafineprevista)
        Me.Controls.Add(Me.edDadatafineprevista)
        Me.Controls.Add(Me.lbDadatafineprevista)
        Me.Controls.Add(Me.ckDatafineprevista)
        Me.Controls.Add(Me.lbXxCodcope)
        Me.Controls.Add(Me.lbXxComme)
        Me.Controls.Add(Me.lbCodcope)
        Me.Controls.Add(Me.lbComme)
        Me.Controls.Add(Me.edCodcope)
        Me.Controls.Add(Me.edAlfdoc)
        Me.Controls.Add(Me.lbAlfdoc)
        Me.Controls.Add(Me.lbNumdoc)
        Me.Controls.Add(Me.edNumdoc)
        Me.Controls.Add(Me.lbDatregfin)
        Me.Controls.Add(Me.lbDatregini)
        Me.Controls.Add(Me.lbEscomp)
        Me.Controls.Add(Me.edEscomp)
        Me.Controls.Add(Me.edDatreg)
        Me.Controls.Add(Me.lbDatreg)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMPMSEOM"
        Me.Text = "NUOVA/APRI REGISTRAZIONE DI AVANZAMENTO ATTIVITÀ"
        CType(Me.edDatreg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEscomp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumdoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAlfdoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodcope.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDatafineprevista.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDadatafineprevista.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAdatafineprevista.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAdatafineprogrammata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDadatafineprogrammata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDatafineprogrammata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmAttività, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmAttività.ResumeLayout(False)
        Me.fmAttività.PerformLayout()
        CType(Me.ckPreventivi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckRilasciati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatregini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatregfin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edComme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
