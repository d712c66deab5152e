Partial Class FRMCSSECO
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdAnnulla As NTSButton
    Public WithEvents cmdOk As NTSButton
    Public WithEvents lbNumcontr As NTSLabel
    Public WithEvents edNumcontr As NTSTextBoxNum
    Public WithEvents pnSeco As NTSPanel

    Public Overridable Sub InitializeComponent()
        Me.cmdAnnulla = New NTSButton()
        Me.cmdOk = New NTSButton()
        Me.pnSeco = New NTSPanel()
        Me.lbNumcontr = New NTSLabel()
        Me.edNumcontr = New NTSTextBoxNum()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnSeco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnSeco.SuspendLayout()
        CType(Me.edNumcontr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.frmAuto.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(285, 42)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(119, 26)
        Me.cmdAnnulla.TabIndex = 14
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(285, 12)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.NTSContextMenu = Nothing
        Me.cmdOk.Size = New System.Drawing.Size(119, 26)
        Me.cmdOk.TabIndex = 12
        Me.cmdOk.Text = "&Ok"
        '
        'pnSeco
        '
        Me.pnSeco.AllowDrop = True
        Me.pnSeco.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnSeco.Appearance.Options.UseBackColor = True
        Me.pnSeco.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnSeco.Controls.Add(Me.lbNumcontr)
        Me.pnSeco.Controls.Add(Me.edNumcontr)
        Me.pnSeco.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnSeco.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnSeco.Location = New System.Drawing.Point(0, 0)
        Me.pnSeco.Name = "pnSeco"
        Me.pnSeco.NTSActiveTrasparency = True
        Me.pnSeco.Size = New System.Drawing.Size(279, 89)
        Me.pnSeco.TabIndex = 22
        Me.pnSeco.Text = "NtsPanel1"
        '
        'lbNumcontr
        '
        Me.lbNumcontr.AutoSize = True
        Me.lbNumcontr.BackColor = System.Drawing.Color.Transparent
        Me.lbNumcontr.Location = New System.Drawing.Point(21, 28)
        Me.lbNumcontr.Name = "lbNumcontr"
        Me.lbNumcontr.NTSDbField = ""
        Me.lbNumcontr.Size = New System.Drawing.Size(96, 13)
        Me.lbNumcontr.TabIndex = 1
        Me.lbNumcontr.Text = "Numero contratto:"
        Me.lbNumcontr.Tooltip = ""
        Me.lbNumcontr.UseMnemonic = False
        '
        'edNumcontr
        '
        Me.edNumcontr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumcontr.Location = New System.Drawing.Point(127, 25)
        Me.edNumcontr.Name = "edNumcontr"
        Me.edNumcontr.NTSDbField = ""
        Me.edNumcontr.NTSFormat = "0"
        Me.edNumcontr.NTSForzaVisZoom = False
        Me.edNumcontr.NTSOldValue = ""
        Me.edNumcontr.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumcontr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumcontr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumcontr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumcontr.Properties.AutoHeight = False
        Me.edNumcontr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumcontr.Properties.MaxLength = 65536
        Me.edNumcontr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumcontr.Size = New System.Drawing.Size(108, 20)
        Me.edNumcontr.TabIndex = 0
        '
        'FRMCSSECO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(415, 89)
        Me.Controls.Add(Me.pnSeco)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMCSSECO"
        Me.Text = "NUOVO/SELEZIONE CONTRATTO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnSeco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnSeco.ResumeLayout(False)
        Me.pnSeco.PerformLayout()
        CType(Me.edNumcontr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
