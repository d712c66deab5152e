Partial Class FRMRESTCO
#Region "Codice generato da Progettazione Windows Form"
    Inherits SytaVan.FRM__CHIL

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

    Public WithEvents pnFill As SytaVan.NTSPanel
    Public WithEvents cmdSalva As SytaVan.NTSButton
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdStampaAVideo As SytaVan.NTSButton
    Public WithEvents lbOperazione As SytaVan.NTSLabel
    Public WithEvents cmdStampa As SytaVan.NTSButton

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRESTCO))
        Me.pnAll = New SytaVan.NTSPanel
        Me.pnFill = New SytaVan.NTSPanel
        Me.cmdStampa = New SytaVan.NTSButton
        Me.lbOperazione = New SytaVan.NTSLabel
        Me.cmdSalva = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdStampaAVideo = New SytaVan.NTSButton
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
        Me.pnAll.Size = New System.Drawing.Size(486, 86)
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
        Me.pnFill.Controls.Add(Me.lbOperazione)
        Me.pnFill.Controls.Add(Me.cmdSalva)
        Me.pnFill.Controls.Add(Me.cmdAnnulla)
        Me.pnFill.Controls.Add(Me.cmdStampaAVideo)
        Me.pnFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFill.Location = New System.Drawing.Point(0, 0)
        Me.pnFill.Name = "pnFill"
        Me.pnFill.Size = New System.Drawing.Size(486, 86)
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
        Me.cmdStampa.ImageText = "Salva e Stampa"
        Me.cmdStampa.Location = New System.Drawing.Point(124, 23)
        Me.cmdStampa.Name = "cmdStampa"
        Me.cmdStampa.Size = New System.Drawing.Size(115, 60)
        Me.cmdStampa.TabIndex = 6
        Me.cmdStampa.Text = "Salva e Stampa"
        '
        'lbOperazione
        '
        Me.lbOperazione.BackColor = System.Drawing.Color.Transparent
        Me.lbOperazione.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOperazione.ForeColor = System.Drawing.Color.Black
        Me.lbOperazione.Location = New System.Drawing.Point(6, 5)
        Me.lbOperazione.Name = "lbOperazione"
        Me.lbOperazione.NTSDbField = ""
        Me.lbOperazione.Size = New System.Drawing.Size(475, 15)
        Me.lbOperazione.TabIndex = 4
        Me.lbOperazione.Text = "Salvare la comanda?"
        Me.lbOperazione.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbOperazione.Tooltip = ""
        Me.lbOperazione.UseMnemonic = False
        '
        'cmdSalva
        '
        Me.cmdSalva.Appearance.Options.UseTextOptions = True
        Me.cmdSalva.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSalva.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSalva.Image = CType(resources.GetObject("cmdSalva.Image"), System.Drawing.Image)
        Me.cmdSalva.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSalva.ImageText = "Salva"
        Me.cmdSalva.Location = New System.Drawing.Point(3, 23)
        Me.cmdSalva.Name = "cmdSalva"
        Me.cmdSalva.Size = New System.Drawing.Size(115, 60)
        Me.cmdSalva.TabIndex = 2
        Me.cmdSalva.Text = "Salva"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Appearance.Options.UseTextOptions = True
        Me.cmdAnnulla.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdAnnulla.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdAnnulla.ImageText = "Annulla"
        Me.cmdAnnulla.Location = New System.Drawing.Point(366, 23)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(115, 60)
        Me.cmdAnnulla.TabIndex = 1
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdStampaAVideo
        '
        Me.cmdStampaAVideo.Appearance.Options.UseTextOptions = True
        Me.cmdStampaAVideo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdStampaAVideo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdStampaAVideo.Image = CType(resources.GetObject("cmdStampaAVideo.Image"), System.Drawing.Image)
        Me.cmdStampaAVideo.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdStampaAVideo.ImageText = "Salva e stampa a video"
        Me.cmdStampaAVideo.Location = New System.Drawing.Point(245, 23)
        Me.cmdStampaAVideo.Name = "cmdStampaAVideo"
        Me.cmdStampaAVideo.Size = New System.Drawing.Size(115, 60)
        Me.cmdStampaAVideo.TabIndex = 0
        Me.cmdStampaAVideo.Text = "Salva e stampa a video"
        '
        'FRMRESTCO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(486, 86)
        Me.Controls.Add(Me.pnAll)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMRESTCO"
        Me.Text = "SELEZIONARE UNA OPERAZIONE"
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents pnAll As SytaVan.NTSPanel

#End Region
End Class
