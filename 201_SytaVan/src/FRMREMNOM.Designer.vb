Partial Class FRMREMNOM
#Region " Windows Form Designer generated code "

	'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
	'Può essere modificata in Progettazione Windows Form.  
	'Non modificarla mediante l'editor del codice.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Richiesto da Progettazione Windows Form
	Private components As System.ComponentModel.IContainer

	Public WithEvents pnAll As SytaVan.NTSPanel
	Public WithEvents cmdCancellaOmaggio As SytaVan.NTSButton
    Public WithEvents tmTime As System.Windows.Forms.Timer
	'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
	'Può essere modificata in Progettazione Windows Form.  
	'Non modificarla mediante l'editor del codice.
	<System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub InitializeComponent()
Me.components = New System.ComponentModel.Container
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREMNOM))
Me.pnAll = New SytaVan.NTSPanel
Me.cmdCancellaOmaggio = New SytaVan.NTSButton
Me.tmTime = New System.Windows.Forms.Timer(Me.components)
CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
Me.pnAll.SuspendLayout()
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
Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
Me.pnAll.Controls.Add(Me.cmdCancellaOmaggio)
Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
Me.pnAll.Location = New System.Drawing.Point(0, 0)
Me.pnAll.Name = "pnAll"
Me.pnAll.NTSActiveTrasparency = True
Me.pnAll.Size = New System.Drawing.Size(94, 84)
Me.pnAll.TabIndex = 0
Me.pnAll.Text = "NtsPanel1"
'
'cmdCancellaOmaggio
'
Me.cmdCancellaOmaggio.AllowFocus = False
Me.cmdCancellaOmaggio.Appearance.Options.UseTextOptions = True
Me.cmdCancellaOmaggio.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
Me.cmdCancellaOmaggio.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
Me.cmdCancellaOmaggio.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
Me.cmdCancellaOmaggio.Image = CType(resources.GetObject("cmdCancellaOmaggio.Image"), System.Drawing.Image)
Me.cmdCancellaOmaggio.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
Me.cmdCancellaOmaggio.ImageText = "Cancella"
Me.cmdCancellaOmaggio.Location = New System.Drawing.Point(12, 12)
Me.cmdCancellaOmaggio.Name = "cmdCancellaOmaggio"
Me.cmdCancellaOmaggio.Size = New System.Drawing.Size(70, 60)
Me.cmdCancellaOmaggio.TabIndex = 11
Me.cmdCancellaOmaggio.TabStop = False
Me.cmdCancellaOmaggio.Text = "Cancella"
'
'tmTime
'
Me.tmTime.Interval = 50
'
'FRMREMNOM
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.ClientSize = New System.Drawing.Size(94, 84)
Me.Controls.Add(Me.pnAll)
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "FRMREMNOM"
Me.Opacity = 0
Me.Text = "SCELTA TESSERA CLIENTE"
CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
Me.pnAll.ResumeLayout(False)
Me.ResumeLayout(False)

End Sub

#End Region
	
End Class
