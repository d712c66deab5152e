Partial Class FRMREWARN
#Region " Codice generato da Progettazione Windows Form "

    'Richiesto da Progettazione Windows Form.
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents pnFill As NTSPanel
    Public WithEvents cmdRimanda As NTSButton
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents cmdModifica As NTSButton
    Public WithEvents lbMsgAvviso As NTSLabel
    Public WithEvents lbAttenzione As NTSLabel
    Public WithEvents lbChiedi As NTSLabel
    Public WithEvents cmdStampa As NTSButton
    Public WithEvents pnAll As NTSPanel

#End Region
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREWARN))
		Me.pnAll = New NTSPanel
		Me.pnFill = New NTSPanel
		Me.cmdStampa = New NTSButton
		Me.lbChiedi = New NTSLabel
		Me.lbMsgAvviso = New NTSLabel
		Me.lbAttenzione = New NTSLabel
		Me.cmdRimanda = New NTSButton
		Me.cmdConferma = New NTSButton
		Me.cmdModifica = New NTSButton
		CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnAll.SuspendLayout()
		CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnFill.SuspendLayout()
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
		Me.pnAll.Size = New System.Drawing.Size(432, 267)
		Me.pnAll.TabIndex = 9
		Me.pnAll.Text = "NtsPanel1"
		'
		'pnFill
		'
		Me.pnFill.AllowDrop = True
		Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.pnFill.Appearance.Options.UseBackColor = True
		Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnFill.Controls.Add(Me.cmdStampa)
		Me.pnFill.Controls.Add(Me.lbChiedi)
		Me.pnFill.Controls.Add(Me.lbMsgAvviso)
		Me.pnFill.Controls.Add(Me.lbAttenzione)
		Me.pnFill.Controls.Add(Me.cmdRimanda)
		Me.pnFill.Controls.Add(Me.cmdConferma)
		Me.pnFill.Controls.Add(Me.cmdModifica)
		Me.pnFill.Cursor = System.Windows.Forms.Cursors.Default
		Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnFill.Location = New System.Drawing.Point(0, 0)
		Me.pnFill.Name = "pnFill"
		Me.pnFill.Size = New System.Drawing.Size(432, 267)
		Me.pnFill.TabIndex = 1
		Me.pnFill.Text = "NtsPanel1"
		'
		'cmdStampa
		'
		Me.cmdStampa.Appearance.Options.UseTextOptions = True
		Me.cmdStampa.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdStampa.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
		Me.cmdStampa.Image = CType(resources.GetObject("cmdStampa.Image"), System.Drawing.Image)
		Me.cmdStampa.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdStampa.ImageText = "Stampa richiesta dati"
		Me.cmdStampa.Location = New System.Drawing.Point(162, 114)
		Me.cmdStampa.Name = "cmdStampa"
		Me.cmdStampa.Size = New System.Drawing.Size(115, 60)
		Me.cmdStampa.TabIndex = 6
		Me.cmdStampa.Text = "Stampa richiesta dati"
		'
		'lbChiedi
		'
		Me.lbChiedi.BackColor = System.Drawing.Color.Transparent
		Me.lbChiedi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbChiedi.ForeColor = System.Drawing.Color.Black
		Me.lbChiedi.Location = New System.Drawing.Point(0, 186)
		Me.lbChiedi.Name = "lbChiedi"
		Me.lbChiedi.NTSDbField = ""
		Me.lbChiedi.Size = New System.Drawing.Size(432, 15)
		Me.lbChiedi.TabIndex = 5
		Me.lbChiedi.Text = "Ricordarsi di chiedere al cliente se i suoi dati anagrafici sono cambiati"
		Me.lbChiedi.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lbChiedi.Tooltip = ""
		Me.lbChiedi.UseMnemonic = False
		'
		'lbMsgAvviso
		'
		Me.lbMsgAvviso.BackColor = System.Drawing.Color.Transparent
		Me.lbMsgAvviso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbMsgAvviso.ForeColor = System.Drawing.Color.Black
		Me.lbMsgAvviso.Location = New System.Drawing.Point(6, 58)
		Me.lbMsgAvviso.Name = "lbMsgAvviso"
		Me.lbMsgAvviso.NTSDbField = ""
		Me.lbMsgAvviso.Size = New System.Drawing.Size(423, 44)
		Me.lbMsgAvviso.TabIndex = 4
		Me.lbMsgAvviso.Text = "L'anagrafica del cliente ... non è stata più aggiornata dal ...."
		Me.lbMsgAvviso.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lbMsgAvviso.Tooltip = ""
		Me.lbMsgAvviso.UseMnemonic = False
		'
		'lbAttenzione
		'
		Me.lbAttenzione.AutoSize = True
		Me.lbAttenzione.BackColor = System.Drawing.Color.Transparent
		Me.lbAttenzione.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbAttenzione.ForeColor = System.Drawing.Color.Red
		Me.lbAttenzione.Location = New System.Drawing.Point(141, 9)
		Me.lbAttenzione.Name = "lbAttenzione"
		Me.lbAttenzione.NTSDbField = ""
		Me.lbAttenzione.Size = New System.Drawing.Size(156, 25)
		Me.lbAttenzione.TabIndex = 3
		Me.lbAttenzione.Text = "ATTENZIONE!"
		Me.lbAttenzione.Tooltip = ""
		Me.lbAttenzione.UseMnemonic = False
		'
		'cmdRimanda
		'
		Me.cmdRimanda.Appearance.Options.UseTextOptions = True
		Me.cmdRimanda.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdRimanda.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
		Me.cmdRimanda.Image = CType(resources.GetObject("cmdRimanda.Image"), System.Drawing.Image)
		Me.cmdRimanda.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdRimanda.ImageText = "Rimanda avviso"
		Me.cmdRimanda.Location = New System.Drawing.Point(3, 204)
		Me.cmdRimanda.Name = "cmdRimanda"
		Me.cmdRimanda.Size = New System.Drawing.Size(115, 60)
		Me.cmdRimanda.TabIndex = 2
		Me.cmdRimanda.Text = "Rimanda avviso"
		'
		'cmdConferma
		'
		Me.cmdConferma.Appearance.Options.UseTextOptions = True
		Me.cmdConferma.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdConferma.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
		Me.cmdConferma.Image = CType(resources.GetObject("cmdConferma.Image"), System.Drawing.Image)
		Me.cmdConferma.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdConferma.ImageText = "Conferma dati attuali"
		Me.cmdConferma.Location = New System.Drawing.Point(314, 204)
		Me.cmdConferma.Name = "cmdConferma"
		Me.cmdConferma.Size = New System.Drawing.Size(115, 60)
		Me.cmdConferma.TabIndex = 1
		Me.cmdConferma.Text = "Conferma dati attuali"
		'
		'cmdModifica
		'
		Me.cmdModifica.Appearance.Options.UseTextOptions = True
		Me.cmdModifica.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdModifica.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
		Me.cmdModifica.Image = CType(resources.GetObject("cmdModifica.Image"), System.Drawing.Image)
		Me.cmdModifica.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.cmdModifica.ImageText = "Modifica"
		Me.cmdModifica.Location = New System.Drawing.Point(162, 204)
		Me.cmdModifica.Name = "cmdModifica"
		Me.cmdModifica.Size = New System.Drawing.Size(115, 60)
		Me.cmdModifica.TabIndex = 0
		Me.cmdModifica.Text = "Modifica"
		'
		'FRMREWARN
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.ClientSize = New System.Drawing.Size(432, 267)
		Me.Controls.Add(Me.pnAll)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FRMREWARN"
		Me.Text = "AVVISO"
		CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnAll.ResumeLayout(False)
		CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnFill.ResumeLayout(False)
		Me.pnFill.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
End Class
