Partial Class FRMTESEBV
    Inherits FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public WithEvents pnPulsanti As NTSPanel
    Public WithEvents cmdOk As NTSButton
    Public WithEvents cmdAnnulla As NTSButton
    Public WithEvents fmTipoAnno As NTSGroupBox
    Public WithEvents ckNuovoMagaz As NTSCheckBox
    Public WithEvents edAnno As NTSTextBoxNum
    Public WithEvents cbTipo As NTSComboBox
    Public WithEvents lbAnno As NTSLabel
    Public WithEvents fmRiferimenti As NTSGroupBox
    Public WithEvents ckNuovoCodgmer As NTSCheckBox
    Public WithEvents ckNuovoConto As NTSCheckBox
    Public WithEvents ckNuovoCodcfam As NTSCheckBox
    Public WithEvents ckNuovoCodage As NTSCheckBox
    Public WithEvents lbTipo As NTSLabel
    Public WithEvents fmSettimanale As NTSGroupBox
    Public WithEvents fmMensile As NTSGroupBox
    Public WithEvents lbSettimFin As NTSLabel
    Public WithEvents edSettimFin As NTSTextBoxNum
    Public WithEvents lbSettimIni As NTSLabel
    Public WithEvents edSettimIni As NTSTextBoxNum
    Public WithEvents cbMeseFin As NTSComboBox
    Public WithEvents cbMeseIni As NTSComboBox
    Public WithEvents lbMeseFin As NTSLabel
    Public WithEvents lbMeseIni As NTSLabel
    Public WithEvents fmFiltri As NTSGroupBox
    Public WithEvents ckCodgmer As NTSCheckBox
    Public WithEvents ckConto As NTSCheckBox
    Public WithEvents ckCodcfam As NTSCheckBox
    Public WithEvents ckCodage As NTSCheckBox
    Public WithEvents ckMagaz As NTSCheckBox
    Public WithEvents lbMagaz As NTSLabel
    Public WithEvents edMagazFin As NTSTextBoxNum
    Public WithEvents edMagazIni As NTSTextBoxNum
    Public WithEvents lbCodage As NTSLabel
    Public WithEvents edCodageFin As NTSTextBoxNum
    Public WithEvents edCodageIni As NTSTextBoxNum
    Public WithEvents lbCodcfam As NTSLabel
    Public WithEvents lbConto As NTSLabel
    Public WithEvents edContoFin As NTSTextBoxNum
    Public WithEvents edContoIni As NTSTextBoxNum
    Public WithEvents lbCodgmer As NTSLabel
    Public WithEvents edCodgmerFin As NTSTextBoxNum
    Public WithEvents edCodgmerIni As NTSTextBoxNum
    Public WithEvents edCodcfamFin As NTSTextBoxStr
    Public WithEvents edCodcfamIni As NTSTextBoxStr

    Private Overloads Sub InitializeComponent()
        Me.pnPulsanti = New NTSPanel
        Me.cmdOk = New NTSButton
        Me.cmdAnnulla = New NTSButton
        Me.fmTipoAnno = New NTSGroupBox
        Me.lbAnno = New NTSLabel
        Me.lbTipo = New NTSLabel
        Me.cbTipo = New NTSComboBox
        Me.edAnno = New NTSTextBoxNum
        Me.ckNuovoMagaz = New NTSCheckBox
        Me.fmRiferimenti = New NTSGroupBox
        Me.ckNuovoCodgmer = New NTSCheckBox
        Me.ckNuovoConto = New NTSCheckBox
        Me.ckNuovoCodcfam = New NTSCheckBox
        Me.ckNuovoCodage = New NTSCheckBox
        Me.fmSettimanale = New NTSGroupBox
        Me.lbSettimFin = New NTSLabel
        Me.edSettimFin = New NTSTextBoxNum
        Me.lbSettimIni = New NTSLabel
        Me.edSettimIni = New NTSTextBoxNum
        Me.fmMensile = New NTSGroupBox
        Me.cbMeseFin = New NTSComboBox
        Me.cbMeseIni = New NTSComboBox
        Me.lbMeseFin = New NTSLabel
        Me.lbMeseIni = New NTSLabel
        Me.fmFiltri = New NTSGroupBox
        Me.edCodcfamFin = New NTSTextBoxStr
        Me.edCodcfamIni = New NTSTextBoxStr
        Me.lbCodgmer = New NTSLabel
        Me.edCodgmerFin = New NTSTextBoxNum
        Me.edCodgmerIni = New NTSTextBoxNum
        Me.lbConto = New NTSLabel
        Me.edContoFin = New NTSTextBoxNum
        Me.edContoIni = New NTSTextBoxNum
        Me.lbCodcfam = New NTSLabel
        Me.lbCodage = New NTSLabel
        Me.edCodageFin = New NTSTextBoxNum
        Me.edCodageIni = New NTSTextBoxNum
        Me.lbMagaz = New NTSLabel
        Me.edMagazFin = New NTSTextBoxNum
        Me.edMagazIni = New NTSTextBoxNum
        Me.ckCodgmer = New NTSCheckBox
        Me.ckConto = New NTSCheckBox
        Me.ckCodcfam = New NTSCheckBox
        Me.ckCodage = New NTSCheckBox
        Me.ckMagaz = New NTSCheckBox
        CType(Me.pnPulsanti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPulsanti.SuspendLayout()
        CType(Me.fmTipoAnno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoAnno.SuspendLayout()
        CType(Me.cbTipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNuovoMagaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmRiferimenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmRiferimenti.SuspendLayout()
        CType(Me.ckNuovoCodgmer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNuovoConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNuovoCodcfam.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNuovoCodage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmSettimanale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmSettimanale.SuspendLayout()
        CType(Me.edSettimFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSettimIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmMensile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmMensile.SuspendLayout()
        CType(Me.cbMeseFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMeseIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFiltri.SuspendLayout()
        CType(Me.edCodcfamFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodcfamIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodgmerFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodgmerIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edContoFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edContoIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodageFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodageIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMagazFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMagazIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckCodgmer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckCodcfam.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckCodage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckMagaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnPulsanti
        '
        Me.pnPulsanti.AllowDrop = True
        Me.pnPulsanti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPulsanti.Appearance.Options.UseBackColor = True
        Me.pnPulsanti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPulsanti.Controls.Add(Me.cmdOk)
        Me.pnPulsanti.Controls.Add(Me.cmdAnnulla)
        Me.pnPulsanti.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPulsanti.Location = New System.Drawing.Point(477, -3)
        Me.pnPulsanti.Name = "pnPulsanti"
        Me.pnPulsanti.Size = New System.Drawing.Size(153, 79)
        Me.pnPulsanti.TabIndex = 13
        Me.pnPulsanti.Text = "NtsPanel1"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(5, 15)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(145, 23)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "OK"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(5, 43)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(145, 23)
        Me.cmdAnnulla.TabIndex = 6
        Me.cmdAnnulla.Text = "Annulla"
        '
        'fmTipoAnno
        '
        Me.fmTipoAnno.AllowDrop = True
        Me.fmTipoAnno.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipoAnno.Appearance.Options.UseBackColor = True
        Me.fmTipoAnno.Controls.Add(Me.lbAnno)
        Me.fmTipoAnno.Controls.Add(Me.lbTipo)
        Me.fmTipoAnno.Controls.Add(Me.cbTipo)
        Me.fmTipoAnno.Controls.Add(Me.edAnno)
        Me.fmTipoAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTipoAnno.Location = New System.Drawing.Point(12, 12)
        Me.fmTipoAnno.Name = "fmTipoAnno"
        Me.fmTipoAnno.Size = New System.Drawing.Size(237, 85)
        Me.fmTipoAnno.TabIndex = 87
        Me.fmTipoAnno.Text = " Tipo/Anno Budget"
        '
        'lbAnno
        '
        Me.lbAnno.AutoSize = True
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(19, 56)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSDbField = ""
        Me.lbAnno.Size = New System.Drawing.Size(32, 13)
        Me.lbAnno.TabIndex = 61
        Me.lbAnno.Text = "Anno"
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        '
        'lbTipo
        '
        Me.lbTipo.AutoSize = True
        Me.lbTipo.BackColor = System.Drawing.Color.Transparent
        Me.lbTipo.Location = New System.Drawing.Point(19, 34)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.NTSDbField = ""
        Me.lbTipo.Size = New System.Drawing.Size(27, 13)
        Me.lbTipo.TabIndex = 77
        Me.lbTipo.Text = "Tipo"
        Me.lbTipo.Tooltip = ""
        Me.lbTipo.UseMnemonic = False
        '
        'cbTipo
        '
        Me.cbTipo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipo.DataSource = Nothing
        Me.cbTipo.DisplayMember = ""
        Me.cbTipo.EditValue = ""
        Me.cbTipo.Location = New System.Drawing.Point(62, 31)
        Me.cbTipo.Name = "cbTipo"
        Me.cbTipo.NTSDbField = ""
        Me.cbTipo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipo.Properties.DropDownRows = 30
        Me.cbTipo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTipo.SelectedValue = ""
        Me.cbTipo.Size = New System.Drawing.Size(161, 20)
        Me.cbTipo.TabIndex = 76
        Me.cbTipo.ValueMember = ""
        '
        'edAnno
        '
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.EditValue = "1900"
        Me.edAnno.Location = New System.Drawing.Point(62, 53)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.NTSDbField = ""
        Me.edAnno.NTSFormat = "0"
        Me.edAnno.NTSForzaVisZoom = False
        Me.edAnno.NTSOldValue = "1900"
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(59, 20)
        Me.edAnno.TabIndex = 40
        '
        'ckNuovoMagaz
        '
        Me.ckNuovoMagaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNuovoMagaz.Location = New System.Drawing.Point(20, 25)
        Me.ckNuovoMagaz.Name = "ckNuovoMagaz"
        Me.ckNuovoMagaz.NTSCheckValue = "S"
        Me.ckNuovoMagaz.NTSUnCheckValue = "N"
        Me.ckNuovoMagaz.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNuovoMagaz.Properties.Appearance.Options.UseBackColor = True
        Me.ckNuovoMagaz.Properties.Caption = "Codice magazzino"
        Me.ckNuovoMagaz.Size = New System.Drawing.Size(112, 19)
        Me.ckNuovoMagaz.TabIndex = 83
        '
        'fmRiferimenti
        '
        Me.fmRiferimenti.AllowDrop = True
        Me.fmRiferimenti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmRiferimenti.Appearance.Options.UseBackColor = True
        Me.fmRiferimenti.Controls.Add(Me.ckNuovoCodgmer)
        Me.fmRiferimenti.Controls.Add(Me.ckNuovoConto)
        Me.fmRiferimenti.Controls.Add(Me.ckNuovoCodcfam)
        Me.fmRiferimenti.Controls.Add(Me.ckNuovoCodage)
        Me.fmRiferimenti.Controls.Add(Me.ckNuovoMagaz)
        Me.fmRiferimenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmRiferimenti.Location = New System.Drawing.Point(255, 12)
        Me.fmRiferimenti.Name = "fmRiferimenti"
        Me.fmRiferimenti.Size = New System.Drawing.Size(216, 133)
        Me.fmRiferimenti.TabIndex = 89
        Me.fmRiferimenti.Text = " Riferimenti"
        '
        'ckNuovoCodgmer
        '
        Me.ckNuovoCodgmer.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNuovoCodgmer.Location = New System.Drawing.Point(20, 105)
        Me.ckNuovoCodgmer.Name = "ckNuovoCodgmer"
        Me.ckNuovoCodgmer.NTSCheckValue = "S"
        Me.ckNuovoCodgmer.NTSUnCheckValue = "N"
        Me.ckNuovoCodgmer.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNuovoCodgmer.Properties.Appearance.Options.UseBackColor = True
        Me.ckNuovoCodgmer.Properties.Caption = "Codice gruppo merceologico"
        Me.ckNuovoCodgmer.Size = New System.Drawing.Size(163, 19)
        Me.ckNuovoCodgmer.TabIndex = 87
        '
        'ckNuovoConto
        '
        Me.ckNuovoConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNuovoConto.Location = New System.Drawing.Point(20, 85)
        Me.ckNuovoConto.Name = "ckNuovoConto"
        Me.ckNuovoConto.NTSCheckValue = "S"
        Me.ckNuovoConto.NTSUnCheckValue = "N"
        Me.ckNuovoConto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNuovoConto.Properties.Appearance.Options.UseBackColor = True
        Me.ckNuovoConto.Properties.Caption = "Numero conto"
        Me.ckNuovoConto.Size = New System.Drawing.Size(99, 19)
        Me.ckNuovoConto.TabIndex = 86
        '
        'ckNuovoCodcfam
        '
        Me.ckNuovoCodcfam.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNuovoCodcfam.Location = New System.Drawing.Point(20, 65)
        Me.ckNuovoCodcfam.Name = "ckNuovoCodcfam"
        Me.ckNuovoCodcfam.NTSCheckValue = "S"
        Me.ckNuovoCodcfam.NTSUnCheckValue = "N"
        Me.ckNuovoCodcfam.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNuovoCodcfam.Properties.Appearance.Options.UseBackColor = True
        Me.ckNuovoCodcfam.Properties.Caption = "Codice famiglia"
        Me.ckNuovoCodcfam.Size = New System.Drawing.Size(99, 19)
        Me.ckNuovoCodcfam.TabIndex = 85
        '
        'ckNuovoCodage
        '
        Me.ckNuovoCodage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckNuovoCodage.Location = New System.Drawing.Point(20, 45)
        Me.ckNuovoCodage.Name = "ckNuovoCodage"
        Me.ckNuovoCodage.NTSCheckValue = "S"
        Me.ckNuovoCodage.NTSUnCheckValue = "N"
        Me.ckNuovoCodage.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNuovoCodage.Properties.Appearance.Options.UseBackColor = True
        Me.ckNuovoCodage.Properties.Caption = "Codice agente"
        Me.ckNuovoCodage.Size = New System.Drawing.Size(99, 19)
        Me.ckNuovoCodage.TabIndex = 84
        '
        'fmSettimanale
        '
        Me.fmSettimanale.AllowDrop = True
        Me.fmSettimanale.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmSettimanale.Appearance.Options.UseBackColor = True
        Me.fmSettimanale.Controls.Add(Me.lbSettimFin)
        Me.fmSettimanale.Controls.Add(Me.edSettimFin)
        Me.fmSettimanale.Controls.Add(Me.lbSettimIni)
        Me.fmSettimanale.Controls.Add(Me.edSettimIni)
        Me.fmSettimanale.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmSettimanale.Location = New System.Drawing.Point(12, 160)
        Me.fmSettimanale.Name = "fmSettimanale"
        Me.fmSettimanale.Size = New System.Drawing.Size(237, 56)
        Me.fmSettimanale.TabIndex = 90
        Me.fmSettimanale.Text = " Intervallo Settimanale"
        '
        'lbSettimFin
        '
        Me.lbSettimFin.AutoSize = True
        Me.lbSettimFin.BackColor = System.Drawing.Color.Transparent
        Me.lbSettimFin.Location = New System.Drawing.Point(145, 29)
        Me.lbSettimFin.Name = "lbSettimFin"
        Me.lbSettimFin.NTSDbField = ""
        Me.lbSettimFin.Size = New System.Drawing.Size(13, 13)
        Me.lbSettimFin.TabIndex = 65
        Me.lbSettimFin.Text = "a"
        Me.lbSettimFin.Tooltip = ""
        Me.lbSettimFin.UseMnemonic = False
        '
        'edSettimFin
        '
        Me.edSettimFin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSettimFin.EditValue = "53"
        Me.edSettimFin.Location = New System.Drawing.Point(164, 26)
        Me.edSettimFin.Name = "edSettimFin"
        Me.edSettimFin.NTSDbField = ""
        Me.edSettimFin.NTSFormat = "0"
        Me.edSettimFin.NTSForzaVisZoom = False
        Me.edSettimFin.NTSOldValue = "53"
        Me.edSettimFin.Properties.Appearance.Options.UseTextOptions = True
        Me.edSettimFin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edSettimFin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSettimFin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSettimFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSettimFin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSettimFin.Size = New System.Drawing.Size(59, 20)
        Me.edSettimFin.TabIndex = 64
        '
        'lbSettimIni
        '
        Me.lbSettimIni.AutoSize = True
        Me.lbSettimIni.BackColor = System.Drawing.Color.Transparent
        Me.lbSettimIni.Location = New System.Drawing.Point(19, 29)
        Me.lbSettimIni.Name = "lbSettimIni"
        Me.lbSettimIni.NTSDbField = ""
        Me.lbSettimIni.Size = New System.Drawing.Size(20, 13)
        Me.lbSettimIni.TabIndex = 63
        Me.lbSettimIni.Text = "Da"
        Me.lbSettimIni.Tooltip = ""
        Me.lbSettimIni.UseMnemonic = False
        '
        'edSettimIni
        '
        Me.edSettimIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSettimIni.EditValue = "1"
        Me.edSettimIni.Location = New System.Drawing.Point(62, 26)
        Me.edSettimIni.Name = "edSettimIni"
        Me.edSettimIni.NTSDbField = ""
        Me.edSettimIni.NTSFormat = "0"
        Me.edSettimIni.NTSForzaVisZoom = False
        Me.edSettimIni.NTSOldValue = "1"
        Me.edSettimIni.Properties.Appearance.Options.UseTextOptions = True
        Me.edSettimIni.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edSettimIni.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSettimIni.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSettimIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSettimIni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSettimIni.Size = New System.Drawing.Size(59, 20)
        Me.edSettimIni.TabIndex = 62
        '
        'fmMensile
        '
        Me.fmMensile.AllowDrop = True
        Me.fmMensile.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmMensile.Appearance.Options.UseBackColor = True
        Me.fmMensile.Controls.Add(Me.cbMeseFin)
        Me.fmMensile.Controls.Add(Me.cbMeseIni)
        Me.fmMensile.Controls.Add(Me.lbMeseFin)
        Me.fmMensile.Controls.Add(Me.lbMeseIni)
        Me.fmMensile.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmMensile.Location = New System.Drawing.Point(12, 160)
        Me.fmMensile.Name = "fmMensile"
        Me.fmMensile.Size = New System.Drawing.Size(459, 56)
        Me.fmMensile.TabIndex = 91
        Me.fmMensile.Text = " Intervallo Mensile"
        '
        'cbMeseFin
        '
        Me.cbMeseFin.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbMeseFin.DataSource = Nothing
        Me.cbMeseFin.DisplayMember = ""
        Me.cbMeseFin.Location = New System.Drawing.Point(263, 26)
        Me.cbMeseFin.Name = "cbMeseFin"
        Me.cbMeseFin.NTSDbField = ""
        Me.cbMeseFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbMeseFin.Properties.DropDownRows = 30
        Me.cbMeseFin.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbMeseFin.SelectedValue = ""
        Me.cbMeseFin.Size = New System.Drawing.Size(147, 20)
        Me.cbMeseFin.TabIndex = 78
        Me.cbMeseFin.ValueMember = ""
        '
        'cbMeseIni
        '
        Me.cbMeseIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbMeseIni.DataSource = Nothing
        Me.cbMeseIni.DisplayMember = ""
        Me.cbMeseIni.Location = New System.Drawing.Point(45, 26)
        Me.cbMeseIni.Name = "cbMeseIni"
        Me.cbMeseIni.NTSDbField = ""
        Me.cbMeseIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbMeseIni.Properties.DropDownRows = 30
        Me.cbMeseIni.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbMeseIni.SelectedValue = ""
        Me.cbMeseIni.Size = New System.Drawing.Size(147, 20)
        Me.cbMeseIni.TabIndex = 77
        Me.cbMeseIni.ValueMember = ""
        '
        'lbMeseFin
        '
        Me.lbMeseFin.AutoSize = True
        Me.lbMeseFin.BackColor = System.Drawing.Color.Transparent
        Me.lbMeseFin.Location = New System.Drawing.Point(240, 29)
        Me.lbMeseFin.Name = "lbMeseFin"
        Me.lbMeseFin.NTSDbField = ""
        Me.lbMeseFin.Size = New System.Drawing.Size(13, 13)
        Me.lbMeseFin.TabIndex = 66
        Me.lbMeseFin.Text = "a"
        Me.lbMeseFin.Tooltip = ""
        Me.lbMeseFin.UseMnemonic = False
        '
        'lbMeseIni
        '
        Me.lbMeseIni.AutoSize = True
        Me.lbMeseIni.BackColor = System.Drawing.Color.Transparent
        Me.lbMeseIni.Location = New System.Drawing.Point(19, 29)
        Me.lbMeseIni.Name = "lbMeseIni"
        Me.lbMeseIni.NTSDbField = ""
        Me.lbMeseIni.Size = New System.Drawing.Size(20, 13)
        Me.lbMeseIni.TabIndex = 64
        Me.lbMeseIni.Text = "Da"
        Me.lbMeseIni.Tooltip = ""
        Me.lbMeseIni.UseMnemonic = False
        '
        'fmFiltri
        '
        Me.fmFiltri.AllowDrop = True
        Me.fmFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFiltri.Appearance.Options.UseBackColor = True
        Me.fmFiltri.Controls.Add(Me.edCodcfamFin)
        Me.fmFiltri.Controls.Add(Me.edCodcfamIni)
        Me.fmFiltri.Controls.Add(Me.lbCodgmer)
        Me.fmFiltri.Controls.Add(Me.edCodgmerFin)
        Me.fmFiltri.Controls.Add(Me.edCodgmerIni)
        Me.fmFiltri.Controls.Add(Me.lbConto)
        Me.fmFiltri.Controls.Add(Me.edContoFin)
        Me.fmFiltri.Controls.Add(Me.edContoIni)
        Me.fmFiltri.Controls.Add(Me.lbCodcfam)
        Me.fmFiltri.Controls.Add(Me.lbCodage)
        Me.fmFiltri.Controls.Add(Me.edCodageFin)
        Me.fmFiltri.Controls.Add(Me.edCodageIni)
        Me.fmFiltri.Controls.Add(Me.lbMagaz)
        Me.fmFiltri.Controls.Add(Me.edMagazFin)
        Me.fmFiltri.Controls.Add(Me.edMagazIni)
        Me.fmFiltri.Controls.Add(Me.ckCodgmer)
        Me.fmFiltri.Controls.Add(Me.ckConto)
        Me.fmFiltri.Controls.Add(Me.ckCodcfam)
        Me.fmFiltri.Controls.Add(Me.ckCodage)
        Me.fmFiltri.Controls.Add(Me.ckMagaz)
        Me.fmFiltri.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmFiltri.Location = New System.Drawing.Point(12, 222)
        Me.fmFiltri.Name = "fmFiltri"
        Me.fmFiltri.Size = New System.Drawing.Size(459, 145)
        Me.fmFiltri.TabIndex = 92
        Me.fmFiltri.Text = " Filtri"
        '
        'edCodcfamFin
        '
        Me.edCodcfamFin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodcfamFin.EditValue = "zzzz"
        Me.edCodcfamFin.Enabled = False
        Me.edCodcfamFin.Location = New System.Drawing.Point(340, 70)
        Me.edCodcfamFin.Name = "edCodcfamFin"
        Me.edCodcfamFin.NTSDbField = ""
        Me.edCodcfamFin.NTSForzaVisZoom = False
        Me.edCodcfamFin.NTSOldValue = "zzzz"
        Me.edCodcfamFin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodcfamFin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodcfamFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodcfamFin.Properties.MaxLength = 65536
        Me.edCodcfamFin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodcfamFin.Size = New System.Drawing.Size(59, 20)
        Me.edCodcfamFin.TabIndex = 109
        '
        'edCodcfamIni
        '
        Me.edCodcfamIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodcfamIni.EditValue = "    "
        Me.edCodcfamIni.Enabled = False
        Me.edCodcfamIni.Location = New System.Drawing.Point(197, 70)
        Me.edCodcfamIni.Name = "edCodcfamIni"
        Me.edCodcfamIni.NTSDbField = ""
        Me.edCodcfamIni.NTSForzaVisZoom = False
        Me.edCodcfamIni.NTSOldValue = "    "
        Me.edCodcfamIni.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodcfamIni.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodcfamIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodcfamIni.Properties.MaxLength = 65536
        Me.edCodcfamIni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodcfamIni.Size = New System.Drawing.Size(59, 20)
        Me.edCodcfamIni.TabIndex = 108
        '
        'lbCodgmer
        '
        Me.lbCodgmer.AutoSize = True
        Me.lbCodgmer.BackColor = System.Drawing.Color.Transparent
        Me.lbCodgmer.Location = New System.Drawing.Point(309, 117)
        Me.lbCodgmer.Name = "lbCodgmer"
        Me.lbCodgmer.NTSDbField = ""
        Me.lbCodgmer.Size = New System.Drawing.Size(13, 13)
        Me.lbCodgmer.TabIndex = 107
        Me.lbCodgmer.Text = "a"
        Me.lbCodgmer.Tooltip = ""
        Me.lbCodgmer.UseMnemonic = False
        '
        'edCodgmerFin
        '
        Me.edCodgmerFin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodgmerFin.EditValue = "99"
        Me.edCodgmerFin.Enabled = False
        Me.edCodgmerFin.Location = New System.Drawing.Point(340, 114)
        Me.edCodgmerFin.Name = "edCodgmerFin"
        Me.edCodgmerFin.NTSDbField = ""
        Me.edCodgmerFin.NTSFormat = "0"
        Me.edCodgmerFin.NTSForzaVisZoom = False
        Me.edCodgmerFin.NTSOldValue = "99"
        Me.edCodgmerFin.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodgmerFin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodgmerFin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodgmerFin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodgmerFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodgmerFin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodgmerFin.Size = New System.Drawing.Size(59, 20)
        Me.edCodgmerFin.TabIndex = 106
        '
        'edCodgmerIni
        '
        Me.edCodgmerIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodgmerIni.EditValue = "1"
        Me.edCodgmerIni.Enabled = False
        Me.edCodgmerIni.Location = New System.Drawing.Point(197, 114)
        Me.edCodgmerIni.Name = "edCodgmerIni"
        Me.edCodgmerIni.NTSDbField = ""
        Me.edCodgmerIni.NTSFormat = "0"
        Me.edCodgmerIni.NTSForzaVisZoom = False
        Me.edCodgmerIni.NTSOldValue = "1"
        Me.edCodgmerIni.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodgmerIni.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodgmerIni.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodgmerIni.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodgmerIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodgmerIni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodgmerIni.Size = New System.Drawing.Size(59, 20)
        Me.edCodgmerIni.TabIndex = 105
        '
        'lbConto
        '
        Me.lbConto.AutoSize = True
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(309, 95)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.NTSDbField = ""
        Me.lbConto.Size = New System.Drawing.Size(13, 13)
        Me.lbConto.TabIndex = 104
        Me.lbConto.Text = "a"
        Me.lbConto.Tooltip = ""
        Me.lbConto.UseMnemonic = False
        '
        'edContoFin
        '
        Me.edContoFin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edContoFin.EditValue = "999999999"
        Me.edContoFin.Enabled = False
        Me.edContoFin.Location = New System.Drawing.Point(340, 92)
        Me.edContoFin.Name = "edContoFin"
        Me.edContoFin.NTSDbField = ""
        Me.edContoFin.NTSFormat = "0"
        Me.edContoFin.NTSForzaVisZoom = False
        Me.edContoFin.NTSOldValue = "999999999"
        Me.edContoFin.Properties.Appearance.Options.UseTextOptions = True
        Me.edContoFin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edContoFin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edContoFin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edContoFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edContoFin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edContoFin.Size = New System.Drawing.Size(94, 20)
        Me.edContoFin.TabIndex = 103
        '
        'edContoIni
        '
        Me.edContoIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.edContoIni.EditValue = "1"
        Me.edContoIni.Enabled = False
        Me.edContoIni.Location = New System.Drawing.Point(197, 92)
        Me.edContoIni.Name = "edContoIni"
        Me.edContoIni.NTSDbField = ""
        Me.edContoIni.NTSFormat = "0"
        Me.edContoIni.NTSForzaVisZoom = False
        Me.edContoIni.NTSOldValue = "1"
        Me.edContoIni.Properties.Appearance.Options.UseTextOptions = True
        Me.edContoIni.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edContoIni.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edContoIni.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edContoIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edContoIni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edContoIni.Size = New System.Drawing.Size(94, 20)
        Me.edContoIni.TabIndex = 102
        '
        'lbCodcfam
        '
        Me.lbCodcfam.AutoSize = True
        Me.lbCodcfam.BackColor = System.Drawing.Color.Transparent
        Me.lbCodcfam.Location = New System.Drawing.Point(309, 73)
        Me.lbCodcfam.Name = "lbCodcfam"
        Me.lbCodcfam.NTSDbField = ""
        Me.lbCodcfam.Size = New System.Drawing.Size(13, 13)
        Me.lbCodcfam.TabIndex = 101
        Me.lbCodcfam.Text = "a"
        Me.lbCodcfam.Tooltip = ""
        Me.lbCodcfam.UseMnemonic = False
        '
        'lbCodage
        '
        Me.lbCodage.AutoSize = True
        Me.lbCodage.BackColor = System.Drawing.Color.Transparent
        Me.lbCodage.Location = New System.Drawing.Point(309, 51)
        Me.lbCodage.Name = "lbCodage"
        Me.lbCodage.NTSDbField = ""
        Me.lbCodage.Size = New System.Drawing.Size(13, 13)
        Me.lbCodage.TabIndex = 98
        Me.lbCodage.Text = "a"
        Me.lbCodage.Tooltip = ""
        Me.lbCodage.UseMnemonic = False
        '
        'edCodageFin
        '
        Me.edCodageFin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodageFin.EditValue = "9999"
        Me.edCodageFin.Enabled = False
        Me.edCodageFin.Location = New System.Drawing.Point(340, 48)
        Me.edCodageFin.Name = "edCodageFin"
        Me.edCodageFin.NTSDbField = ""
        Me.edCodageFin.NTSFormat = "0"
        Me.edCodageFin.NTSForzaVisZoom = False
        Me.edCodageFin.NTSOldValue = "9999"
        Me.edCodageFin.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodageFin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodageFin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodageFin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodageFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodageFin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodageFin.Size = New System.Drawing.Size(59, 20)
        Me.edCodageFin.TabIndex = 97
        '
        'edCodageIni
        '
        Me.edCodageIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodageIni.EditValue = "1"
        Me.edCodageIni.Enabled = False
        Me.edCodageIni.Location = New System.Drawing.Point(197, 48)
        Me.edCodageIni.Name = "edCodageIni"
        Me.edCodageIni.NTSDbField = ""
        Me.edCodageIni.NTSFormat = "0"
        Me.edCodageIni.NTSForzaVisZoom = False
        Me.edCodageIni.NTSOldValue = "1"
        Me.edCodageIni.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodageIni.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodageIni.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodageIni.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodageIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodageIni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodageIni.Size = New System.Drawing.Size(59, 20)
        Me.edCodageIni.TabIndex = 96
        '
        'lbMagaz
        '
        Me.lbMagaz.AutoSize = True
        Me.lbMagaz.BackColor = System.Drawing.Color.Transparent
        Me.lbMagaz.Location = New System.Drawing.Point(309, 29)
        Me.lbMagaz.Name = "lbMagaz"
        Me.lbMagaz.NTSDbField = ""
        Me.lbMagaz.Size = New System.Drawing.Size(13, 13)
        Me.lbMagaz.TabIndex = 95
        Me.lbMagaz.Text = "a"
        Me.lbMagaz.Tooltip = ""
        Me.lbMagaz.UseMnemonic = False
        '
        'edMagazFin
        '
        Me.edMagazFin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMagazFin.EditValue = "9999"
        Me.edMagazFin.Enabled = False
        Me.edMagazFin.Location = New System.Drawing.Point(340, 26)
        Me.edMagazFin.Name = "edMagazFin"
        Me.edMagazFin.NTSDbField = ""
        Me.edMagazFin.NTSFormat = "0"
        Me.edMagazFin.NTSForzaVisZoom = False
        Me.edMagazFin.NTSOldValue = "9999"
        Me.edMagazFin.Properties.Appearance.Options.UseTextOptions = True
        Me.edMagazFin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMagazFin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMagazFin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMagazFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edMagazFin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMagazFin.Size = New System.Drawing.Size(59, 20)
        Me.edMagazFin.TabIndex = 94
        '
        'edMagazIni
        '
        Me.edMagazIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMagazIni.EditValue = "1"
        Me.edMagazIni.Enabled = False
        Me.edMagazIni.Location = New System.Drawing.Point(197, 26)
        Me.edMagazIni.Name = "edMagazIni"
        Me.edMagazIni.NTSDbField = ""
        Me.edMagazIni.NTSFormat = "0"
        Me.edMagazIni.NTSForzaVisZoom = False
        Me.edMagazIni.NTSOldValue = "1"
        Me.edMagazIni.Properties.Appearance.Options.UseTextOptions = True
        Me.edMagazIni.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMagazIni.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMagazIni.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMagazIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edMagazIni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMagazIni.Size = New System.Drawing.Size(59, 20)
        Me.edMagazIni.TabIndex = 93
        '
        'ckCodgmer
        '
        Me.ckCodgmer.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckCodgmer.Location = New System.Drawing.Point(22, 115)
        Me.ckCodgmer.Name = "ckCodgmer"
        Me.ckCodgmer.NTSCheckValue = "S"
        Me.ckCodgmer.NTSUnCheckValue = "N"
        Me.ckCodgmer.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckCodgmer.Properties.Appearance.Options.UseBackColor = True
        Me.ckCodgmer.Properties.Caption = "Da gruppo merceologico"
        Me.ckCodgmer.Size = New System.Drawing.Size(150, 19)
        Me.ckCodgmer.TabIndex = 92
        '
        'ckConto
        '
        Me.ckConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckConto.Location = New System.Drawing.Point(22, 93)
        Me.ckConto.Name = "ckConto"
        Me.ckConto.NTSCheckValue = "S"
        Me.ckConto.NTSUnCheckValue = "N"
        Me.ckConto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckConto.Properties.Appearance.Options.UseBackColor = True
        Me.ckConto.Properties.Caption = "Da conto"
        Me.ckConto.Size = New System.Drawing.Size(71, 19)
        Me.ckConto.TabIndex = 91
        '
        'ckCodcfam
        '
        Me.ckCodcfam.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckCodcfam.Location = New System.Drawing.Point(22, 71)
        Me.ckCodcfam.Name = "ckCodcfam"
        Me.ckCodcfam.NTSCheckValue = "S"
        Me.ckCodcfam.NTSUnCheckValue = "N"
        Me.ckCodcfam.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckCodcfam.Properties.Appearance.Options.UseBackColor = True
        Me.ckCodcfam.Properties.Caption = "Da famiglia"
        Me.ckCodcfam.Size = New System.Drawing.Size(78, 19)
        Me.ckCodcfam.TabIndex = 90
        '
        'ckCodage
        '
        Me.ckCodage.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckCodage.Location = New System.Drawing.Point(22, 49)
        Me.ckCodage.Name = "ckCodage"
        Me.ckCodage.NTSCheckValue = "S"
        Me.ckCodage.NTSUnCheckValue = "N"
        Me.ckCodage.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckCodage.Properties.Appearance.Options.UseBackColor = True
        Me.ckCodage.Properties.Caption = "Da agente"
        Me.ckCodage.Size = New System.Drawing.Size(78, 19)
        Me.ckCodage.TabIndex = 89
        '
        'ckMagaz
        '
        Me.ckMagaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckMagaz.Location = New System.Drawing.Point(22, 27)
        Me.ckMagaz.Name = "ckMagaz"
        Me.ckMagaz.NTSCheckValue = "S"
        Me.ckMagaz.NTSUnCheckValue = "N"
        Me.ckMagaz.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckMagaz.Properties.Appearance.Options.UseBackColor = True
        Me.ckMagaz.Properties.Caption = "Da magazzino"
        Me.ckMagaz.Size = New System.Drawing.Size(99, 19)
        Me.ckMagaz.TabIndex = 88
        '
        'FRMTESEBV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(636, 155)
        Me.Controls.Add(Me.fmFiltri)
        Me.Controls.Add(Me.fmMensile)
        Me.Controls.Add(Me.fmSettimanale)
        Me.Controls.Add(Me.fmRiferimenti)
        Me.Controls.Add(Me.fmTipoAnno)
        Me.Controls.Add(Me.pnPulsanti)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMTESEBV"
        Me.Text = "SELEZIONA/APRI BUDGET"
        CType(Me.pnPulsanti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPulsanti.ResumeLayout(False)
        CType(Me.fmTipoAnno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTipoAnno.ResumeLayout(False)
        Me.fmTipoAnno.PerformLayout()
        CType(Me.cbTipo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNuovoMagaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmRiferimenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmRiferimenti.ResumeLayout(False)
        Me.fmRiferimenti.PerformLayout()
        CType(Me.ckNuovoCodgmer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNuovoConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNuovoCodcfam.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNuovoCodage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmSettimanale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmSettimanale.ResumeLayout(False)
        Me.fmSettimanale.PerformLayout()
        CType(Me.edSettimFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSettimIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmMensile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmMensile.ResumeLayout(False)
        Me.fmMensile.PerformLayout()
        CType(Me.cbMeseFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMeseIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmFiltri.ResumeLayout(False)
        Me.fmFiltri.PerformLayout()
        CType(Me.edCodcfamFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodcfamIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodgmerFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodgmerIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edContoFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edContoIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodageFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodageIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMagazFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMagazIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckCodgmer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckCodcfam.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckCodage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckMagaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
