Partial Class FRMCPIMPO
    Inherits SytaVan.FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Necessaria per la gestione della finestra di progettazione di Windows Form.
    Private components As System.ComponentModel.IContainer

    Public Overridable Sub InitializeComponent()
        Me.pnImpo = New NTSPanel
        Me.pnDati2 = New NTSPanel
        Me.pnDati = New NTSPanel
        Me.lbMsg2 = New NTSLabel
        Me.lbMsg1 = New NTSLabel
        Me.ckLingua = New NTSCheckBox
        Me.ckListini = New NTSCheckBox
        Me.edConfiguratore = New NTSTextBoxStr
        Me.lbConfiguratore = New NTSLabel
        Me.cmdAnnulla = New NTSButton
        Me.cmdOk = New NTSButton
        Me.fmCodcasella = New NTSGroupBox
        Me.optCodcasella3 = New NTSRadioButton
        Me.optCodcasella2 = New NTSRadioButton
        Me.optCodcasella1 = New NTSRadioButton
        Me.edPrefsuf = New NTSTextBoxStr
        Me.lbPrefsuf = New NTSLabel
        CType(Me.pnImpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnImpo.SuspendLayout()
        CType(Me.pnDati2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDati2.SuspendLayout()
        CType(Me.pnDati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDati.SuspendLayout()
        CType(Me.ckLingua.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckListini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edConfiguratore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmCodcasella, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmCodcasella.SuspendLayout()
        CType(Me.optCodcasella3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCodcasella2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCodcasella1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPrefsuf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnImpo
        '
        Me.pnImpo.AllowDrop = True
        Me.pnImpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnImpo.Appearance.Options.UseBackColor = True
        Me.pnImpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnImpo.Controls.Add(Me.pnDati2)
        Me.pnImpo.Controls.Add(Me.pnDati)
        Me.pnImpo.Controls.Add(Me.cmdAnnulla)
        Me.pnImpo.Controls.Add(Me.cmdOk)
        Me.pnImpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnImpo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnImpo.Location = New System.Drawing.Point(0, 0)
        Me.pnImpo.Name = "pnImpo"
        Me.pnImpo.Size = New System.Drawing.Size(377, 213)
        Me.pnImpo.TabIndex = 0
        Me.pnImpo.Text = "NtsPanel1"
        '
        'pnDati2
        '
        Me.pnDati2.AllowDrop = True
        Me.pnDati2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDati2.Appearance.Options.UseBackColor = True
        Me.pnDati2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDati2.Controls.Add(Me.fmCodcasella)
        Me.pnDati2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDati2.Location = New System.Drawing.Point(3, 96)
        Me.pnDati2.Name = "pnDati2"
        Me.pnDati2.Size = New System.Drawing.Size(369, 114)
        Me.pnDati2.TabIndex = 24
        Me.pnDati2.Text = "NtsPanel1"
        '
        'pnDati
        '
        Me.pnDati.AllowDrop = True
        Me.pnDati.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDati.Appearance.Options.UseBackColor = True
        Me.pnDati.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDati.Controls.Add(Me.lbMsg2)
        Me.pnDati.Controls.Add(Me.lbMsg1)
        Me.pnDati.Controls.Add(Me.ckLingua)
        Me.pnDati.Controls.Add(Me.ckListini)
        Me.pnDati.Controls.Add(Me.edConfiguratore)
        Me.pnDati.Controls.Add(Me.lbConfiguratore)
        Me.pnDati.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDati.Location = New System.Drawing.Point(3, 3)
        Me.pnDati.Name = "pnDati"
        Me.pnDati.Size = New System.Drawing.Size(283, 92)
        Me.pnDati.TabIndex = 23
        Me.pnDati.Text = "NtsPanel1"
        '
        'lbMsg2
        '
        Me.lbMsg2.AutoSize = True
        Me.lbMsg2.BackColor = System.Drawing.Color.Transparent
        Me.lbMsg2.Location = New System.Drawing.Point(18, 75)
        Me.lbMsg2.Name = "lbMsg2"
        Me.lbMsg2.NTSDbField = ""
        Me.lbMsg2.Size = New System.Drawing.Size(223, 13)
        Me.lbMsg2.TabIndex = 82
        Me.lbMsg2.Text = "   'cod. casella' non vuoto dopo l'importazione"
        Me.lbMsg2.Tooltip = ""
        Me.lbMsg2.UseMnemonic = False
        '
        'lbMsg1
        '
        Me.lbMsg1.AutoSize = True
        Me.lbMsg1.BackColor = System.Drawing.Color.Transparent
        Me.lbMsg1.Location = New System.Drawing.Point(9, 60)
        Me.lbMsg1.Name = "lbMsg1"
        Me.lbMsg1.NTSDbField = ""
        Me.lbMsg1.Size = New System.Drawing.Size(264, 13)
        Me.lbMsg1.TabIndex = 81
        Me.lbMsg1.Text = "(*) sarà comunque possibile, solo per le caselle aventi"
        Me.lbMsg1.Tooltip = ""
        Me.lbMsg1.UseMnemonic = False
        '
        'ckLingua
        '
        Me.ckLingua.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckLingua.EditValue = True
        Me.ckLingua.Location = New System.Drawing.Point(122, 35)
        Me.ckLingua.Name = "ckLingua"
        Me.ckLingua.NTSCheckValue = "S"
        Me.ckLingua.NTSUnCheckValue = "N"
        Me.ckLingua.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckLingua.Properties.Appearance.Options.UseBackColor = True
        Me.ckLingua.Properties.Caption = "Importa Descr. in Lingua"
        Me.ckLingua.Size = New System.Drawing.Size(145, 19)
        Me.ckLingua.TabIndex = 80
        '
        'ckListini
        '
        Me.ckListini.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckListini.EditValue = True
        Me.ckListini.Location = New System.Drawing.Point(9, 35)
        Me.ckListini.Name = "ckListini"
        Me.ckListini.NTSCheckValue = "S"
        Me.ckListini.NTSUnCheckValue = "N"
        Me.ckListini.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckListini.Properties.Appearance.Options.UseBackColor = True
        Me.ckListini.Properties.Caption = "Importa Listini(*)"
        Me.ckListini.Size = New System.Drawing.Size(99, 19)
        Me.ckListini.TabIndex = 79
        '
        'edConfiguratore
        '
        Me.edConfiguratore.Cursor = System.Windows.Forms.Cursors.Default
        Me.edConfiguratore.Location = New System.Drawing.Point(109, 7)
        Me.edConfiguratore.Name = "edConfiguratore"
        Me.edConfiguratore.NTSDbField = ""
        Me.edConfiguratore.NTSForzaVisZoom = False
        Me.edConfiguratore.NTSOldValue = ""
        Me.edConfiguratore.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edConfiguratore.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edConfiguratore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edConfiguratore.Properties.MaxLength = 65536
        Me.edConfiguratore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edConfiguratore.Size = New System.Drawing.Size(150, 20)
        Me.edConfiguratore.TabIndex = 20
        '
        'lbConfiguratore
        '
        Me.lbConfiguratore.AutoSize = True
        Me.lbConfiguratore.BackColor = System.Drawing.Color.Transparent
        Me.lbConfiguratore.Location = New System.Drawing.Point(3, 10)
        Me.lbConfiguratore.Name = "lbConfiguratore"
        Me.lbConfiguratore.NTSDbField = ""
        Me.lbConfiguratore.Size = New System.Drawing.Size(100, 13)
        Me.lbConfiguratore.TabIndex = 19
        Me.lbConfiguratore.Text = "Cod. Configuratore"
        Me.lbConfiguratore.Tooltip = ""
        Me.lbConfiguratore.UseMnemonic = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(292, 36)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(80, 24)
        Me.cmdAnnulla.TabIndex = 21
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(292, 10)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 24)
        Me.cmdOk.TabIndex = 20
        Me.cmdOk.Text = "&Ok"
        '
        'fmCodcasella
        '
        Me.fmCodcasella.AllowDrop = True
        Me.fmCodcasella.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmCodcasella.Appearance.Options.UseBackColor = True
        Me.fmCodcasella.Controls.Add(Me.lbPrefsuf)
        Me.fmCodcasella.Controls.Add(Me.edPrefsuf)
        Me.fmCodcasella.Controls.Add(Me.optCodcasella3)
        Me.fmCodcasella.Controls.Add(Me.optCodcasella2)
        Me.fmCodcasella.Controls.Add(Me.optCodcasella1)
        Me.fmCodcasella.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmCodcasella.Location = New System.Drawing.Point(6, 5)
        Me.fmCodcasella.Name = "fmCodcasella"
        Me.fmCodcasella.Size = New System.Drawing.Size(360, 107)
        Me.fmCodcasella.TabIndex = 49
        Me.fmCodcasella.Text = "Modalità di determ. del 'Cod. Casella' di destinazione, se già esistente:"
        '
        'optCodcasella3
        '
        Me.optCodcasella3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCodcasella3.Location = New System.Drawing.Point(6, 60)
        Me.optCodcasella3.Name = "optCodcasella3"
        Me.optCodcasella3.NTSCheckValue = "S"
        Me.optCodcasella3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optCodcasella3.Properties.Appearance.Options.UseBackColor = True
        Me.optCodcasella3.Properties.Caption = "Mediante 'Cod. Casella' originario + suffisso"
        Me.optCodcasella3.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optCodcasella3.Size = New System.Drawing.Size(307, 19)
        Me.optCodcasella3.TabIndex = 41
        '
        'optCodcasella2
        '
        Me.optCodcasella2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCodcasella2.Location = New System.Drawing.Point(6, 41)
        Me.optCodcasella2.Name = "optCodcasella2"
        Me.optCodcasella2.NTSCheckValue = "S"
        Me.optCodcasella2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optCodcasella2.Properties.Appearance.Options.UseBackColor = True
        Me.optCodcasella2.Properties.Caption = "Mediante prefisso + 'Cod. Casella' originario"
        Me.optCodcasella2.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optCodcasella2.Size = New System.Drawing.Size(307, 19)
        Me.optCodcasella2.TabIndex = 40
        '
        'optCodcasella1
        '
        Me.optCodcasella1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCodcasella1.EditValue = True
        Me.optCodcasella1.Location = New System.Drawing.Point(6, 22)
        Me.optCodcasella1.Name = "optCodcasella1"
        Me.optCodcasella1.NTSCheckValue = "S"
        Me.optCodcasella1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optCodcasella1.Properties.Appearance.Options.UseBackColor = True
        Me.optCodcasella1.Properties.Caption = "Nessuna, il 'Cod. Casella' rimarrà vuoto"
        Me.optCodcasella1.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optCodcasella1.Size = New System.Drawing.Size(307, 19)
        Me.optCodcasella1.TabIndex = 39
        '
        'edPrefsuf
        '
        Me.edPrefsuf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPrefsuf.Location = New System.Drawing.Point(164, 82)
        Me.edPrefsuf.Name = "edPrefsuf"
        Me.edPrefsuf.NTSDbField = ""
        Me.edPrefsuf.NTSForzaVisZoom = False
        Me.edPrefsuf.NTSOldValue = ""
        Me.edPrefsuf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPrefsuf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPrefsuf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPrefsuf.Properties.MaxLength = 65536
        Me.edPrefsuf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPrefsuf.Size = New System.Drawing.Size(150, 20)
        Me.edPrefsuf.TabIndex = 42
        '
        'lbPrefsuf
        '
        Me.lbPrefsuf.AutoSize = True
        Me.lbPrefsuf.BackColor = System.Drawing.Color.Transparent
        Me.lbPrefsuf.Location = New System.Drawing.Point(10, 85)
        Me.lbPrefsuf.Name = "lbPrefsuf"
        Me.lbPrefsuf.NTSDbField = ""
        Me.lbPrefsuf.Size = New System.Drawing.Size(148, 13)
        Me.lbPrefsuf.TabIndex = 43
        Me.lbPrefsuf.Text = "Prefisso/Suffisso da applicare"
        Me.lbPrefsuf.Tooltip = ""
        Me.lbPrefsuf.UseMnemonic = False
        '
        'FRMCPIMPO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.cmdAnnulla
        Me.ClientSize = New System.Drawing.Size(377, 213)
        Me.Controls.Add(Me.pnImpo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FRMCPIMPO"
        Me.Text = "SELEZIONA CONFIGURATORE"
        CType(Me.pnImpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnImpo.ResumeLayout(False)
        CType(Me.pnDati2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDati2.ResumeLayout(False)
        CType(Me.pnDati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDati.ResumeLayout(False)
        Me.pnDati.PerformLayout()
        CType(Me.ckLingua.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckListini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edConfiguratore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmCodcasella, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmCodcasella.ResumeLayout(False)
        Me.fmCodcasella.PerformLayout()
        CType(Me.optCodcasella3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCodcasella2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCodcasella1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPrefsuf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents pnImpo As NTSPanel
    Public WithEvents cmdAnnulla As NTSButton
    Public WithEvents cmdOk As NTSButton
    Public WithEvents pnDati As NTSPanel
    Public WithEvents pnDati2 As NTSPanel
    Public WithEvents edConfiguratore As NTSTextBoxStr
    Public WithEvents lbConfiguratore As NTSLabel
    Public WithEvents ckListini As NTSCheckBox
    Public WithEvents ckLingua As NTSCheckBox
    Public WithEvents lbMsg1 As NTSLabel
    Public WithEvents lbMsg2 As NTSLabel
    Public WithEvents fmCodcasella As NTSGroupBox
    Public WithEvents optCodcasella3 As NTSRadioButton
    Public WithEvents optCodcasella2 As NTSRadioButton
    Public WithEvents optCodcasella1 As NTSRadioButton
    Public WithEvents edPrefsuf As NTSTextBoxStr
    Public WithEvents lbPrefsuf As NTSLabel
End Class
