Partial Class FRMRECHIM
    Inherits FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdAnnulla As NTSButton
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents edMotivazione As NTSMemoBox
    Public WithEvents lbConfermaChiusura As NTSLabel
    Public WithEvents pnAll As NTSPanel
    Public WithEvents lbAttenzione As NTSLabel

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRECHIM))
        Me.pnAll = New SytaVan.NTSPanel()
        Me.lbAttenzione = New SytaVan.NTSLabel()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.edMotivazione = New SytaVan.NTSMemoBox()
        Me.lbConfermaChiusura = New SytaVan.NTSLabel()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.edMotivazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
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
        Me.pnAll.Controls.Add(Me.lbAttenzione)
        Me.pnAll.Controls.Add(Me.cmdAnnulla)
        Me.pnAll.Controls.Add(Me.cmdConferma)
        Me.pnAll.Controls.Add(Me.edMotivazione)
        Me.pnAll.Controls.Add(Me.lbConfermaChiusura)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(459, 158)
        Me.pnAll.TabIndex = 0
        Me.pnAll.Text = "NtsPanel1"
        '
        'lbAttenzione
        '
        Me.lbAttenzione.AutoSize = True
        Me.lbAttenzione.BackColor = System.Drawing.Color.Transparent
        Me.lbAttenzione.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAttenzione.ForeColor = System.Drawing.Color.Crimson
        Me.lbAttenzione.Location = New System.Drawing.Point(5, 4)
        Me.lbAttenzione.Name = "lbAttenzione"
        Me.lbAttenzione.NTSDbField = ""
        Me.lbAttenzione.Size = New System.Drawing.Size(84, 13)
        Me.lbAttenzione.TabIndex = 3
        Me.lbAttenzione.Text = "ATTENZIONE!!!"
        Me.lbAttenzione.Tooltip = ""
        Me.lbAttenzione.UseMnemonic = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(367, 112)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(89, 40)
        Me.cmdAnnulla.TabIndex = 2
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdConferma
        '
        Me.cmdConferma.Image = CType(resources.GetObject("cmdConferma.Image"), System.Drawing.Image)
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(5, 112)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(89, 40)
        Me.cmdConferma.TabIndex = 2
        Me.cmdConferma.Text = "Conferma"
        '
        'edMotivazione
        '
        Me.edMotivazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMotivazione.Location = New System.Drawing.Point(5, 63)
        Me.edMotivazione.Name = "edMotivazione"
        Me.edMotivazione.NTSDbField = ""
        Me.edMotivazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMotivazione.Size = New System.Drawing.Size(449, 43)
        Me.edMotivazione.TabIndex = 1
        '
        'lbConfermaChiusura
        '
        Me.lbConfermaChiusura.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbConfermaChiusura.BackColor = System.Drawing.Color.Transparent
        Me.lbConfermaChiusura.Location = New System.Drawing.Point(5, 22)
        Me.lbConfermaChiusura.Name = "lbConfermaChiusura"
        Me.lbConfermaChiusura.NTSDbField = ""
        Me.lbConfermaChiusura.Size = New System.Drawing.Size(449, 40)
        Me.lbConfermaChiusura.TabIndex = 0
        Me.lbConfermaChiusura.Tooltip = ""
        Me.lbConfermaChiusura.UseMnemonic = False
        '
        'FRMRECHIM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(459, 158)
        Me.Controls.Add(Me.pnAll)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMRECHIM"
        Me.Text = "CONFERMA CHIUSURA GIFT CARD"
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        Me.pnAll.PerformLayout()
        CType(Me.edMotivazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
