Partial Class FRMCPSE2P
    Inherits SytaVan.FRM__CHIL

    'Form esegue il Dispose del componenti dopo la chiusura
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents pnSe2p As SytaVan.NTSPanel
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents pnDati As SytaVan.NTSPanel
    Public WithEvents edConfiguratore As SytaVan.NTSTextBoxStr
    Public WithEvents lbConfiguratore As SytaVan.NTSLabel
    Public WithEvents ckListini As SytaVan.NTSCheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents ckLingua As SytaVan.NTSCheckBox


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public Overridable Sub InitializeComponent()
        Me.pnSe2p = New SytaVan.NTSPanel
        Me.pnDati = New SytaVan.NTSPanel
        Me.ckListini = New SytaVan.NTSCheckBox
        Me.edConfiguratore = New SytaVan.NTSTextBoxStr
        Me.lbConfiguratore = New SytaVan.NTSLabel
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.ckLingua = New SytaVan.NTSCheckBox
        CType(Me.pnSe2p, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnSe2p.SuspendLayout()
        CType(Me.pnDati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDati.SuspendLayout()
        CType(Me.ckListini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edConfiguratore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckLingua.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnSe2p
        '
        Me.pnSe2p.AllowDrop = True
        Me.pnSe2p.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnSe2p.Appearance.Options.UseBackColor = True
        Me.pnSe2p.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnSe2p.Controls.Add(Me.pnDati)
        Me.pnSe2p.Controls.Add(Me.cmdAnnulla)
        Me.pnSe2p.Controls.Add(Me.cmdOk)
        Me.pnSe2p.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnSe2p.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnSe2p.Location = New System.Drawing.Point(0, 0)
        Me.pnSe2p.Name = "pnSe2p"
        Me.pnSe2p.Size = New System.Drawing.Size(389, 67)
        Me.pnSe2p.TabIndex = 0
        Me.pnSe2p.Text = "NtsPanel1"
        '
        'pnDati
        '
        Me.pnDati.AllowDrop = True
        Me.pnDati.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDati.Appearance.Options.UseBackColor = True
        Me.pnDati.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDati.Controls.Add(Me.ckLingua)
        Me.pnDati.Controls.Add(Me.ckListini)
        Me.pnDati.Controls.Add(Me.edConfiguratore)
        Me.pnDati.Controls.Add(Me.lbConfiguratore)
        Me.pnDati.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDati.Location = New System.Drawing.Point(3, 3)
        Me.pnDati.Name = "pnDati"
        Me.pnDati.Size = New System.Drawing.Size(270, 59)
        Me.pnDati.TabIndex = 23
        Me.pnDati.Text = "NtsPanel1"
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
        Me.ckListini.Properties.Caption = "Duplica Listini"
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
        Me.edConfiguratore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
        'ckLingua
        '
        Me.ckLingua.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckLingua.EditValue = True
        Me.ckLingua.Location = New System.Drawing.Point(114, 35)
        Me.ckLingua.Name = "ckLingua"
        Me.ckLingua.NTSCheckValue = "S"
        Me.ckLingua.NTSUnCheckValue = "N"
        Me.ckLingua.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckLingua.Properties.Appearance.Options.UseBackColor = True
        Me.ckLingua.Properties.Caption = "Duplica Descr. in Lingua"
        Me.ckLingua.Size = New System.Drawing.Size(145, 19)
        Me.ckLingua.TabIndex = 80
        '
        'FRMCPSE2P
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.cmdAnnulla
        Me.ClientSize = New System.Drawing.Size(389, 67)
        Me.Controls.Add(Me.pnSe2p)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FRMCPSE2P"
        Me.Text = "NUOVO/APRI/DUPLICA CONFIGURATORE"
        CType(Me.pnSe2p, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnSe2p.ResumeLayout(False)
        CType(Me.pnDati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDati.ResumeLayout(False)
        Me.pnDati.PerformLayout()
        CType(Me.ckListini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edConfiguratore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckLingua.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
