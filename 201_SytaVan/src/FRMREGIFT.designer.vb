<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMREGIFT
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents pnAll As SytaVan.NTSPanel
    Public WithEvents cmdCancellaGift As SytaVan.NTSButton
    Public WithEvents cmdMovimentiGift As SytaVan.NTSButton
    Public WithEvents tmTime As System.Windows.Forms.Timer

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREGIFT))
        Me.pnAll = New SytaVan.NTSPanel
        Me.cmdCancellaGift = New SytaVan.NTSButton
        Me.cmdMovimentiGift = New SytaVan.NTSButton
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
        Me.pnAll.Controls.Add(Me.cmdCancellaGift)
        Me.pnAll.Controls.Add(Me.cmdMovimentiGift)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(170, 84)
        Me.pnAll.TabIndex = 0
        Me.pnAll.Text = "NtsPanel1"
        '
        'cmdCancellaGift
        '
        Me.cmdCancellaGift.AllowFocus = False
        Me.cmdCancellaGift.Appearance.Options.UseTextOptions = True
        Me.cmdCancellaGift.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCancellaGift.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdCancellaGift.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdCancellaGift.Image = CType(resources.GetObject("cmdCancellaGift.Image"), System.Drawing.Image)
        Me.cmdCancellaGift.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCancellaGift.ImageText = "Cancella"
        Me.cmdCancellaGift.Location = New System.Drawing.Point(88, 12)
        Me.cmdCancellaGift.Name = "cmdCancellaGift"
        Me.cmdCancellaGift.Size = New System.Drawing.Size(70, 60)
        Me.cmdCancellaGift.TabIndex = 11
        Me.cmdCancellaGift.TabStop = False
        Me.cmdCancellaGift.Text = "Cancella"
        '
        'cmdMovimentiGift
        '
        Me.cmdMovimentiGift.AllowFocus = False
        Me.cmdMovimentiGift.Appearance.Options.UseTextOptions = True
        Me.cmdMovimentiGift.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdMovimentiGift.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdMovimentiGift.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdMovimentiGift.Image = CType(resources.GetObject("cmdMovimentiGift.Image"), System.Drawing.Image)
        Me.cmdMovimentiGift.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdMovimentiGift.ImageText = "Movimenti"
        Me.cmdMovimentiGift.Location = New System.Drawing.Point(12, 12)
        Me.cmdMovimentiGift.Name = "cmdMovimentiGift"
        Me.cmdMovimentiGift.Size = New System.Drawing.Size(70, 60)
        Me.cmdMovimentiGift.TabIndex = 10
        Me.cmdMovimentiGift.TabStop = False
        Me.cmdMovimentiGift.Text = "Movimenti"
        '
        'tmTime
        '
        Me.tmTime.Interval = 50
        '
        'FRMREGIFT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(170, 84)
        Me.Controls.Add(Me.pnAll)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMREGIFT"
        Me.Opacity = 0
        Me.Text = "SCELTA TESSERA CLIENTE"
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
