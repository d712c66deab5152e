Partial Class FRMRENUOV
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

    Public WithEvents edProgr As SytaVan.NTSTextBoxNum
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents lbProgr As SytaVan.NTSLabel
    Public WithEvents pnNuovo As SytaVan.NTSPanel
    Public WithEvents edMastro As SytaVan.NTSTextBoxNum
    Public WithEvents lbMastrolabel As SytaVan.NTSLabel
    Public WithEvents lbMastro As SytaVan.NTSLabel
    Public WithEvents pnBottone As SytaVan.NTSPanel
    Public WithEvents lbTipo As SytaVan.NTSLabel
    Public WithEvents opAn_privatoN As SytaVan.NTSRadioButton
    Public WithEvents opAn_privatoS As SytaVan.NTSRadioButton

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRENUOV))
        Me.edProgr = New SytaVan.NTSTextBoxNum
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.lbProgr = New SytaVan.NTSLabel
        Me.pnNuovo = New SytaVan.NTSPanel
        Me.pnBottone = New SytaVan.NTSPanel
        Me.lbMastro = New SytaVan.NTSLabel
        Me.edMastro = New SytaVan.NTSTextBoxNum
        Me.lbMastrolabel = New SytaVan.NTSLabel
        Me.opAn_privatoN = New SytaVan.NTSRadioButton
        Me.opAn_privatoS = New SytaVan.NTSRadioButton
        Me.lbTipo = New SytaVan.NTSLabel
        CType(Me.edProgr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnNuovo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnNuovo.SuspendLayout()
        CType(Me.pnBottone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottone.SuspendLayout()
        CType(Me.edMastro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAn_privatoN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAn_privatoS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'edProgr
        '
        Me.edProgr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edProgr.EditValue = "0"
        Me.edProgr.Location = New System.Drawing.Point(84, 61)
        Me.edProgr.Name = "edProgr"
        Me.edProgr.NTSDbField = ""
        Me.edProgr.NTSFormat = "0"
        Me.edProgr.NTSForzaVisZoom = False
        Me.edProgr.NTSOldValue = "0"
        Me.edProgr.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edProgr.Properties.Appearance.Options.UseBackColor = True
        Me.edProgr.Properties.Appearance.Options.UseTextOptions = True
        Me.edProgr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edProgr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edProgr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edProgr.Properties.AutoHeight = False
        Me.edProgr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edProgr.Properties.MaxLength = 65536
        Me.edProgr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edProgr.Size = New System.Drawing.Size(112, 26)
        Me.edProgr.TabIndex = 0
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAnnulla.Appearance.Options.UseTextOptions = True
        Me.cmdAnnulla.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdAnnulla.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdAnnulla.ImageText = "Annulla"
        Me.cmdAnnulla.Location = New System.Drawing.Point(3, 92)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(100, 60)
        Me.cmdAnnulla.TabIndex = 1
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOk.Appearance.Options.UseTextOptions = True
        Me.cmdOk.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdOk.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdOk.ImageText = "Conferma"
        Me.cmdOk.Location = New System.Drawing.Point(3, 10)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(100, 60)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "Conferma"
        '
        'lbProgr
        '
        Me.lbProgr.AutoSize = True
        Me.lbProgr.BackColor = System.Drawing.Color.Transparent
        Me.lbProgr.Location = New System.Drawing.Point(3, 67)
        Me.lbProgr.Name = "lbProgr"
        Me.lbProgr.NTSDbField = ""
        Me.lbProgr.Size = New System.Drawing.Size(69, 13)
        Me.lbProgr.TabIndex = 5
        Me.lbProgr.Text = "Codice conto"
        Me.lbProgr.Tooltip = ""
        Me.lbProgr.UseMnemonic = False
        '
        'pnNuovo
        '
        Me.pnNuovo.AllowDrop = True
        Me.pnNuovo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnNuovo.Appearance.Options.UseBackColor = True
        Me.pnNuovo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnNuovo.Controls.Add(Me.lbTipo)
        Me.pnNuovo.Controls.Add(Me.opAn_privatoN)
        Me.pnNuovo.Controls.Add(Me.opAn_privatoS)
        Me.pnNuovo.Controls.Add(Me.pnBottone)
        Me.pnNuovo.Controls.Add(Me.lbMastro)
        Me.pnNuovo.Controls.Add(Me.cmdAnnulla)
        Me.pnNuovo.Controls.Add(Me.edMastro)
        Me.pnNuovo.Controls.Add(Me.lbMastrolabel)
        Me.pnNuovo.Controls.Add(Me.edProgr)
        Me.pnNuovo.Controls.Add(Me.lbProgr)
        Me.pnNuovo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnNuovo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnNuovo.Location = New System.Drawing.Point(0, 0)
        Me.pnNuovo.Name = "pnNuovo"
        Me.pnNuovo.Size = New System.Drawing.Size(449, 156)
        Me.pnNuovo.TabIndex = 9
        Me.pnNuovo.Text = "NtsPanel1"
        '
        'pnBottone
        '
        Me.pnBottone.AllowDrop = True
        Me.pnBottone.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnBottone.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottone.Appearance.Options.UseBackColor = True
        Me.pnBottone.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottone.Controls.Add(Me.cmdOk)
        Me.pnBottone.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottone.Location = New System.Drawing.Point(340, 83)
        Me.pnBottone.Name = "pnBottone"
        Me.pnBottone.Size = New System.Drawing.Size(106, 70)
        Me.pnBottone.TabIndex = 582
        Me.pnBottone.Text = "NtsPanel1"
        '
        'lbMastro
        '
        Me.lbMastro.BackColor = System.Drawing.Color.Transparent
        Me.lbMastro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbMastro.Location = New System.Drawing.Point(202, 32)
        Me.lbMastro.Name = "lbMastro"
        Me.lbMastro.NTSDbField = ""
        Me.lbMastro.Size = New System.Drawing.Size(242, 26)
        Me.lbMastro.TabIndex = 581
        Me.lbMastro.Text = "lbMastro"
        Me.lbMastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbMastro.Tooltip = ""
        Me.lbMastro.UseMnemonic = False
        '
        'edMastro
        '
        Me.edMastro.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMastro.EditValue = "0"
        Me.edMastro.Location = New System.Drawing.Point(84, 32)
        Me.edMastro.Name = "edMastro"
        Me.edMastro.NTSDbField = ""
        Me.edMastro.NTSFormat = "0"
        Me.edMastro.NTSForzaVisZoom = False
        Me.edMastro.NTSOldValue = "0"
        Me.edMastro.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edMastro.Properties.Appearance.Options.UseBackColor = True
        Me.edMastro.Properties.Appearance.Options.UseTextOptions = True
        Me.edMastro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMastro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMastro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMastro.Properties.AutoHeight = False
        Me.edMastro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edMastro.Properties.MaxLength = 65536
        Me.edMastro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMastro.Size = New System.Drawing.Size(112, 26)
        Me.edMastro.TabIndex = 7
        '
        'lbMastrolabel
        '
        Me.lbMastrolabel.AutoSize = True
        Me.lbMastrolabel.BackColor = System.Drawing.Color.Transparent
        Me.lbMastrolabel.Location = New System.Drawing.Point(3, 39)
        Me.lbMastrolabel.Name = "lbMastrolabel"
        Me.lbMastrolabel.NTSDbField = ""
        Me.lbMastrolabel.Size = New System.Drawing.Size(75, 13)
        Me.lbMastrolabel.TabIndex = 6
        Me.lbMastrolabel.Text = "Codice mastro"
        Me.lbMastrolabel.Tooltip = ""
        Me.lbMastrolabel.UseMnemonic = False
        '
        'opAn_privatoN
        '
        Me.opAn_privatoN.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAn_privatoN.Location = New System.Drawing.Point(202, 3)
        Me.opAn_privatoN.Name = "opAn_privatoN"
        Me.opAn_privatoN.NTSCheckValue = "S"
        Me.opAn_privatoN.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAn_privatoN.Properties.Appearance.Options.UseBackColor = True
        Me.opAn_privatoN.Properties.AutoHeight = False
        Me.opAn_privatoN.Properties.Caption = "Azienda"
        Me.opAn_privatoN.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAn_privatoN.Size = New System.Drawing.Size(112, 26)
        Me.opAn_privatoN.TabIndex = 600
        '
        'opAn_privatoS
        '
        Me.opAn_privatoS.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAn_privatoS.EditValue = True
        Me.opAn_privatoS.Location = New System.Drawing.Point(84, 3)
        Me.opAn_privatoS.Name = "opAn_privatoS"
        Me.opAn_privatoS.NTSCheckValue = "S"
        Me.opAn_privatoS.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAn_privatoS.Properties.Appearance.Options.UseBackColor = True
        Me.opAn_privatoS.Properties.AutoHeight = False
        Me.opAn_privatoS.Properties.Caption = "Privato"
        Me.opAn_privatoS.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAn_privatoS.Size = New System.Drawing.Size(112, 26)
        Me.opAn_privatoS.TabIndex = 599
        '
        'lbTipo
        '
        Me.lbTipo.AutoSize = True
        Me.lbTipo.BackColor = System.Drawing.Color.Transparent
        Me.lbTipo.Location = New System.Drawing.Point(3, 9)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.NTSDbField = ""
        Me.lbTipo.Size = New System.Drawing.Size(61, 13)
        Me.lbTipo.TabIndex = 601
        Me.lbTipo.Text = "Tipo cliente"
        Me.lbTipo.Tooltip = ""
        Me.lbTipo.UseMnemonic = False
        '
        'FRMRENUOV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(449, 156)
        Me.Controls.Add(Me.pnNuovo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpContext = ""
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMRENUOV"
        Me.Text = "NUOVA ANAGRAFICA"
        CType(Me.edProgr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnNuovo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnNuovo.ResumeLayout(False)
        Me.pnNuovo.PerformLayout()
        CType(Me.pnBottone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottone.ResumeLayout(False)
        CType(Me.edMastro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAn_privatoN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAn_privatoS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
