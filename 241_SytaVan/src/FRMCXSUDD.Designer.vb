Partial Class FRMCXSUDD
    Inherits FRM__CHIL

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents ckVal As SytaVan.NTSCheckBox
    Public WithEvents ckQta As SytaVan.NTSCheckBox
    Public WithEvents edQta As SytaVan.NTSTextBoxNum
    Public WithEvents edVal As SytaVan.NTSTextBoxNum
    Public WithEvents pnCheck As NTSPanel
    Public WithEvents pnTextbox As NTSPanel
    Public WithEvents lbVal As NTSLabel
    Public WithEvents lbQta As NTSLabel

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents cmdAnnulla As SytaVan.NTSButton

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Private Sub InitializeComponent()
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.ckQta = New SytaVan.NTSCheckBox
        Me.ckVal = New SytaVan.NTSCheckBox
        Me.edQta = New SytaVan.NTSTextBoxNum
        Me.edVal = New SytaVan.NTSTextBoxNum
        Me.pnCheck = New NTSPanel
        Me.pnTextbox = New NTSPanel
        Me.lbVal = New NTSLabel
        Me.lbQta = New NTSLabel
        CType(Me.ckQta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckVal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edVal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCheck.SuspendLayout()
        CType(Me.pnTextbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTextbox.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        '
        'frmPopup.{G}Appearance
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'cmdConferma
        '
        Me.cmdConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConferma.Location = New System.Drawing.Point(264, 7)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(75, 23)
        Me.cmdConferma.TabIndex = 562
        Me.cmdConferma.Text = "Conferma"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.Location = New System.Drawing.Point(264, 36)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(75, 23)
        Me.cmdAnnulla.TabIndex = 563
        Me.cmdAnnulla.Text = "Annulla"
        '
        'ckQta
        '
        Me.ckQta.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckQta.Location = New System.Drawing.Point(1, 13)
        Me.ckQta.Name = "ckQta"
        Me.ckQta.NTSCheckValue = "S"
        Me.ckQta.NTSUnCheckValue = "N"
        '
        'ckQta.Properties
        '
        Me.ckQta.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckQta.Properties.Appearance.Options.UseBackColor = True
        Me.ckQta.Properties.Caption = "Forza valori a 0"
        Me.ckQta.Size = New System.Drawing.Size(99, 19)
        Me.ckQta.TabIndex = 564
        '
        'ckVal
        '
        Me.ckVal.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckVal.Location = New System.Drawing.Point(1, 37)
        Me.ckVal.Name = "ckVal"
        Me.ckVal.NTSCheckValue = "S"
        Me.ckVal.NTSUnCheckValue = "N"
        '
        'ckVal.Properties
        '
        Me.ckVal.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckVal.Properties.Appearance.Options.UseBackColor = True
        Me.ckVal.Properties.Caption = "Forza valori a 0"
        Me.ckVal.Size = New System.Drawing.Size(99, 19)
        Me.ckVal.TabIndex = 566
        '
        'edQta
        '
        Me.edQta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQta.EditValue = "0"
        Me.edQta.Location = New System.Drawing.Point(55, 12)
        Me.edQta.Name = "edQta"
        Me.edQta.NTSDbField = ""
        Me.edQta.NTSFormat = "0"
        Me.edQta.NTSForzaVisZoom = False
        Me.edQta.NTSOldValue = ""
        '
        'edQta.Properties
        '
        Me.edQta.Properties.Appearance.Options.UseTextOptions = True
        Me.edQta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edQta.Properties.MaxLength = 65536
        Me.edQta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQta.Size = New System.Drawing.Size(100, 20)
        Me.edQta.TabIndex = 568
        '
        'edVal
        '
        Me.edVal.Cursor = System.Windows.Forms.Cursors.Default
        Me.edVal.EditValue = "0"
        Me.edVal.Location = New System.Drawing.Point(55, 37)
        Me.edVal.Name = "edVal"
        Me.edVal.NTSDbField = ""
        Me.edVal.NTSFormat = "0"
        Me.edVal.NTSForzaVisZoom = False
        Me.edVal.NTSOldValue = ""
        '
        'edVal.Properties
        '
        Me.edVal.Properties.Appearance.Options.UseTextOptions = True
        Me.edVal.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edVal.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edVal.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edVal.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edVal.Properties.MaxLength = 65536
        Me.edVal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edVal.Size = New System.Drawing.Size(100, 20)
        Me.edVal.TabIndex = 569
        '
        'pnCheck
        '
        Me.pnCheck.AllowDrop = True
        '
        'pnCheck.{G}Appearance
        '
        Me.pnCheck.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCheck.Appearance.Options.UseBackColor = True
        Me.pnCheck.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCheck.Controls.Add(Me.ckQta)
        Me.pnCheck.Controls.Add(Me.ckVal)
        Me.pnCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCheck.Location = New System.Drawing.Point(162, 0)
        Me.pnCheck.Name = "pnCheck"
        Me.pnCheck.Size = New System.Drawing.Size(101, 124)
        Me.pnCheck.TabIndex = 572
        Me.pnCheck.Text = "NtsPanel1"
        '
        'pnTextbox
        '
        Me.pnTextbox.AllowDrop = True
        '
        'pnTextbox.{G}Appearance
        '
        Me.pnTextbox.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTextbox.Appearance.Options.UseBackColor = True
        Me.pnTextbox.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTextbox.Controls.Add(Me.lbVal)
        Me.pnTextbox.Controls.Add(Me.lbQta)
        Me.pnTextbox.Controls.Add(Me.edQta)
        Me.pnTextbox.Controls.Add(Me.edVal)
        Me.pnTextbox.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTextbox.Location = New System.Drawing.Point(1, 0)
        Me.pnTextbox.Name = "pnTextbox"
        Me.pnTextbox.Size = New System.Drawing.Size(161, 121)
        Me.pnTextbox.TabIndex = 573
        Me.pnTextbox.Text = "NtsPanel1"
        '
        'lbVal
        '
        Me.lbVal.AutoSize = True
        Me.lbVal.BackColor = System.Drawing.Color.Transparent
        Me.lbVal.Location = New System.Drawing.Point(3, 40)
        Me.lbVal.Name = "lbVal"
        Me.lbVal.NTSDbField = ""
        Me.lbVal.Size = New System.Drawing.Size(37, 13)
        Me.lbVal.TabIndex = 571
        Me.lbVal.Text = "Valore"
        Me.lbVal.UseMnemonic = False
        '
        'lbQta
        '
        Me.lbQta.AutoSize = True
        Me.lbQta.BackColor = System.Drawing.Color.Transparent
        Me.lbQta.Location = New System.Drawing.Point(3, 15)
        Me.lbQta.Name = "lbQta"
        Me.lbQta.NTSDbField = ""
        Me.lbQta.Size = New System.Drawing.Size(49, 13)
        Me.lbQta.TabIndex = 570
        Me.lbQta.Text = "Quantità"
        Me.lbQta.UseMnemonic = False
        '
        'FRMCXSUDD
        '
        Me.ClientSize = New System.Drawing.Size(351, 66)
        Me.Controls.Add(Me.pnTextbox)
        Me.Controls.Add(Me.pnCheck)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdConferma)
        Me.Name = "FRMCXSUDD"
        Me.Text = "SUDDIVIDI NEI MESI"
        CType(Me.ckQta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckVal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edVal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCheck.ResumeLayout(False)
        Me.pnCheck.PerformLayout()
        CType(Me.pnTextbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTextbox.ResumeLayout(False)
        Me.pnTextbox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
