Partial Class FRM__IMPO
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public WithEvents pnImpo As NTSPanel
    Public WithEvents fmDatabaseDestinazione As NTSGroupBox
    Public WithEvents fmImporta As NTSGroupBox
    Public WithEvents opImportaAlcuniDati As NTSRadioButton
    Public WithEvents opImportaTuttiDati As NTSRadioButton
    Public WithEvents liTabelle As NTSListBox
    Public WithEvents fmOperazione As NTSGroupBox
    Public WithEvents cmdDesAll As NTSButton
    Public WithEvents cmdSelAll As NTSButton
    Public WithEvents opSovrascrivi As NTSRadioButton
    Public WithEvents opSostituisci As NTSRadioButton
    Public WithEvents opAccoda As NTSRadioButton
    Public WithEvents fmDatabaseOrigine As NTSGroupBox
    Public WithEvents cbDatabaseOrigine As NTSComboBox
    Public WithEvents lbDatabaseOrigine As NTSLabel
    Public WithEvents lbDatabaseOrigineDescr As NTSLabel
    Public WithEvents cbDatabaseDestinazione As NTSComboBox
    Public WithEvents lbDatabaseDestinazione As NTSLabel
    Public WithEvents lbDatabaseDestinazioneDescr As NTSLabel
    Public WithEvents pnAlcuniDati As NTSPanel
    Public WithEvents pbProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents lbOperazione As NTSLabel
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbImporta As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnImpo = New NTSPanel
        Me.pbProgressBar = New System.Windows.Forms.ProgressBar
        Me.lbOperazione = New NTSLabel
        Me.fmImporta = New NTSGroupBox
        Me.pnAlcuniDati = New NTSPanel
        Me.fmOperazione = New NTSGroupBox
        Me.opSovrascrivi = New NTSRadioButton
        Me.opSostituisci = New NTSRadioButton
        Me.opAccoda = New NTSRadioButton
        Me.cmdDesAll = New NTSButton
        Me.liTabelle = New NTSListBox
        Me.cmdSelAll = New NTSButton
        Me.opImportaAlcuniDati = New NTSRadioButton
        Me.opImportaTuttiDati = New NTSRadioButton
        Me.fmDatabaseOrigine = New NTSGroupBox
        Me.cbDatabaseOrigine = New NTSComboBox
        Me.lbDatabaseOrigine = New NTSLabel
        Me.lbDatabaseOrigineDescr = New NTSLabel
        Me.fmDatabaseDestinazione = New NTSGroupBox
        Me.cbDatabaseDestinazione = New NTSComboBox
        Me.lbDatabaseDestinazione = New NTSLabel
        Me.lbDatabaseDestinazioneDescr = New NTSLabel
        Me.NtsBarManager1 = New NTSBarManager
        Me.tlbMain = New NTSBar
        Me.tlbImporta = New NTSBarButtonItem
        Me.tlbGuida = New NTSBarButtonItem
        Me.tlbEsci = New NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        CType(Me.pnImpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnImpo.SuspendLayout()
        CType(Me.fmImporta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmImporta.SuspendLayout()
        CType(Me.pnAlcuniDati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAlcuniDati.SuspendLayout()
        CType(Me.fmOperazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmOperazione.SuspendLayout()
        CType(Me.opSovrascrivi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opSostituisci.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAccoda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.liTabelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opImportaAlcuniDati.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opImportaTuttiDati.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDatabaseOrigine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDatabaseOrigine.SuspendLayout()
        CType(Me.cbDatabaseOrigine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDatabaseDestinazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDatabaseDestinazione.SuspendLayout()
        CType(Me.cbDatabaseDestinazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'pnImpo
        '
        Me.pnImpo.AllowDrop = True
        Me.pnImpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnImpo.Appearance.Options.UseBackColor = True
        Me.pnImpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnImpo.Controls.Add(Me.pbProgressBar)
        Me.pnImpo.Controls.Add(Me.lbOperazione)
        Me.pnImpo.Controls.Add(Me.fmImporta)
        Me.pnImpo.Controls.Add(Me.fmDatabaseOrigine)
        Me.pnImpo.Controls.Add(Me.fmDatabaseDestinazione)
        Me.pnImpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnImpo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnImpo.Location = New System.Drawing.Point(0, 24)
        Me.pnImpo.Name = "pnImpo"
        Me.pnImpo.Size = New System.Drawing.Size(549, 418)
        Me.pnImpo.TabIndex = 0
        Me.pnImpo.Text = "NtsPanel1"
        '
        'pbProgressBar
        '
        Me.pbProgressBar.Location = New System.Drawing.Point(20, 376)
        Me.pbProgressBar.Name = "pbProgressBar"
        Me.pbProgressBar.Size = New System.Drawing.Size(511, 23)
        Me.pbProgressBar.TabIndex = 5
        '
        'lbOperazione
        '
        Me.lbOperazione.AutoSize = True
        Me.lbOperazione.BackColor = System.Drawing.Color.Transparent
        Me.lbOperazione.Location = New System.Drawing.Point(20, 345)
        Me.lbOperazione.Name = "lbOperazione"
        Me.lbOperazione.NTSDbField = ""
        Me.lbOperazione.Size = New System.Drawing.Size(148, 13)
        Me.lbOperazione.TabIndex = 3
        Me.lbOperazione.Text = "Nessuna operazione in corso."
        Me.lbOperazione.UseMnemonic = False
        '
        'fmImporta
        '
        Me.fmImporta.AllowDrop = True
        Me.fmImporta.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmImporta.Appearance.Options.UseBackColor = True
        Me.fmImporta.Controls.Add(Me.pnAlcuniDati)
        Me.fmImporta.Controls.Add(Me.opImportaAlcuniDati)
        Me.fmImporta.Controls.Add(Me.opImportaTuttiDati)
        Me.fmImporta.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmImporta.Location = New System.Drawing.Point(12, 12)
        Me.fmImporta.Name = "fmImporta"
        Me.fmImporta.Size = New System.Drawing.Size(246, 326)
        Me.fmImporta.TabIndex = 1
        Me.fmImporta.Text = "Importa: "
        '
        'pnAlcuniDati
        '
        Me.pnAlcuniDati.AllowDrop = True
        Me.pnAlcuniDati.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAlcuniDati.Appearance.Options.UseBackColor = True
        Me.pnAlcuniDati.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAlcuniDati.Controls.Add(Me.fmOperazione)
        Me.pnAlcuniDati.Controls.Add(Me.cmdDesAll)
        Me.pnAlcuniDati.Controls.Add(Me.liTabelle)
        Me.pnAlcuniDati.Controls.Add(Me.cmdSelAll)
        Me.pnAlcuniDati.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAlcuniDati.Location = New System.Drawing.Point(0, 74)
        Me.pnAlcuniDati.Name = "pnAlcuniDati"
        Me.pnAlcuniDati.Size = New System.Drawing.Size(246, 252)
        Me.pnAlcuniDati.TabIndex = 7
        Me.pnAlcuniDati.Text = "NtsPanel1"
        '
        'fmOperazione
        '
        Me.fmOperazione.AllowDrop = True
        Me.fmOperazione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmOperazione.Appearance.Options.UseBackColor = True
        Me.fmOperazione.Controls.Add(Me.opSovrascrivi)
        Me.fmOperazione.Controls.Add(Me.opSostituisci)
        Me.fmOperazione.Controls.Add(Me.opAccoda)
        Me.fmOperazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmOperazione.Location = New System.Drawing.Point(14, 7)
        Me.fmOperazione.Name = "fmOperazione"
        Me.fmOperazione.Size = New System.Drawing.Size(216, 84)
        Me.fmOperazione.TabIndex = 2
        Me.fmOperazione.Text = "Operazione sui record:"
        '
        'opSovrascrivi
        '
        Me.opSovrascrivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.opSovrascrivi.Location = New System.Drawing.Point(5, 61)
        Me.opSovrascrivi.Name = "opSovrascrivi"
        Me.opSovrascrivi.NTSCheckValue = "S"
        Me.opSovrascrivi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opSovrascrivi.Properties.Appearance.Options.UseBackColor = True
        Me.opSovrascrivi.Properties.Caption = "Sovrascrivi a &parità di codice"
        Me.opSovrascrivi.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opSovrascrivi.Size = New System.Drawing.Size(203, 18)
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
        Me.opSostituisci.Properties.Caption = "&Sostituisci completamente"
        Me.opSostituisci.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opSostituisci.Size = New System.Drawing.Size(203, 18)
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
        Me.opAccoda.Properties.Caption = "Accoda &nuovi record"
        Me.opAccoda.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAccoda.Size = New System.Drawing.Size(203, 18)
        Me.opAccoda.TabIndex = 0
        '
        'cmdDesAll
        '
        Me.cmdDesAll.Location = New System.Drawing.Point(129, 216)
        Me.cmdDesAll.Name = "cmdDesAll"
        Me.cmdDesAll.Size = New System.Drawing.Size(101, 25)
        Me.cmdDesAll.TabIndex = 5
        Me.cmdDesAll.Text = "Deseleziona t&utto"
        '
        'liTabelle
        '
        Me.liTabelle.Cursor = System.Windows.Forms.Cursors.Default
        Me.liTabelle.ItemHeight = 14
        Me.liTabelle.Location = New System.Drawing.Point(14, 97)
        Me.liTabelle.Name = "liTabelle"
        Me.liTabelle.NTSDbField = ""
        Me.liTabelle.Size = New System.Drawing.Size(216, 113)
        Me.liTabelle.TabIndex = 3
        '
        'cmdSelAll
        '
        Me.cmdSelAll.Location = New System.Drawing.Point(14, 216)
        Me.cmdSelAll.Name = "cmdSelAll"
        Me.cmdSelAll.Size = New System.Drawing.Size(101, 25)
        Me.cmdSelAll.TabIndex = 4
        Me.cmdSelAll.Text = "Se&leziona tutto"
        '
        'opImportaAlcuniDati
        '
        Me.opImportaAlcuniDati.Cursor = System.Windows.Forms.Cursors.Default
        Me.opImportaAlcuniDati.Location = New System.Drawing.Point(14, 50)
        Me.opImportaAlcuniDati.Name = "opImportaAlcuniDati"
        Me.opImportaAlcuniDati.NTSCheckValue = "S"
        Me.opImportaAlcuniDati.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opImportaAlcuniDati.Properties.Appearance.Options.UseBackColor = True
        Me.opImportaAlcuniDati.Properties.Caption = "&Alcuni dati"
        Me.opImportaAlcuniDati.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opImportaAlcuniDati.Size = New System.Drawing.Size(116, 18)
        Me.opImportaAlcuniDati.TabIndex = 1
        '
        'opImportaTuttiDati
        '
        Me.opImportaTuttiDati.Cursor = System.Windows.Forms.Cursors.Default
        Me.opImportaTuttiDati.EditValue = True
        Me.opImportaTuttiDati.Location = New System.Drawing.Point(14, 32)
        Me.opImportaTuttiDati.Name = "opImportaTuttiDati"
        Me.opImportaTuttiDati.NTSCheckValue = "S"
        Me.opImportaTuttiDati.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opImportaTuttiDati.Properties.Appearance.Options.UseBackColor = True
        Me.opImportaTuttiDati.Properties.Caption = "&Tutti i dati"
        Me.opImportaTuttiDati.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opImportaTuttiDati.Size = New System.Drawing.Size(116, 18)
        Me.opImportaTuttiDati.TabIndex = 0
        '
        'fmDatabaseOrigine
        '
        Me.fmDatabaseOrigine.AllowDrop = True
        Me.fmDatabaseOrigine.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDatabaseOrigine.Appearance.Options.UseBackColor = True
        Me.fmDatabaseOrigine.Controls.Add(Me.cbDatabaseOrigine)
        Me.fmDatabaseOrigine.Controls.Add(Me.lbDatabaseOrigine)
        Me.fmDatabaseOrigine.Controls.Add(Me.lbDatabaseOrigineDescr)
        Me.fmDatabaseOrigine.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDatabaseOrigine.Location = New System.Drawing.Point(264, 12)
        Me.fmDatabaseOrigine.Name = "fmDatabaseOrigine"
        Me.fmDatabaseOrigine.Size = New System.Drawing.Size(274, 160)
        Me.fmDatabaseOrigine.TabIndex = 2
        Me.fmDatabaseOrigine.Text = "Database di origine: "
        '
        'cbDatabaseOrigine
        '
        Me.cbDatabaseOrigine.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbDatabaseOrigine.DataSource = Nothing
        Me.cbDatabaseOrigine.DisplayMember = ""
        Me.cbDatabaseOrigine.Location = New System.Drawing.Point(68, 23)
        Me.cbDatabaseOrigine.Name = "cbDatabaseOrigine"
        Me.cbDatabaseOrigine.NTSDbField = ""
        Me.cbDatabaseOrigine.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbDatabaseOrigine.Properties.DropDownRows = 30
        Me.cbDatabaseOrigine.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbDatabaseOrigine.SelectedValue = ""
        Me.cbDatabaseOrigine.Size = New System.Drawing.Size(136, 20)
        Me.cbDatabaseOrigine.TabIndex = 525
        Me.cbDatabaseOrigine.ValueMember = ""
        '
        'lbDatabaseOrigine
        '
        Me.lbDatabaseOrigine.AutoSize = True
        Me.lbDatabaseOrigine.BackColor = System.Drawing.Color.Transparent
        Me.lbDatabaseOrigine.Location = New System.Drawing.Point(5, 26)
        Me.lbDatabaseOrigine.Name = "lbDatabaseOrigine"
        Me.lbDatabaseOrigine.NTSDbField = ""
        Me.lbDatabaseOrigine.Size = New System.Drawing.Size(57, 13)
        Me.lbDatabaseOrigine.TabIndex = 524
        Me.lbDatabaseOrigine.Text = "Database:"
        Me.lbDatabaseOrigine.UseMnemonic = False
        '
        'lbDatabaseOrigineDescr
        '
        Me.lbDatabaseOrigineDescr.AutoSize = True
        Me.lbDatabaseOrigineDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbDatabaseOrigineDescr.Location = New System.Drawing.Point(5, 46)
        Me.lbDatabaseOrigineDescr.Name = "lbDatabaseOrigineDescr"
        Me.lbDatabaseOrigineDescr.NTSDbField = ""
        Me.lbDatabaseOrigineDescr.Size = New System.Drawing.Size(83, 13)
        Me.lbDatabaseOrigineDescr.TabIndex = 524
        Me.lbDatabaseOrigineDescr.Text = "Server\Istanza:"
        Me.lbDatabaseOrigineDescr.UseMnemonic = False
        '
        'fmDatabaseDestinazione
        '
        Me.fmDatabaseDestinazione.AllowDrop = True
        Me.fmDatabaseDestinazione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDatabaseDestinazione.Appearance.Options.UseBackColor = True
        Me.fmDatabaseDestinazione.Controls.Add(Me.cbDatabaseDestinazione)
        Me.fmDatabaseDestinazione.Controls.Add(Me.lbDatabaseDestinazione)
        Me.fmDatabaseDestinazione.Controls.Add(Me.lbDatabaseDestinazioneDescr)
        Me.fmDatabaseDestinazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDatabaseDestinazione.Location = New System.Drawing.Point(264, 178)
        Me.fmDatabaseDestinazione.Name = "fmDatabaseDestinazione"
        Me.fmDatabaseDestinazione.Size = New System.Drawing.Size(274, 160)
        Me.fmDatabaseDestinazione.TabIndex = 2
        Me.fmDatabaseDestinazione.Text = "Database di destinazione: "
        '
        'cbDatabaseDestinazione
        '
        Me.cbDatabaseDestinazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbDatabaseDestinazione.DataSource = Nothing
        Me.cbDatabaseDestinazione.DisplayMember = ""
        Me.cbDatabaseDestinazione.Location = New System.Drawing.Point(68, 23)
        Me.cbDatabaseDestinazione.Name = "cbDatabaseDestinazione"
        Me.cbDatabaseDestinazione.NTSDbField = ""
        Me.cbDatabaseDestinazione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbDatabaseDestinazione.Properties.DropDownRows = 30
        Me.cbDatabaseDestinazione.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbDatabaseDestinazione.SelectedValue = ""
        Me.cbDatabaseDestinazione.Size = New System.Drawing.Size(136, 20)
        Me.cbDatabaseDestinazione.TabIndex = 525
        Me.cbDatabaseDestinazione.ValueMember = ""
        '
        'lbDatabaseDestinazione
        '
        Me.lbDatabaseDestinazione.AutoSize = True
        Me.lbDatabaseDestinazione.BackColor = System.Drawing.Color.Transparent
        Me.lbDatabaseDestinazione.Location = New System.Drawing.Point(5, 26)
        Me.lbDatabaseDestinazione.Name = "lbDatabaseDestinazione"
        Me.lbDatabaseDestinazione.NTSDbField = ""
        Me.lbDatabaseDestinazione.Size = New System.Drawing.Size(57, 13)
        Me.lbDatabaseDestinazione.TabIndex = 524
        Me.lbDatabaseDestinazione.Text = "Database:"
        Me.lbDatabaseDestinazione.UseMnemonic = False
        '
        'lbDatabaseDestinazioneDescr
        '
        Me.lbDatabaseDestinazioneDescr.AutoSize = True
        Me.lbDatabaseDestinazioneDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbDatabaseDestinazioneDescr.Location = New System.Drawing.Point(5, 46)
        Me.lbDatabaseDestinazioneDescr.Name = "lbDatabaseDestinazioneDescr"
        Me.lbDatabaseDestinazioneDescr.NTSDbField = ""
        Me.lbDatabaseDestinazioneDescr.Size = New System.Drawing.Size(83, 13)
        Me.lbDatabaseDestinazioneDescr.TabIndex = 524
        Me.lbDatabaseDestinazioneDescr.Text = "Server\Istanza:"
        Me.lbDatabaseDestinazioneDescr.UseMnemonic = False
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbImporta, Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 45
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImporta), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbImporta
        '
        Me.tlbImporta.Caption = "Importa"
        Me.tlbImporta.Id = 0
        Me.tlbImporta.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbImporta.Name = "tlbImporta"
        Me.tlbImporta.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Id = 18
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Id = 19
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'FRM__IMPO
        '
        Me.ClientSize = New System.Drawing.Size(549, 442)
        Me.Controls.Add(Me.pnImpo)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpContext = "bs--impo.htm"
        Me.LookAndFeel.SkinName = "Money Twins"
        Me.Name = "FRM__IMPO"
        Me.Text = "IMPORTA DATI"
        CType(Me.pnImpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnImpo.ResumeLayout(False)
        Me.pnImpo.PerformLayout()
        CType(Me.fmImporta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmImporta.ResumeLayout(False)
        Me.fmImporta.PerformLayout()
        CType(Me.pnAlcuniDati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAlcuniDati.ResumeLayout(False)
        CType(Me.fmOperazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmOperazione.ResumeLayout(False)
        Me.fmOperazione.PerformLayout()
        CType(Me.opSovrascrivi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opSostituisci.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAccoda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.liTabelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opImportaAlcuniDati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opImportaTuttiDati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmDatabaseOrigine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDatabaseOrigine.ResumeLayout(False)
        Me.fmDatabaseOrigine.PerformLayout()
        CType(Me.cbDatabaseOrigine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmDatabaseDestinazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDatabaseDestinazione.ResumeLayout(False)
        Me.fmDatabaseDestinazione.PerformLayout()
        CType(Me.cbDatabaseDestinazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
