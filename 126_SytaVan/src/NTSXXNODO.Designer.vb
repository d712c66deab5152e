Partial Class NTSXXNODO
    Inherits SytaVan.NTSUserControl

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents pnNodo As SytaVan.NTSPanel
    Public WithEvents lbTesto As SytaVan.NTSLabel
    Public WithEvents lbNote As SytaVan.NTSLabel
    Public WithEvents pcImage As SytaVan.NTSPictureBox

    Public Overridable Sub InitializeComponent()
        Me.pnNodo = New SytaVan.NTSPanel
        Me.lbNote = New SytaVan.NTSLabel
        Me.lbTesto = New SytaVan.NTSLabel
        Me.pcImage = New SytaVan.NTSPictureBox
        CType(Me.pnNodo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnNodo.SuspendLayout()
        CType(Me.pcImage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnNodo
        '
        Me.pnNodo.AllowDrop = True
        Me.pnNodo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnNodo.Appearance.Options.UseBackColor = True
        Me.pnNodo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnNodo.Controls.Add(Me.lbNote)
        Me.pnNodo.Controls.Add(Me.lbTesto)
        Me.pnNodo.Controls.Add(Me.pcImage)
        Me.pnNodo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnNodo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnNodo.Location = New System.Drawing.Point(0, 0)
        Me.pnNodo.Name = "pnNodo"
        Me.pnNodo.Size = New System.Drawing.Size(174, 46)
        Me.pnNodo.TabIndex = 0
        Me.pnNodo.Text = "NtsPanel1"
        '
        'lbNote
        '
        Me.lbNote.BackColor = System.Drawing.SystemColors.Info
        Me.lbNote.Location = New System.Drawing.Point(0, 47)
        Me.lbNote.Name = "lbNote"
        Me.lbNote.NTSDbField = ""
        Me.lbNote.Size = New System.Drawing.Size(174, 103)
        Me.lbNote.TabIndex = 2
        '
        'lbTesto
        '
        Me.lbTesto.BackColor = System.Drawing.SystemColors.Info
        Me.lbTesto.Location = New System.Drawing.Point(50, 0)
        Me.lbTesto.Name = "lbTesto"
        Me.lbTesto.NTSDbField = ""
        Me.lbTesto.Size = New System.Drawing.Size(126, 46)
        Me.lbTesto.TabIndex = 1
        '
        'pcImage
        '
        Me.pcImage.AllowDrop = True
        Me.pcImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pcImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.pcImage.Location = New System.Drawing.Point(0, 0)
        Me.pcImage.Name = "pcImage"
        Me.pcImage.Padding = New System.Windows.Forms.Padding(5)
        Me.pcImage.Properties.Appearance.BackColor = System.Drawing.Color.Black
        Me.pcImage.Properties.Appearance.Options.UseBackColor = True
        Me.pcImage.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pcImage.Properties.ShowMenu = False
        Me.pcImage.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
        Me.pcImage.Size = New System.Drawing.Size(50, 46)
        Me.pcImage.TabIndex = 0
        '
        'NTSXXNODO
        '
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.pnNodo)
        Me.Name = "NTSXXNODO"
        Me.Size = New System.Drawing.Size(174, 46)
        CType(Me.pnNodo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnNodo.ResumeLayout(False)
        CType(Me.pcImage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
