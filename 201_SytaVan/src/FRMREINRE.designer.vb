Partial Class FRMREINRE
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

    Friend WithEvents pnFill As SytaVan.NTSPanel
    Friend WithEvents pnTessere As SytaVan.NTSPanel
    Friend WithEvents cmdAnnulla As SytaVan.NTSButton
    Friend WithEvents cmdCorrispettivo As SytaVan.NTSButton
    Friend WithEvents cmdRicFisc As SytaVan.NTSButton

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla mediante l'editor del codice.
    Friend WithEvents pnAll As SytaVan.NTSPanel
    Public Overridable Sub InitializeComponent()
        Me.pnAll = New SytaVan.NTSPanel()
        Me.pnFill = New SytaVan.NTSPanel()
        Me.pnTessere = New SytaVan.NTSPanel()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.cmdRicFisc = New SytaVan.NTSButton()
        Me.cmdCorrispettivo = New SytaVan.NTSButton()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFill.SuspendLayout()
        CType(Me.pnTessere, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTessere.SuspendLayout()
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
        Me.pnAll.Size = New System.Drawing.Size(138, 177)
        Me.pnAll.TabIndex = 9
        Me.pnAll.Text = "NtsPanel1"
        '
        'pnFill
        '
        Me.pnFill.AllowDrop = True
        Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFill.Appearance.Options.UseBackColor = True
        Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFill.Controls.Add(Me.pnTessere)
        Me.pnFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFill.Location = New System.Drawing.Point(0, 0)
        Me.pnFill.Name = "pnFill"
        Me.pnFill.NTSActiveTrasparency = True
        Me.pnFill.Size = New System.Drawing.Size(138, 177)
        Me.pnFill.TabIndex = 1
        Me.pnFill.Text = "NtsPanel1"
        '
        'pnTessere
        '
        Me.pnTessere.AllowDrop = True
        Me.pnTessere.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTessere.Appearance.Options.UseBackColor = True
        Me.pnTessere.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTessere.Controls.Add(Me.cmdAnnulla)
        Me.pnTessere.Controls.Add(Me.cmdRicFisc)
        Me.pnTessere.Controls.Add(Me.cmdCorrispettivo)
        Me.pnTessere.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTessere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTessere.Location = New System.Drawing.Point(0, 0)
        Me.pnTessere.Name = "pnTessere"
        Me.pnTessere.NTSActiveTrasparency = True
        Me.pnTessere.Size = New System.Drawing.Size(138, 177)
        Me.pnTessere.TabIndex = 1
        Me.pnTessere.Text = "NtsPanel2"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Appearance.Options.UseTextOptions = True
        Me.cmdAnnulla.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdAnnulla.ImagePath = ""
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(4, 129)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(130, 45)
        Me.cmdAnnulla.TabIndex = 0
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdRicFisc
        '
        Me.cmdRicFisc.Appearance.Options.UseTextOptions = True
        Me.cmdRicFisc.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdRicFisc.ImagePath = ""
        Me.cmdRicFisc.ImageText = ""
        Me.cmdRicFisc.Location = New System.Drawing.Point(4, 55)
        Me.cmdRicFisc.Name = "cmdRicFisc"
        Me.cmdRicFisc.NTSContextMenu = Nothing
        Me.cmdRicFisc.Size = New System.Drawing.Size(130, 45)
        Me.cmdRicFisc.TabIndex = 1
        Me.cmdRicFisc.Text = "Ricevuta Fiscale"
        '
        'cmdCorrispettivo
        '
        Me.cmdCorrispettivo.Appearance.Options.UseTextOptions = True
        Me.cmdCorrispettivo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdCorrispettivo.ImagePath = ""
        Me.cmdCorrispettivo.ImageText = ""
        Me.cmdCorrispettivo.Location = New System.Drawing.Point(4, 4)
        Me.cmdCorrispettivo.Name = "cmdCorrispettivo"
        Me.cmdCorrispettivo.NTSContextMenu = Nothing
        Me.cmdCorrispettivo.Size = New System.Drawing.Size(130, 45)
        Me.cmdCorrispettivo.TabIndex = 1
        Me.cmdCorrispettivo.Text = "Corrispettivo"
        '
        'FRMREINRE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(138, 177)
        Me.Controls.Add(Me.pnAll)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMREINRE"
        Me.Text = "PRATICA DI RESO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        CType(Me.pnTessere, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTessere.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
