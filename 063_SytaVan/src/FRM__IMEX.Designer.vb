Partial Class FRM__IMEX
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

    Public Overridable Sub InitializeComponent()
        Me.pnImex = New SytaVan.NTSPanel
        Me.fmImport = New SytaVan.NTSGroupBox
        Me.ckHow = New SytaVan.NTSCheckBox
        Me.edUtenteImp = New SytaVan.NTSTextBoxStr
        Me.opFiltroImp1 = New SytaVan.NTSRadioButton
        Me.opFiltroImp0 = New SytaVan.NTSRadioButton
        Me.fmLivello = New SytaVan.NTSGroupBox
        Me.opExport1 = New SytaVan.NTSRadioButton
        Me.opExport0 = New SytaVan.NTSRadioButton
        Me.fmCosa = New SytaVan.NTSGroupBox
        Me.ckImEx6 = New SytaVan.NTSCheckBox
        Me.ckImEx4 = New SytaVan.NTSCheckBox
        Me.ckImEx3 = New SytaVan.NTSCheckBox
        Me.ckImEx2 = New SytaVan.NTSCheckBox
        Me.ckImEx7 = New SytaVan.NTSCheckBox
        Me.ckImEx8 = New SytaVan.NTSCheckBox
        Me.ckImEx9 = New SytaVan.NTSCheckBox
        Me.ckImEx5 = New SytaVan.NTSCheckBox
        Me.ckImEx1 = New SytaVan.NTSCheckBox
        Me.ckImEx0 = New SytaVan.NTSCheckBox
        Me.fmExport = New SytaVan.NTSGroupBox
        Me.ckDipAzienda1 = New SytaVan.NTSCheckBox
        Me.edAziendaExp = New SytaVan.NTSTextBoxStr
        Me.lbAziendaExport = New SytaVan.NTSLabel
        Me.ckDipAzienda0 = New SytaVan.NTSCheckBox
        Me.ckDipOperatore1 = New SytaVan.NTSCheckBox
        Me.edUtenteExp = New SytaVan.NTSTextBoxStr
        Me.lbUtenteExport = New SytaVan.NTSLabel
        Me.ckDipOperatore0 = New SytaVan.NTSCheckBox
        Me.edNomeFile = New SytaVan.NTSTextBoxStr
        Me.lbNome = New SytaVan.NTSLabel
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOK = New SytaVan.NTSButton
        Me.lbPath = New SytaVan.NTSLabel
        Me.lbNomPath = New SytaVan.NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnImex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnImex.SuspendLayout()
        CType(Me.fmImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmImport.SuspendLayout()
        CType(Me.ckHow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edUtenteImp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opFiltroImp1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opFiltroImp0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmLivello, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmLivello.SuspendLayout()
        CType(Me.opExport1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opExport0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmCosa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmCosa.SuspendLayout()
        CType(Me.ckImEx6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckImEx4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckImEx3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckImEx2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckImEx7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckImEx8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckImEx9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckImEx5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckImEx1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckImEx0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmExport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmExport.SuspendLayout()
        CType(Me.ckDipAzienda1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAziendaExp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDipAzienda0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDipOperatore1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edUtenteExp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDipOperatore0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNomeFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.FromArgb(255, 255, 231)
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
        'pnImex
        '
        Me.pnImex.AllowDrop = True
        Me.pnImex.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnImex.Appearance.Options.UseBackColor = True
        Me.pnImex.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnImex.Controls.Add(Me.fmImport)
        Me.pnImex.Controls.Add(Me.fmLivello)
        Me.pnImex.Controls.Add(Me.fmCosa)
        Me.pnImex.Controls.Add(Me.fmExport)
        Me.pnImex.Controls.Add(Me.edNomeFile)
        Me.pnImex.Controls.Add(Me.lbNome)
        Me.pnImex.Controls.Add(Me.cmdAnnulla)
        Me.pnImex.Controls.Add(Me.cmdOK)
        Me.pnImex.Controls.Add(Me.lbPath)
        Me.pnImex.Controls.Add(Me.lbNomPath)
        Me.pnImex.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnImex.Location = New System.Drawing.Point(-1, -2)
        Me.pnImex.Name = "pnImex"
        Me.pnImex.NTSActiveTrasparency = True
        Me.pnImex.Size = New System.Drawing.Size(538, 311)
        Me.pnImex.TabIndex = 0
        Me.pnImex.Text = "NtsPanel1"
        '
        'fmImport
        '
        Me.fmImport.AllowDrop = True
        Me.fmImport.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmImport.Appearance.Options.UseBackColor = True
        Me.fmImport.Controls.Add(Me.ckHow)
        Me.fmImport.Controls.Add(Me.edUtenteImp)
        Me.fmImport.Controls.Add(Me.opFiltroImp1)
        Me.fmImport.Controls.Add(Me.opFiltroImp0)
        Me.fmImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmImport.Location = New System.Drawing.Point(16, 80)
        Me.fmImport.Name = "fmImport"
        Me.fmImport.Size = New System.Drawing.Size(243, 128)
        Me.fmImport.TabIndex = 9
        Me.fmImport.Text = "Tipo Importazione"
        Me.fmImport.Visible = False
        '
        'ckHow
        '
        Me.ckHow.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckHow.Location = New System.Drawing.Point(18, 102)
        Me.ckHow.Name = "ckHow"
        Me.ckHow.NTSCheckValue = "S"
        Me.ckHow.NTSUnCheckValue = "N"
        Me.ckHow.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckHow.Properties.Appearance.Options.UseBackColor = True
        Me.ckHow.Properties.AutoHeight = False
        Me.ckHow.Properties.Caption = "Sovrascrivi proprietà già esistenti"
        Me.ckHow.Size = New System.Drawing.Size(207, 19)
        Me.ckHow.TabIndex = 3
        '
        'edUtenteImp
        '
        Me.edUtenteImp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edUtenteImp.EditValue = ""
        Me.edUtenteImp.Location = New System.Drawing.Point(18, 70)
        Me.edUtenteImp.Name = "edUtenteImp"
        Me.edUtenteImp.NTSDbField = ""
        Me.edUtenteImp.NTSForzaVisZoom = False
        Me.edUtenteImp.NTSOldValue = ""
        Me.edUtenteImp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edUtenteImp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edUtenteImp.Properties.AutoHeight = False
        Me.edUtenteImp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edUtenteImp.Properties.MaxLength = 65536
        Me.edUtenteImp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edUtenteImp.Size = New System.Drawing.Size(183, 20)
        Me.edUtenteImp.TabIndex = 2
        Me.edUtenteImp.TextStr = ""
        '
        'opFiltroImp1
        '
        Me.opFiltroImp1.Cursor = System.Windows.Forms.Cursors.Default
        Me.opFiltroImp1.Location = New System.Drawing.Point(18, 45)
        Me.opFiltroImp1.Name = "opFiltroImp1"
        Me.opFiltroImp1.NTSCheckValue = "S"
        Me.opFiltroImp1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opFiltroImp1.Properties.Appearance.Options.UseBackColor = True
        Me.opFiltroImp1.Properties.AutoHeight = False
        Me.opFiltroImp1.Properties.Caption = "Importa sostituendo nome utente:"
        Me.opFiltroImp1.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opFiltroImp1.Size = New System.Drawing.Size(207, 19)
        Me.opFiltroImp1.TabIndex = 1
        '
        'opFiltroImp0
        '
        Me.opFiltroImp0.Cursor = System.Windows.Forms.Cursors.Default
        Me.opFiltroImp0.EditValue = True
        Me.opFiltroImp0.Location = New System.Drawing.Point(18, 25)
        Me.opFiltroImp0.Name = "opFiltroImp0"
        Me.opFiltroImp0.NTSCheckValue = "S"
        Me.opFiltroImp0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opFiltroImp0.Properties.Appearance.Options.UseBackColor = True
        Me.opFiltroImp0.Properties.AutoHeight = False
        Me.opFiltroImp0.Properties.Caption = "Importa con nome utente da file"
        Me.opFiltroImp0.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opFiltroImp0.Size = New System.Drawing.Size(207, 19)
        Me.opFiltroImp0.TabIndex = 0
        '
        'fmLivello
        '
        Me.fmLivello.AllowDrop = True
        Me.fmLivello.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmLivello.Appearance.Options.UseBackColor = True
        Me.fmLivello.Controls.Add(Me.opExport1)
        Me.fmLivello.Controls.Add(Me.opExport0)
        Me.fmLivello.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmLivello.Location = New System.Drawing.Point(280, 236)
        Me.fmLivello.Name = "fmLivello"
        Me.fmLivello.Size = New System.Drawing.Size(240, 64)
        Me.fmLivello.TabIndex = 8
        Me.fmLivello.Text = "Livello"
        '
        'opExport1
        '
        Me.opExport1.Cursor = System.Windows.Forms.Cursors.Default
        Me.opExport1.EditValue = True
        Me.opExport1.Location = New System.Drawing.Point(17, 40)
        Me.opExport1.Name = "opExport1"
        Me.opExport1.NTSCheckValue = "S"
        Me.opExport1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opExport1.Properties.Appearance.Options.UseBackColor = True
        Me.opExport1.Properties.AutoHeight = False
        Me.opExport1.Properties.Caption = "Esporta anche sottocartelle"
        Me.opExport1.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opExport1.Size = New System.Drawing.Size(164, 19)
        Me.opExport1.TabIndex = 1
        '
        'opExport0
        '
        Me.opExport0.Cursor = System.Windows.Forms.Cursors.Default
        Me.opExport0.Location = New System.Drawing.Point(17, 23)
        Me.opExport0.Name = "opExport0"
        Me.opExport0.NTSCheckValue = "S"
        Me.opExport0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opExport0.Properties.Appearance.Options.UseBackColor = True
        Me.opExport0.Properties.AutoHeight = False
        Me.opExport0.Properties.Caption = "Esporta ramo singolo"
        Me.opExport0.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opExport0.Size = New System.Drawing.Size(164, 19)
        Me.opExport0.TabIndex = 0
        '
        'fmCosa
        '
        Me.fmCosa.AllowDrop = True
        Me.fmCosa.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmCosa.Appearance.Options.UseBackColor = True
        Me.fmCosa.Controls.Add(Me.ckImEx6)
        Me.fmCosa.Controls.Add(Me.ckImEx4)
        Me.fmCosa.Controls.Add(Me.ckImEx3)
        Me.fmCosa.Controls.Add(Me.ckImEx2)
        Me.fmCosa.Controls.Add(Me.ckImEx7)
        Me.fmCosa.Controls.Add(Me.ckImEx8)
        Me.fmCosa.Controls.Add(Me.ckImEx9)
        Me.fmCosa.Controls.Add(Me.ckImEx5)
        Me.fmCosa.Controls.Add(Me.ckImEx1)
        Me.fmCosa.Controls.Add(Me.ckImEx0)
        Me.fmCosa.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmCosa.Location = New System.Drawing.Point(280, 80)
        Me.fmCosa.Name = "fmCosa"
        Me.fmCosa.Size = New System.Drawing.Size(240, 150)
        Me.fmCosa.TabIndex = 7
        Me.fmCosa.Text = "Importa/Esporta"
        '
        'ckImEx6
        '
        Me.ckImEx6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckImEx6.Location = New System.Drawing.Point(202, 124)
        Me.ckImEx6.Name = "ckImEx6"
        Me.ckImEx6.NTSCheckValue = "S"
        Me.ckImEx6.NTSUnCheckValue = "N"
        Me.ckImEx6.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckImEx6.Properties.Appearance.Options.UseBackColor = True
        Me.ckImEx6.Properties.AutoHeight = False
        Me.ckImEx6.Properties.Caption = "&Sicurezza"
        Me.ckImEx6.Size = New System.Drawing.Size(75, 19)
        Me.ckImEx6.TabIndex = 9
        Me.ckImEx6.Visible = False
        '
        'ckImEx4
        '
        Me.ckImEx4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckImEx4.Location = New System.Drawing.Point(202, 124)
        Me.ckImEx4.Name = "ckImEx4"
        Me.ckImEx4.NTSCheckValue = "S"
        Me.ckImEx4.NTSUnCheckValue = "N"
        Me.ckImEx4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckImEx4.Properties.Appearance.Options.UseBackColor = True
        Me.ckImEx4.Properties.AutoHeight = False
        Me.ckImEx4.Properties.Caption = "&DCOM"
        Me.ckImEx4.Size = New System.Drawing.Size(75, 19)
        Me.ckImEx4.TabIndex = 8
        Me.ckImEx4.Visible = False
        '
        'ckImEx3
        '
        Me.ckImEx3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckImEx3.Location = New System.Drawing.Point(17, 45)
        Me.ckImEx3.Name = "ckImEx3"
        Me.ckImEx3.NTSCheckValue = "S"
        Me.ckImEx3.NTSUnCheckValue = "N"
        Me.ckImEx3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckImEx3.Properties.Appearance.Options.UseBackColor = True
        Me.ckImEx3.Properties.AutoHeight = False
        Me.ckImEx3.Properties.Caption = "&Recent"
        Me.ckImEx3.Size = New System.Drawing.Size(75, 19)
        Me.ckImEx3.TabIndex = 7
        '
        'ckImEx2
        '
        Me.ckImEx2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckImEx2.Location = New System.Drawing.Point(17, 25)
        Me.ckImEx2.Name = "ckImEx2"
        Me.ckImEx2.NTSCheckValue = "S"
        Me.ckImEx2.NTSUnCheckValue = "N"
        Me.ckImEx2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckImEx2.Properties.Appearance.Options.UseBackColor = True
        Me.ckImEx2.Properties.AutoHeight = False
        Me.ckImEx2.Properties.Caption = "&Opzioni"
        Me.ckImEx2.Size = New System.Drawing.Size(75, 19)
        Me.ckImEx2.TabIndex = 6
        '
        'ckImEx7
        '
        Me.ckImEx7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckImEx7.Location = New System.Drawing.Point(202, 124)
        Me.ckImEx7.Name = "ckImEx7"
        Me.ckImEx7.NTSCheckValue = "S"
        Me.ckImEx7.NTSUnCheckValue = "N"
        Me.ckImEx7.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckImEx7.Properties.Appearance.Options.UseBackColor = True
        Me.ckImEx7.Properties.AutoHeight = False
        Me.ckImEx7.Properties.Caption = "Controlli Aggiuntivi (NEWCTRL)"
        Me.ckImEx7.Size = New System.Drawing.Size(178, 19)
        Me.ckImEx7.TabIndex = 5
        Me.ckImEx7.Visible = False
        '
        'ckImEx8
        '
        Me.ckImEx8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckImEx8.Location = New System.Drawing.Point(202, 124)
        Me.ckImEx8.Name = "ckImEx8"
        Me.ckImEx8.NTSCheckValue = "S"
        Me.ckImEx8.NTSUnCheckValue = "N"
        Me.ckImEx8.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckImEx8.Properties.Appearance.Options.UseBackColor = True
        Me.ckImEx8.Properties.AutoHeight = False
        Me.ckImEx8.Properties.Caption = "Gest. Eventi (ALE)"
        Me.ckImEx8.Size = New System.Drawing.Size(116, 19)
        Me.ckImEx8.TabIndex = 4
        Me.ckImEx8.Visible = False
        '
        'ckImEx9
        '
        Me.ckImEx9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckImEx9.Location = New System.Drawing.Point(202, 124)
        Me.ckImEx9.Name = "ckImEx9"
        Me.ckImEx9.NTSCheckValue = "S"
        Me.ckImEx9.NTSUnCheckValue = "N"
        Me.ckImEx9.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckImEx9.Properties.Appearance.Options.UseBackColor = True
        Me.ckImEx9.Properties.AutoHeight = False
        Me.ckImEx9.Properties.Caption = "Pers. Globali (ALP)"
        Me.ckImEx9.Size = New System.Drawing.Size(116, 19)
        Me.ckImEx9.TabIndex = 3
        Me.ckImEx9.Visible = False
        '
        'ckImEx5
        '
        Me.ckImEx5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckImEx5.Location = New System.Drawing.Point(17, 65)
        Me.ckImEx5.Name = "ckImEx5"
        Me.ckImEx5.NTSCheckValue = "S"
        Me.ckImEx5.NTSUnCheckValue = "N"
        Me.ckImEx5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckImEx5.Properties.Appearance.Options.UseBackColor = True
        Me.ckImEx5.Properties.AutoHeight = False
        Me.ckImEx5.Properties.Caption = "Re&port"
        Me.ckImEx5.Size = New System.Drawing.Size(116, 19)
        Me.ckImEx5.TabIndex = 2
        '
        'ckImEx1
        '
        Me.ckImEx1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckImEx1.Location = New System.Drawing.Point(199, 124)
        Me.ckImEx1.Name = "ckImEx1"
        Me.ckImEx1.NTSCheckValue = "S"
        Me.ckImEx1.NTSUnCheckValue = "N"
        Me.ckImEx1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckImEx1.Properties.Appearance.Options.UseBackColor = True
        Me.ckImEx1.Properties.AutoHeight = False
        Me.ckImEx1.Properties.Caption = "Layout di &Form"
        Me.ckImEx1.Size = New System.Drawing.Size(119, 19)
        Me.ckImEx1.TabIndex = 1
        Me.ckImEx1.Visible = False
        '
        'ckImEx0
        '
        Me.ckImEx0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckImEx0.Location = New System.Drawing.Point(202, 124)
        Me.ckImEx0.Name = "ckImEx0"
        Me.ckImEx0.NTSCheckValue = "S"
        Me.ckImEx0.NTSUnCheckValue = "N"
        Me.ckImEx0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckImEx0.Properties.Appearance.Options.UseBackColor = True
        Me.ckImEx0.Properties.AutoHeight = False
        Me.ckImEx0.Properties.Caption = "Layout di &Griglia"
        Me.ckImEx0.Size = New System.Drawing.Size(116, 19)
        Me.ckImEx0.TabIndex = 0
        Me.ckImEx0.Visible = False
        '
        'fmExport
        '
        Me.fmExport.AllowDrop = True
        Me.fmExport.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmExport.Appearance.Options.UseBackColor = True
        Me.fmExport.Controls.Add(Me.ckDipAzienda1)
        Me.fmExport.Controls.Add(Me.edAziendaExp)
        Me.fmExport.Controls.Add(Me.lbAziendaExport)
        Me.fmExport.Controls.Add(Me.ckDipAzienda0)
        Me.fmExport.Controls.Add(Me.ckDipOperatore1)
        Me.fmExport.Controls.Add(Me.edUtenteExp)
        Me.fmExport.Controls.Add(Me.lbUtenteExport)
        Me.fmExport.Controls.Add(Me.ckDipOperatore0)
        Me.fmExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmExport.Location = New System.Drawing.Point(16, 80)
        Me.fmExport.Name = "fmExport"
        Me.fmExport.Size = New System.Drawing.Size(243, 220)
        Me.fmExport.TabIndex = 6
        Me.fmExport.Text = "Tipo esportazione"
        Me.fmExport.Visible = False
        '
        'ckDipAzienda1
        '
        Me.ckDipAzienda1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDipAzienda1.Location = New System.Drawing.Point(18, 192)
        Me.ckDipAzienda1.Name = "ckDipAzienda1"
        Me.ckDipAzienda1.NTSCheckValue = "S"
        Me.ckDipAzienda1.NTSUnCheckValue = "N"
        Me.ckDipAzienda1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDipAzienda1.Properties.Appearance.Options.UseBackColor = True
        Me.ckDipAzienda1.Properties.AutoHeight = False
        Me.ckDipAzienda1.Properties.Caption = "N&on dipendente da azienda"
        Me.ckDipAzienda1.Size = New System.Drawing.Size(157, 19)
        Me.ckDipAzienda1.TabIndex = 7
        '
        'edAziendaExp
        '
        Me.edAziendaExp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAziendaExp.EditValue = ""
        Me.edAziendaExp.Enabled = False
        Me.edAziendaExp.Location = New System.Drawing.Point(18, 166)
        Me.edAziendaExp.Name = "edAziendaExp"
        Me.edAziendaExp.NTSDbField = ""
        Me.edAziendaExp.NTSForzaVisZoom = False
        Me.edAziendaExp.NTSOldValue = ""
        Me.edAziendaExp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAziendaExp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAziendaExp.Properties.AutoHeight = False
        Me.edAziendaExp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAziendaExp.Properties.MaxLength = 65536
        Me.edAziendaExp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAziendaExp.Size = New System.Drawing.Size(201, 20)
        Me.edAziendaExp.TabIndex = 6
        Me.edAziendaExp.TextStr = ""
        '
        'lbAziendaExport
        '
        Me.lbAziendaExport.AutoSize = True
        Me.lbAziendaExport.BackColor = System.Drawing.Color.Transparent
        Me.lbAziendaExport.Location = New System.Drawing.Point(15, 150)
        Me.lbAziendaExport.Name = "lbAziendaExport"
        Me.lbAziendaExport.NTSDbField = ""
        Me.lbAziendaExport.Size = New System.Drawing.Size(99, 13)
        Me.lbAziendaExport.TabIndex = 5
        Me.lbAziendaExport.Text = "Considera azienda:"
        Me.lbAziendaExport.Tooltip = ""
        Me.lbAziendaExport.UseMnemonic = False
        '
        'ckDipAzienda0
        '
        Me.ckDipAzienda0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDipAzienda0.Location = New System.Drawing.Point(18, 127)
        Me.ckDipAzienda0.Name = "ckDipAzienda0"
        Me.ckDipAzienda0.NTSCheckValue = "S"
        Me.ckDipAzienda0.NTSUnCheckValue = "N"
        Me.ckDipAzienda0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDipAzienda0.Properties.Appearance.Options.UseBackColor = True
        Me.ckDipAzienda0.Properties.AutoHeight = False
        Me.ckDipAzienda0.Properties.Caption = "Di&pendente da azienda"
        Me.ckDipAzienda0.Size = New System.Drawing.Size(138, 19)
        Me.ckDipAzienda0.TabIndex = 4
        '
        'ckDipOperatore1
        '
        Me.ckDipOperatore1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDipOperatore1.Location = New System.Drawing.Point(18, 92)
        Me.ckDipOperatore1.Name = "ckDipOperatore1"
        Me.ckDipOperatore1.NTSCheckValue = "S"
        Me.ckDipOperatore1.NTSUnCheckValue = "N"
        Me.ckDipOperatore1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDipOperatore1.Properties.Appearance.Options.UseBackColor = True
        Me.ckDipOperatore1.Properties.AutoHeight = False
        Me.ckDipOperatore1.Properties.Caption = "&Non dipendente da operatore"
        Me.ckDipOperatore1.Size = New System.Drawing.Size(168, 19)
        Me.ckDipOperatore1.TabIndex = 3
        '
        'edUtenteExp
        '
        Me.edUtenteExp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edUtenteExp.EditValue = ""
        Me.edUtenteExp.Enabled = False
        Me.edUtenteExp.Location = New System.Drawing.Point(18, 66)
        Me.edUtenteExp.Name = "edUtenteExp"
        Me.edUtenteExp.NTSDbField = ""
        Me.edUtenteExp.NTSForzaVisZoom = False
        Me.edUtenteExp.NTSOldValue = ""
        Me.edUtenteExp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edUtenteExp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edUtenteExp.Properties.AutoHeight = False
        Me.edUtenteExp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edUtenteExp.Properties.MaxLength = 65536
        Me.edUtenteExp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edUtenteExp.Size = New System.Drawing.Size(201, 20)
        Me.edUtenteExp.TabIndex = 2
        Me.edUtenteExp.TextStr = ""
        '
        'lbUtenteExport
        '
        Me.lbUtenteExport.AutoSize = True
        Me.lbUtenteExport.BackColor = System.Drawing.Color.Transparent
        Me.lbUtenteExport.Location = New System.Drawing.Point(15, 51)
        Me.lbUtenteExport.Name = "lbUtenteExport"
        Me.lbUtenteExport.NTSDbField = ""
        Me.lbUtenteExport.Size = New System.Drawing.Size(123, 13)
        Me.lbUtenteExport.TabIndex = 1
        Me.lbUtenteExport.Text = "Considera nome utente:"
        Me.lbUtenteExport.Tooltip = ""
        Me.lbUtenteExport.UseMnemonic = False
        '
        'ckDipOperatore0
        '
        Me.ckDipOperatore0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDipOperatore0.Location = New System.Drawing.Point(18, 25)
        Me.ckDipOperatore0.Name = "ckDipOperatore0"
        Me.ckDipOperatore0.NTSCheckValue = "S"
        Me.ckDipOperatore0.NTSUnCheckValue = "N"
        Me.ckDipOperatore0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDipOperatore0.Properties.Appearance.Options.UseBackColor = True
        Me.ckDipOperatore0.Properties.AutoHeight = False
        Me.ckDipOperatore0.Properties.Caption = "D&ipendente da operatore"
        Me.ckDipOperatore0.Size = New System.Drawing.Size(145, 19)
        Me.ckDipOperatore0.TabIndex = 0
        '
        'edNomeFile
        '
        Me.edNomeFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNomeFile.EditValue = ""
        Me.edNomeFile.Location = New System.Drawing.Point(81, 47)
        Me.edNomeFile.Name = "edNomeFile"
        Me.edNomeFile.NTSDbField = ""
        Me.edNomeFile.NTSForzaVisZoom = False
        Me.edNomeFile.NTSOldValue = ""
        Me.edNomeFile.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNomeFile.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNomeFile.Properties.AutoHeight = False
        Me.edNomeFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNomeFile.Properties.MaxLength = 65536
        Me.edNomeFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNomeFile.Size = New System.Drawing.Size(351, 20)
        Me.edNomeFile.TabIndex = 5
        Me.edNomeFile.TextStr = ""
        '
        'lbNome
        '
        Me.lbNome.AutoSize = True
        Me.lbNome.BackColor = System.Drawing.Color.Transparent
        Me.lbNome.Location = New System.Drawing.Point(13, 50)
        Me.lbNome.Name = "lbNome"
        Me.lbNome.NTSDbField = ""
        Me.lbNome.Size = New System.Drawing.Size(55, 13)
        Me.lbNome.TabIndex = 4
        Me.lbNome.Text = "Nome file:"
        Me.lbNome.Tooltip = ""
        Me.lbNome.UseMnemonic = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(440, 47)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(80, 27)
        Me.cmdAnnulla.TabIndex = 3
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdOK
        '
        Me.cmdOK.ImageText = ""
        Me.cmdOK.Location = New System.Drawing.Point(440, 14)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.NTSContextMenu = Nothing
        Me.cmdOK.Size = New System.Drawing.Size(80, 27)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        '
        'lbPath
        '
        Me.lbPath.BackColor = System.Drawing.Color.Transparent
        Me.lbPath.Location = New System.Drawing.Point(47, 14)
        Me.lbPath.Name = "lbPath"
        Me.lbPath.NTSDbField = ""
        Me.lbPath.Size = New System.Drawing.Size(385, 13)
        Me.lbPath.TabIndex = 1
        Me.lbPath.Tooltip = ""
        Me.lbPath.UseMnemonic = False
        '
        'lbNomPath
        '
        Me.lbNomPath.AutoSize = True
        Me.lbNomPath.BackColor = System.Drawing.Color.Transparent
        Me.lbNomPath.Location = New System.Drawing.Point(13, 14)
        Me.lbNomPath.Name = "lbNomPath"
        Me.lbNomPath.NTSDbField = ""
        Me.lbNomPath.Size = New System.Drawing.Size(33, 13)
        Me.lbNomPath.TabIndex = 0
        Me.lbNomPath.Text = "Path:"
        Me.lbNomPath.Tooltip = ""
        Me.lbNomPath.UseMnemonic = False
        '
        'FRM__IMEX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(537, 308)
        Me.Controls.Add(Me.pnImex)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FRM__IMEX"
        Me.Text = ""
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnImex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnImex.ResumeLayout(False)
        Me.pnImex.PerformLayout()
        CType(Me.fmImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmImport.ResumeLayout(False)
        Me.fmImport.PerformLayout()
        CType(Me.ckHow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edUtenteImp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opFiltroImp1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opFiltroImp0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmLivello, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmLivello.ResumeLayout(False)
        Me.fmLivello.PerformLayout()
        CType(Me.opExport1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opExport0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmCosa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmCosa.ResumeLayout(False)
        Me.fmCosa.PerformLayout()
        CType(Me.ckImEx6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckImEx4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckImEx3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckImEx2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckImEx7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckImEx8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckImEx9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckImEx5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckImEx1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckImEx0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmExport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmExport.ResumeLayout(False)
        Me.fmExport.PerformLayout()
        CType(Me.ckDipAzienda1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAziendaExp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDipAzienda0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDipOperatore1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edUtenteExp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDipOperatore0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNomeFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Public WithEvents pnImex As SytaVan.NTSPanel
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOK As SytaVan.NTSButton
    Public WithEvents lbPath As SytaVan.NTSLabel
    Public WithEvents lbNomPath As SytaVan.NTSLabel
    Public WithEvents fmLivello As SytaVan.NTSGroupBox
    Public WithEvents opExport1 As SytaVan.NTSRadioButton
    Public WithEvents opExport0 As SytaVan.NTSRadioButton
    Public WithEvents fmCosa As SytaVan.NTSGroupBox
    Public WithEvents ckImEx6 As SytaVan.NTSCheckBox
    Public WithEvents ckImEx4 As SytaVan.NTSCheckBox
    Public WithEvents ckImEx3 As SytaVan.NTSCheckBox
    Public WithEvents ckImEx2 As SytaVan.NTSCheckBox
    Public WithEvents ckImEx7 As SytaVan.NTSCheckBox
    Public WithEvents ckImEx8 As SytaVan.NTSCheckBox
    Public WithEvents ckImEx9 As SytaVan.NTSCheckBox
    Public WithEvents ckImEx5 As SytaVan.NTSCheckBox
    Public WithEvents ckImEx1 As SytaVan.NTSCheckBox
    Public WithEvents ckImEx0 As SytaVan.NTSCheckBox
    Public WithEvents fmExport As SytaVan.NTSGroupBox
    Public WithEvents ckDipAzienda1 As SytaVan.NTSCheckBox
    Public WithEvents edAziendaExp As SytaVan.NTSTextBoxStr
    Public WithEvents lbAziendaExport As SytaVan.NTSLabel
    Public WithEvents ckDipAzienda0 As SytaVan.NTSCheckBox
    Public WithEvents ckDipOperatore1 As SytaVan.NTSCheckBox
    Public WithEvents edUtenteExp As SytaVan.NTSTextBoxStr
    Public WithEvents lbUtenteExport As SytaVan.NTSLabel
    Public WithEvents ckDipOperatore0 As SytaVan.NTSCheckBox
    Public WithEvents edNomeFile As SytaVan.NTSTextBoxStr
    Public WithEvents lbNome As SytaVan.NTSLabel
    Public WithEvents fmImport As SytaVan.NTSGroupBox
    Public WithEvents ckHow As SytaVan.NTSCheckBox
    Public WithEvents edUtenteImp As SytaVan.NTSTextBoxStr
    Public WithEvents opFiltroImp1 As SytaVan.NTSRadioButton
    Public WithEvents opFiltroImp0 As SytaVan.NTSRadioButton
    Public WithEvents OpenFileDialog1 As SytaVan.NTSOpenFileDialog
    Public WithEvents SaveFileDialog1 As SytaVan.NTSSaveFileDialog
End Class
