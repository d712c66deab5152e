Partial Class FRMCPLISC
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
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents pnCorpo As NTSPanel
    Public WithEvents pnGriglia As NTSPanel
    Public WithEvents lbCasella As NTSLabel
    Public WithEvents ceListini As NTSXXLIST

    Public Overridable Sub InitializeComponent()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnCorpo = New SytaVan.NTSPanel()
        Me.lbCasella = New SytaVan.NTSLabel()
        Me.pnGriglia = New SytaVan.NTSPanel()
        Me.ceListini = New SytaVan.NTSXXLIST()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCorpo.SuspendLayout()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGriglia.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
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
        'pnCorpo
        '
        Me.pnCorpo.AllowDrop = True
        Me.pnCorpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCorpo.Appearance.Options.UseBackColor = True
        Me.pnCorpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpo.Controls.Add(Me.lbCasella)
        Me.pnCorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCorpo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnCorpo.Location = New System.Drawing.Point(0, 0)
        Me.pnCorpo.Name = "pnCorpo"
        Me.pnCorpo.Size = New System.Drawing.Size(675, 23)
        Me.pnCorpo.TabIndex = 5
        '
        'lbCasella
        '
        Me.lbCasella.AutoSize = True
        Me.lbCasella.BackColor = System.Drawing.Color.Transparent
        Me.lbCasella.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCasella.Location = New System.Drawing.Point(9, 5)
        Me.lbCasella.Name = "lbCasella"
        Me.lbCasella.NTSDbField = ""
        Me.lbCasella.Size = New System.Drawing.Size(0, 13)
        Me.lbCasella.TabIndex = 4
        Me.lbCasella.Tooltip = ""
        Me.lbCasella.UseMnemonic = False
        '
        'pnGriglia
        '
        Me.pnGriglia.AllowDrop = True
        Me.pnGriglia.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglia.Appearance.Options.UseBackColor = True
        Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglia.Controls.Add(Me.ceListini)
        Me.pnGriglia.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGriglia.Location = New System.Drawing.Point(0, 23)
        Me.pnGriglia.Name = "pnGriglia"
        Me.pnGriglia.Size = New System.Drawing.Size(675, 347)
        Me.pnGriglia.TabIndex = 6
        '
        'ceListini
        '
        Me.ceListini.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ceListini.LcCodart = ""
        Me.ceListini.LcCodartRoot = ""
        Me.ceListini.LcConto = 0
        Me.ceListini.LcFaseArticolo = 0
        Me.ceListini.LcTipo = ""
        Me.ceListini.Location = New System.Drawing.Point(0, 0)
        Me.ceListini.MinimumSize = New System.Drawing.Size(504, 294)
        Me.ceListini.Name = "ceListini"
        Me.ceListini.Size = New System.Drawing.Size(672, 344)
        Me.ceListini.strNomeCampo = ""
        Me.ceListini.TabIndex = 0
        '
        'FRMCPLISC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(675, 370)
        Me.Controls.Add(Me.pnGriglia)
        Me.Controls.Add(Me.pnCorpo)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMCPLISC"
        Me.Text = "LISTINI"
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpo.ResumeLayout(False)
        Me.pnCorpo.PerformLayout()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGriglia.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
