Partial Public Class FRMRETESS
    Inherits SytaVan.FRM__CHIL

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnFill As SytaVan.NTSPanel
    Friend WithEvents pnTessere As SytaVan.NTSPanel
    Friend WithEvents NtsPanel1 As SytaVan.NTSPanel
    Friend WithEvents cmdAnnulla As SytaVan.NTSButton
    Friend WithEvents cmdPrec As SytaVan.NTSButton
    Friend WithEvents cmdNext As SytaVan.NTSButton
    Friend WithEvents cmdTess1 As SytaVan.NTSButton
    Friend WithEvents cmdTess6 As SytaVan.NTSButton
    Friend WithEvents cmdTess3 As SytaVan.NTSButton
    Friend WithEvents cmdTess5 As SytaVan.NTSButton
    Friend WithEvents cmdTess4 As SytaVan.NTSButton
    Friend WithEvents cmdTess2 As SytaVan.NTSButton
    Friend WithEvents pnAll As SytaVan.NTSPanel
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRETESS))
        Me.pnAll = New SytaVan.NTSPanel()
        Me.pnFill = New SytaVan.NTSPanel()
        Me.pnTessere = New SytaVan.NTSPanel()
        Me.cmdTess6 = New SytaVan.NTSButton()
        Me.cmdTess3 = New SytaVan.NTSButton()
        Me.cmdTess5 = New SytaVan.NTSButton()
        Me.cmdTess4 = New SytaVan.NTSButton()
        Me.cmdTess2 = New SytaVan.NTSButton()
        Me.cmdTess1 = New SytaVan.NTSButton()
        Me.NtsPanel1 = New SytaVan.NTSPanel()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.cmdPrec = New SytaVan.NTSButton()
        Me.cmdNext = New SytaVan.NTSButton()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFill.SuspendLayout()
        CType(Me.pnTessere, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTessere.SuspendLayout()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel1.SuspendLayout()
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
        'pnAll
        '
        Me.pnAll.AllowDrop = True
        Me.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAll.Appearance.Options.UseBackColor = True
        Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAll.Controls.Add(Me.pnFill)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(411, 224)
        Me.pnAll.TabIndex = 9
        Me.pnAll.Text = "NtsPanel1"
        '
        'pnFill
        '
        Me.pnFill.AllowDrop = True
        Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFill.Appearance.Options.UseBackColor = True
        Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFill.Controls.Add(Me.NtsPanel1)
        Me.pnFill.Controls.Add(Me.pnTessere)
        Me.pnFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFill.Location = New System.Drawing.Point(0, 0)
        Me.pnFill.Name = "pnFill"
        Me.pnFill.NTSActiveTrasparency = True
        Me.pnFill.Size = New System.Drawing.Size(411, 224)
        Me.pnFill.TabIndex = 1
        Me.pnFill.Text = "NtsPanel1"
        '
        'pnTessere
        '
        Me.pnTessere.AllowDrop = True
        Me.pnTessere.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTessere.Appearance.Options.UseBackColor = True
        Me.pnTessere.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTessere.Controls.Add(Me.cmdTess6)
        Me.pnTessere.Controls.Add(Me.cmdTess3)
        Me.pnTessere.Controls.Add(Me.cmdTess5)
        Me.pnTessere.Controls.Add(Me.cmdTess4)
        Me.pnTessere.Controls.Add(Me.cmdTess2)
        Me.pnTessere.Controls.Add(Me.cmdTess1)
        Me.pnTessere.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTessere.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTessere.Location = New System.Drawing.Point(0, 0)
        Me.pnTessere.Name = "pnTessere"
        Me.pnTessere.NTSActiveTrasparency = True
        Me.pnTessere.Size = New System.Drawing.Size(411, 164)
        Me.pnTessere.TabIndex = 1
        Me.pnTessere.Text = "NtsPanel2"
        '
        'cmdTess6
        '
        Me.cmdTess6.Appearance.Options.UseTextOptions = True
        Me.cmdTess6.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdTess6.ImageText = ""
        Me.cmdTess6.Location = New System.Drawing.Point(276, 85)
        Me.cmdTess6.Name = "cmdTess6"
        Me.cmdTess6.NTSContextMenu = Nothing
        Me.cmdTess6.Size = New System.Drawing.Size(130, 75)
        Me.cmdTess6.TabIndex = 1
        '
        'cmdTess3
        '
        Me.cmdTess3.Appearance.Options.UseTextOptions = True
        Me.cmdTess3.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdTess3.ImageText = ""
        Me.cmdTess3.Location = New System.Drawing.Point(276, 4)
        Me.cmdTess3.Name = "cmdTess3"
        Me.cmdTess3.NTSContextMenu = Nothing
        Me.cmdTess3.Size = New System.Drawing.Size(130, 75)
        Me.cmdTess3.TabIndex = 1
        '
        'cmdTess5
        '
        Me.cmdTess5.Appearance.Options.UseTextOptions = True
        Me.cmdTess5.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdTess5.ImageText = ""
        Me.cmdTess5.Location = New System.Drawing.Point(140, 85)
        Me.cmdTess5.Name = "cmdTess5"
        Me.cmdTess5.NTSContextMenu = Nothing
        Me.cmdTess5.Size = New System.Drawing.Size(130, 75)
        Me.cmdTess5.TabIndex = 1
        '
        'cmdTess4
        '
        Me.cmdTess4.Appearance.Options.UseTextOptions = True
        Me.cmdTess4.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdTess4.ImageText = ""
        Me.cmdTess4.Location = New System.Drawing.Point(4, 85)
        Me.cmdTess4.Name = "cmdTess4"
        Me.cmdTess4.NTSContextMenu = Nothing
        Me.cmdTess4.Size = New System.Drawing.Size(130, 75)
        Me.cmdTess4.TabIndex = 1
        '
        'cmdTess2
        '
        Me.cmdTess2.Appearance.Options.UseTextOptions = True
        Me.cmdTess2.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdTess2.ImageText = ""
        Me.cmdTess2.Location = New System.Drawing.Point(140, 4)
        Me.cmdTess2.Name = "cmdTess2"
        Me.cmdTess2.NTSContextMenu = Nothing
        Me.cmdTess2.Size = New System.Drawing.Size(130, 75)
        Me.cmdTess2.TabIndex = 1
        '
        'cmdTess1
        '
        Me.cmdTess1.Appearance.Options.UseTextOptions = True
        Me.cmdTess1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdTess1.ImageText = ""
        Me.cmdTess1.Location = New System.Drawing.Point(4, 4)
        Me.cmdTess1.Name = "cmdTess1"
        Me.cmdTess1.NTSContextMenu = Nothing
        Me.cmdTess1.Size = New System.Drawing.Size(130, 75)
        Me.cmdTess1.TabIndex = 1
        '
        'NtsPanel1
        '
        Me.NtsPanel1.AllowDrop = True
        Me.NtsPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel1.Appearance.Options.UseBackColor = True
        Me.NtsPanel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel1.Controls.Add(Me.cmdAnnulla)
        Me.NtsPanel1.Controls.Add(Me.cmdPrec)
        Me.NtsPanel1.Controls.Add(Me.cmdNext)
        Me.NtsPanel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.NtsPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel1.Location = New System.Drawing.Point(0, 164)
        Me.NtsPanel1.Name = "NtsPanel1"
        Me.NtsPanel1.NTSActiveTrasparency = True
        Me.NtsPanel1.Size = New System.Drawing.Size(411, 60)
        Me.NtsPanel1.TabIndex = 2
        Me.NtsPanel1.Text = "NtsPanel1"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Appearance.Options.UseTextOptions = True
        Me.cmdAnnulla.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(168, 3)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(75, 54)
        Me.cmdAnnulla.TabIndex = 0
        Me.cmdAnnulla.Text = "Senza tessera"
        '
        'cmdPrec
        '
        Me.cmdPrec.Image = CType(resources.GetObject("cmdPrec.Image"), System.Drawing.Image)
        Me.cmdPrec.ImageText = ""
        Me.cmdPrec.Location = New System.Drawing.Point(3, 3)
        Me.cmdPrec.Name = "cmdPrec"
        Me.cmdPrec.NTSContextMenu = Nothing
        Me.cmdPrec.Size = New System.Drawing.Size(75, 54)
        Me.cmdPrec.TabIndex = 1
        '
        'cmdNext
        '
        Me.cmdNext.Image = CType(resources.GetObject("cmdNext.Image"), System.Drawing.Image)
        Me.cmdNext.ImageText = ""
        Me.cmdNext.Location = New System.Drawing.Point(333, 3)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.NTSContextMenu = Nothing
        Me.cmdNext.Size = New System.Drawing.Size(75, 54)
        Me.cmdNext.TabIndex = 0
        '
        'FRMRETESS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(411, 224)
        Me.Controls.Add(Me.pnAll)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMRETESS"
        Me.Text = "SCELTA TESSERA CLIENTE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        CType(Me.pnTessere, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTessere.ResumeLayout(False)
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
