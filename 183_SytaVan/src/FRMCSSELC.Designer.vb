Partial Public Class FRMCSSELC

    Public WithEvents pnSelc As SytaVan.NTSPanel
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents lbCodchia As SytaVan.NTSLabel
    Public WithEvents edCodchia As SytaVan.NTSTextBoxNum
    Public WithEvents lbXxcodchia As SytaVan.NTSLabel

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Overridable Sub InitializeComponent()
        Me.pnSelc = New SytaVan.NTSPanel()
        Me.lbXxcodchia = New SytaVan.NTSLabel()
        Me.lbCodchia = New SytaVan.NTSLabel()
        Me.edCodchia = New SytaVan.NTSTextBoxNum()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.cmdOk = New SytaVan.NTSButton()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnSelc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnSelc.SuspendLayout()
        CType(Me.edCodchia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnSelc
        '
        Me.pnSelc.AllowDrop = True
        Me.pnSelc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnSelc.Appearance.Options.UseBackColor = True
        Me.pnSelc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnSelc.Controls.Add(Me.lbXxcodchia)
        Me.pnSelc.Controls.Add(Me.lbCodchia)
        Me.pnSelc.Controls.Add(Me.edCodchia)
        Me.pnSelc.Controls.Add(Me.cmdAnnulla)
        Me.pnSelc.Controls.Add(Me.cmdOk)
        Me.pnSelc.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnSelc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnSelc.Location = New System.Drawing.Point(0, 0)
        Me.pnSelc.Name = "pnSelc"
        Me.pnSelc.NTSActiveTrasparency = True
        Me.pnSelc.Size = New System.Drawing.Size(555, 87)
        Me.pnSelc.TabIndex = 0
        Me.pnSelc.Text = "NtsPanel1"
        '
        'lbXxcodchia
        '
        Me.lbXxcodchia.BackColor = System.Drawing.Color.Transparent
        Me.lbXxcodchia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXxcodchia.Location = New System.Drawing.Point(210, 12)
        Me.lbXxcodchia.Name = "lbXxcodchia"
        Me.lbXxcodchia.NTSDbField = ""
        Me.lbXxcodchia.Size = New System.Drawing.Size(241, 20)
        Me.lbXxcodchia.TabIndex = 22
        Me.lbXxcodchia.Tooltip = ""
        Me.lbXxcodchia.UseMnemonic = False
        '
        'lbCodchia
        '
        Me.lbCodchia.AutoSize = True
        Me.lbCodchia.BackColor = System.Drawing.Color.Transparent
        Me.lbCodchia.Location = New System.Drawing.Point(12, 15)
        Me.lbCodchia.Name = "lbCodchia"
        Me.lbCodchia.NTSDbField = ""
        Me.lbCodchia.Size = New System.Drawing.Size(66, 13)
        Me.lbCodchia.TabIndex = 7
        Me.lbCodchia.Text = "ID Chiamata"
        Me.lbCodchia.Tooltip = ""
        Me.lbCodchia.UseMnemonic = False
        '
        'edCodchia
        '
        Me.edCodchia.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodchia.Location = New System.Drawing.Point(104, 12)
        Me.edCodchia.Name = "edCodchia"
        Me.edCodchia.NTSDbField = ""
        Me.edCodchia.NTSFormat = "0"
        Me.edCodchia.NTSForzaVisZoom = False
        Me.edCodchia.NTSOldValue = ""
        Me.edCodchia.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodchia.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodchia.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodchia.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodchia.Properties.AutoHeight = False
        Me.edCodchia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodchia.Properties.MaxLength = 65536
        Me.edCodchia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodchia.Size = New System.Drawing.Size(100, 20)
        Me.edCodchia.TabIndex = 6
        Me.edCodchia.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edCodchia.TextInt = 0
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(469, 41)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(75, 26)
        Me.cmdAnnulla.TabIndex = 5
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(469, 12)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.NTSContextMenu = Nothing
        Me.cmdOk.Size = New System.Drawing.Size(75, 26)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "OK"
        '
        'FRMCSSELC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(555, 87)
        Me.Controls.Add(Me.pnSelc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMCSSELC"
        Me.Text = "SELEZIONA CHIAMATA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnSelc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnSelc.ResumeLayout(False)
        Me.pnSelc.PerformLayout()
        CType(Me.edCodchia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
