Partial Class NTSXXPIVT

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.pvPivotGrid = New DevExpress.XtraPivotGrid.PivotGridControl
        CType(Me.pvPivotGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pvPivotGrid
        '
        Me.pvPivotGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.pvPivotGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pvPivotGrid.Location = New System.Drawing.Point(0, 0)
        Me.pvPivotGrid.LookAndFeel.SkinName = "Blue"
        Me.pvPivotGrid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pvPivotGrid.Name = "pvPivotGrid"
        Me.pvPivotGrid.Size = New System.Drawing.Size(504, 294)
        Me.pvPivotGrid.TabIndex = 0
        '
        'NTSXXPIVT
        '
        Me.Controls.Add(Me.pvPivotGrid)
        Me.Name = "NTSXXPIVT"
        Me.Size = New System.Drawing.Size(504, 294)
        CType(Me.pvPivotGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents pvPivotGrid As DevExpress.XtraPivotGrid.PivotGridControl

End Class
