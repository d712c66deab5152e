Partial Class FRMICSEDA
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

    Public WithEvents fmTipoelab As SytaVan.NTSGroupBox
    Public WithEvents fmPeriodo As SytaVan.NTSGroupBox
    Public WithEvents lbMese As SytaVan.NTSLabel
    Public WithEvents cbMese As SytaVan.NTSComboBox
    Public WithEvents opAcquisti As SytaVan.NTSRadioButton
    Public WithEvents opCessioni As SytaVan.NTSRadioButton
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents lbTrimestre As SytaVan.NTSLabel
    Public WithEvents edAnno As SytaVan.NTSTextBoxNum
    Public WithEvents cbTrimestre As SytaVan.NTSComboBox
    Public WithEvents lbConto As SytaVan.NTSLabel
    Public WithEvents edConto As SytaVan.NTSTextBoxNum
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents edNaturaDa As SytaVan.NTSTextBoxNum
    Public WithEvents edNaturaA As SytaVan.NTSTextBoxNum
    Public WithEvents lbNatura As SytaVan.NTSLabel
    Public WithEvents cbTipomov As SytaVan.NTSComboBox
    Public WithEvents lbTipomov As SytaVan.NTSLabel

    Public Overridable Sub InitializeComponent()
        Me.fmTipoelab = New SytaVan.NTSGroupBox
        Me.opAcquisti = New SytaVan.NTSRadioButton
        Me.opCessioni = New SytaVan.NTSRadioButton
        Me.fmPeriodo = New SytaVan.NTSGroupBox
        Me.edAnno = New SytaVan.NTSTextBoxNum
        Me.cbTrimestre = New SytaVan.NTSComboBox
        Me.lbAnno = New SytaVan.NTSLabel
        Me.lbTrimestre = New SytaVan.NTSLabel
        Me.lbMese = New SytaVan.NTSLabel
        Me.cbMese = New SytaVan.NTSComboBox
        Me.lbConto = New SytaVan.NTSLabel
        Me.edConto = New SytaVan.NTSTextBoxNum
        Me.cmdOk = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.edNaturaDa = New SytaVan.NTSTextBoxNum
        Me.edNaturaA = New SytaVan.NTSTextBoxNum
        Me.lbNatura = New SytaVan.NTSLabel
        Me.cbTipomov = New SytaVan.NTSComboBox
        Me.lbTipomov = New SytaVan.NTSLabel
        CType(Me.fmTipoelab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoelab.SuspendLayout()
        CType(Me.opAcquisti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opCessioni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmPeriodo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPeriodo.SuspendLayout()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTrimestre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMese.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNaturaDa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNaturaA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipomov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.frmAuto.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'fmTipoelab
        '
        Me.fmTipoelab.AllowDrop = True
        Me.fmTipoelab.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipoelab.Appearance.Options.UseBackColor = True
        Me.fmTipoelab.Controls.Add(Me.opAcquisti)
        Me.fmTipoelab.Controls.Add(Me.opCessioni)
        Me.fmTipoelab.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTipoelab.Location = New System.Drawing.Point(12, 12)
        Me.fmTipoelab.Name = "fmTipoelab"
        Me.fmTipoelab.Size = New System.Drawing.Size(176, 81)
        Me.fmTipoelab.TabIndex = 18
        Me.fmTipoelab.Text = "Tipo estrazione"
        '
        'opAcquisti
        '
        Me.opAcquisti.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAcquisti.Location = New System.Drawing.Point(17, 48)
        Me.opAcquisti.Name = "opAcquisti"
        Me.opAcquisti.NTSCheckValue = "S"
        Me.opAcquisti.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAcquisti.Properties.Appearance.Options.UseBackColor = True
        Me.opAcquisti.Properties.Caption = "&Acquisti / Servizi ricevuti"
        Me.opAcquisti.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opAcquisti.Size = New System.Drawing.Size(144, 19)
        Me.opAcquisti.TabIndex = 1
        '
        'opCessioni
        '
        Me.opCessioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.opCessioni.EditValue = True
        Me.opCessioni.Location = New System.Drawing.Point(17, 23)
        Me.opCessioni.Name = "opCessioni"
        Me.opCessioni.NTSCheckValue = "S"
        Me.opCessioni.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opCessioni.Properties.Appearance.Options.UseBackColor = True
        Me.opCessioni.Properties.Caption = "&Cessioni / Servizi resi"
        Me.opCessioni.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opCessioni.Size = New System.Drawing.Size(127, 19)
        Me.opCessioni.TabIndex = 0
        '
        'fmPeriodo
        '
        Me.fmPeriodo.AllowDrop = True
        Me.fmPeriodo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPeriodo.Appearance.Options.UseBackColor = True
        Me.fmPeriodo.Controls.Add(Me.edAnno)
        Me.fmPeriodo.Controls.Add(Me.cbTrimestre)
        Me.fmPeriodo.Controls.Add(Me.lbAnno)
        Me.fmPeriodo.Controls.Add(Me.lbTrimestre)
        Me.fmPeriodo.Controls.Add(Me.lbMese)
        Me.fmPeriodo.Controls.Add(Me.cbMese)
        Me.fmPeriodo.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPeriodo.Location = New System.Drawing.Point(12, 99)
        Me.fmPeriodo.Name = "fmPeriodo"
        Me.fmPeriodo.Size = New System.Drawing.Size(374, 81)
        Me.fmPeriodo.TabIndex = 20
        Me.fmPeriodo.Text = "Periodo"
        '
        'edAnno
        '
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.EditValue = "1900"
        Me.edAnno.Location = New System.Drawing.Point(17, 43)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.NTSDbField = ""
        Me.edAnno.NTSFormat = "0"
        Me.edAnno.NTSForzaVisZoom = False
        Me.edAnno.NTSOldValue = ""
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edAnno.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(54, 20)
        Me.edAnno.TabIndex = 5
        '
        'cbTrimestre
        '
        Me.cbTrimestre.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTrimestre.DataSource = Nothing
        Me.cbTrimestre.DisplayMember = ""
        Me.cbTrimestre.Location = New System.Drawing.Point(215, 43)
        Me.cbTrimestre.Name = "cbTrimestre"
        Me.cbTrimestre.NTSDbField = ""
        Me.cbTrimestre.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTrimestre.Properties.DropDownRows = 30
        CType(Me.cbTrimestre.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTrimestre.SelectedValue = ""
        Me.cbTrimestre.Size = New System.Drawing.Size(132, 20)
        Me.cbTrimestre.TabIndex = 4
        Me.cbTrimestre.ValueMember = ""
        '
        'lbAnno
        '
        Me.lbAnno.AutoSize = True
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(14, 27)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSDbField = ""
        Me.lbAnno.Size = New System.Drawing.Size(32, 13)
        Me.lbAnno.TabIndex = 3
        Me.lbAnno.Text = "Anno"
        Me.lbAnno.UseMnemonic = False
        '
        'lbTrimestre
        '
        Me.lbTrimestre.AutoSize = True
        Me.lbTrimestre.BackColor = System.Drawing.Color.Transparent
        Me.lbTrimestre.Location = New System.Drawing.Point(212, 27)
        Me.lbTrimestre.Name = "lbTrimestre"
        Me.lbTrimestre.NTSDbField = ""
        Me.lbTrimestre.Size = New System.Drawing.Size(52, 13)
        Me.lbTrimestre.TabIndex = 2
        Me.lbTrimestre.Text = "Trimestre"
        Me.lbTrimestre.UseMnemonic = False
        '
        'lbMese
        '
        Me.lbMese.AutoSize = True
        Me.lbMese.BackColor = System.Drawing.Color.Transparent
        Me.lbMese.Location = New System.Drawing.Point(74, 27)
        Me.lbMese.Name = "lbMese"
        Me.lbMese.NTSDbField = ""
        Me.lbMese.Size = New System.Drawing.Size(32, 13)
        Me.lbMese.TabIndex = 1
        Me.lbMese.Text = "Mese"
        Me.lbMese.UseMnemonic = False
        '
        'cbMese
        '
        Me.cbMese.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbMese.DataSource = Nothing
        Me.cbMese.DisplayMember = ""
        Me.cbMese.Location = New System.Drawing.Point(77, 43)
        Me.cbMese.Name = "cbMese"
        Me.cbMese.NTSDbField = ""
        Me.cbMese.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbMese.Properties.DropDownRows = 30
        CType(Me.cbMese.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbMese.SelectedValue = ""
        Me.cbMese.Size = New System.Drawing.Size(132, 20)
        Me.cbMese.TabIndex = 0
        Me.cbMese.ValueMember = ""
        '
        'lbConto
        '
        Me.lbConto.AutoSize = True
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(26, 194)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.NTSDbField = ""
        Me.lbConto.Size = New System.Drawing.Size(87, 13)
        Me.lbConto.TabIndex = 22
        Me.lbConto.Text = "Conto (0 = tutti)"
        Me.lbConto.UseMnemonic = False
        '
        'edConto
        '
        Me.edConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edConto.EditValue = "0"
        Me.edConto.Location = New System.Drawing.Point(227, 187)
        Me.edConto.Name = "edConto"
        Me.edConto.NTSDbField = ""
        Me.edConto.NTSFormat = "0"
        Me.edConto.NTSForzaVisZoom = False
        Me.edConto.NTSOldValue = ""
        Me.edConto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edConto.Properties.Appearance.Options.UseBackColor = True
        Me.edConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edConto.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edConto.Size = New System.Drawing.Size(132, 20)
        Me.edConto.TabIndex = 79
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(300, 12)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(86, 23)
        Me.cmdOk.TabIndex = 80
        Me.cmdOk.Text = "&Conferma"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Location = New System.Drawing.Point(300, 41)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(86, 23)
        Me.cmdAnnulla.TabIndex = 81
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'edNaturaDa
        '
        Me.edNaturaDa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNaturaDa.EditValue = "0"
        Me.edNaturaDa.Location = New System.Drawing.Point(227, 213)
        Me.edNaturaDa.Name = "edNaturaDa"
        Me.edNaturaDa.NTSDbField = ""
        Me.edNaturaDa.NTSFormat = "0"
        Me.edNaturaDa.NTSForzaVisZoom = False
        Me.edNaturaDa.NTSOldValue = ""
        Me.edNaturaDa.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNaturaDa.Properties.Appearance.Options.UseBackColor = True
        Me.edNaturaDa.Properties.Appearance.Options.UseTextOptions = True
        Me.edNaturaDa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNaturaDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNaturaDa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNaturaDa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edNaturaDa.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edNaturaDa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNaturaDa.Size = New System.Drawing.Size(60, 20)
        Me.edNaturaDa.TabIndex = 82
        '
        'edNaturaA
        '
        Me.edNaturaA.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNaturaA.EditValue = "999"
        Me.edNaturaA.Location = New System.Drawing.Point(299, 213)
        Me.edNaturaA.Name = "edNaturaA"
        Me.edNaturaA.NTSDbField = ""
        Me.edNaturaA.NTSFormat = "0"
        Me.edNaturaA.NTSForzaVisZoom = False
        Me.edNaturaA.NTSOldValue = "999"
        Me.edNaturaA.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNaturaA.Properties.Appearance.Options.UseBackColor = True
        Me.edNaturaA.Properties.Appearance.Options.UseTextOptions = True
        Me.edNaturaA.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNaturaA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNaturaA.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNaturaA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNaturaA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNaturaA.Size = New System.Drawing.Size(60, 20)
        Me.edNaturaA.TabIndex = 83
        '
        'lbNatura
        '
        Me.lbNatura.AutoSize = True
        Me.lbNatura.BackColor = System.Drawing.Color.Transparent
        Me.lbNatura.Location = New System.Drawing.Point(26, 216)
        Me.lbNatura.Name = "lbNatura"
        Me.lbNatura.NTSDbField = ""
        Me.lbNatura.Size = New System.Drawing.Size(127, 13)
        Me.lbNatura.TabIndex = 84
        Me.lbNatura.Text = "Natura transazione DA/A"
        Me.lbNatura.UseMnemonic = False
        '
        'cbTipomov
        '
        Me.cbTipomov.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipomov.DataSource = Nothing
        Me.cbTipomov.DisplayMember = ""
        Me.cbTipomov.Location = New System.Drawing.Point(227, 239)
        Me.cbTipomov.Name = "cbTipomov"
        Me.cbTipomov.NTSDbField = ""
        Me.cbTipomov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipomov.Properties.DropDownRows = 30
        CType(Me.cbTipomov.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipomov.SelectedValue = ""
        Me.cbTipomov.Size = New System.Drawing.Size(132, 20)
        Me.cbTipomov.TabIndex = 85
        Me.cbTipomov.ValueMember = ""
        '
        'lbTipomov
        '
        Me.lbTipomov.AutoSize = True
        Me.lbTipomov.BackColor = System.Drawing.Color.Transparent
        Me.lbTipomov.Location = New System.Drawing.Point(26, 242)
        Me.lbTipomov.Name = "lbTipomov"
        Me.lbTipomov.NTSDbField = ""
        Me.lbTipomov.Size = New System.Drawing.Size(78, 13)
        Me.lbTipomov.TabIndex = 86
        Me.lbTipomov.Text = "Tipo movimenti"
        Me.lbTipomov.UseMnemonic = False
        '
        'FRMICSEDA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(398, 268)
        Me.Controls.Add(Me.lbTipomov)
        Me.Controls.Add(Me.cbTipomov)
        Me.Controls.Add(Me.lbNatura)
        Me.Controls.Add(Me.edNaturaA)
        Me.Controls.Add(Me.edNaturaDa)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.edConto)
        Me.Controls.Add(Me.lbConto)
        Me.Controls.Add(Me.fmPeriodo)
        Me.Controls.Add(Me.fmTipoelab)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FRMICSEDA"
        Me.Text = "APRI MOVIMENTI INTRASTAT"
        CType(Me.fmTipoelab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTipoelab.ResumeLayout(False)
        Me.fmTipoelab.PerformLayout()
        CType(Me.opAcquisti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opCessioni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmPeriodo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmPeriodo.ResumeLayout(False)
        Me.fmPeriodo.PerformLayout()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTrimestre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMese.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNaturaDa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNaturaA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipomov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
