Partial Class FRMCSVAMA
    Inherits SytaVan.FRM__CHIL

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public WithEvents cbCampi As NTSComboBox
    Public WithEvents lbNuovoValore As NTSLabel
    Public WithEvents lbCampi As NTSLabel
    Public WithEvents edNuovoValore As NTSTextBoxStr
    Public WithEvents edValore As NTSTextBoxStr
    Public WithEvents lbVecchiovalore As NTSLabel
    Public WithEvents cmdAnnulla As NTSButton
    Public WithEvents cmdProcedi As NTSButton

    ' NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    ' Può essere modificata in Progettazione Windows Form.  
    ' Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overridable Sub InitializeComponent()
        Me.cbCampi = New SytaVan.NTSComboBox()
        Me.lbCampi = New SytaVan.NTSLabel()
        Me.lbNuovoValore = New SytaVan.NTSLabel()
        Me.edValore = New SytaVan.NTSTextBoxStr()
        Me.edNuovoValore = New SytaVan.NTSTextBoxStr()
        Me.lbVecchiovalore = New SytaVan.NTSLabel()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.cmdProcedi = New SytaVan.NTSButton()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbCampi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edValore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNuovoValore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'cbCampi
        '
        Me.cbCampi.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbCampi.DataSource = Nothing
        Me.cbCampi.DisplayMember = ""
        Me.cbCampi.Location = New System.Drawing.Point(186, 12)
        Me.cbCampi.Name = "cbCampi"
        Me.cbCampi.NTSDbField = ""
        '
        '
        '
        Me.cbCampi.Properties.AutoHeight = False
        Me.cbCampi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbCampi.Properties.DropDownRows = 30
        Me.cbCampi.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbCampi.SelectedValue = ""
        Me.cbCampi.Size = New System.Drawing.Size(187, 20)
        Me.cbCampi.TabIndex = 104
        Me.cbCampi.ValueMember = ""
        '
        'lbCampi
        '
        Me.lbCampi.AutoSize = True
        Me.lbCampi.BackColor = System.Drawing.Color.Transparent
        Me.lbCampi.Location = New System.Drawing.Point(17, 15)
        Me.lbCampi.Name = "lbCampi"
        Me.lbCampi.NTSDbField = ""
        Me.lbCampi.Size = New System.Drawing.Size(92, 13)
        Me.lbCampi.TabIndex = 108
        Me.lbCampi.Text = "Campo da variare"
        Me.lbCampi.Tooltip = ""
        Me.lbCampi.UseMnemonic = False
        '
        'lbNuovoValore
        '
        Me.lbNuovoValore.AutoSize = True
        Me.lbNuovoValore.BackColor = System.Drawing.Color.Transparent
        Me.lbNuovoValore.Location = New System.Drawing.Point(17, 67)
        Me.lbNuovoValore.Name = "lbNuovoValore"
        Me.lbNuovoValore.NTSDbField = ""
        Me.lbNuovoValore.Size = New System.Drawing.Size(71, 13)
        Me.lbNuovoValore.TabIndex = 110
        Me.lbNuovoValore.Text = "Nuovo valore"
        Me.lbNuovoValore.Tooltip = ""
        Me.lbNuovoValore.UseMnemonic = False
        '
        'edValore
        '
        Me.edValore.Cursor = System.Windows.Forms.Cursors.Default
        Me.edValore.Location = New System.Drawing.Point(186, 38)
        Me.edValore.Name = "edValore"
        Me.edValore.NTSDbField = ""
        Me.edValore.NTSForzaVisZoom = False
        Me.edValore.NTSOldValue = ""
        '
        '
        '
        Me.edValore.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edValore.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edValore.Properties.AutoHeight = False
        Me.edValore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edValore.Properties.MaxLength = 65536
        Me.edValore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edValore.Size = New System.Drawing.Size(187, 20)
        Me.edValore.TabIndex = 114
        '
        'edNuovoValore
        '
        Me.edNuovoValore.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNuovoValore.Location = New System.Drawing.Point(186, 64)
        Me.edNuovoValore.Name = "edNuovoValore"
        Me.edNuovoValore.NTSDbField = ""
        Me.edNuovoValore.NTSForzaVisZoom = False
        Me.edNuovoValore.NTSOldValue = ""
        '
        '
        '
        Me.edNuovoValore.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNuovoValore.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNuovoValore.Properties.AutoHeight = False
        Me.edNuovoValore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNuovoValore.Properties.MaxLength = 65536
        Me.edNuovoValore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNuovoValore.Size = New System.Drawing.Size(187, 20)
        Me.edNuovoValore.TabIndex = 115
        '
        'lbVecchiovalore
        '
        Me.lbVecchiovalore.AutoSize = True
        Me.lbVecchiovalore.BackColor = System.Drawing.Color.Transparent
        Me.lbVecchiovalore.Location = New System.Drawing.Point(17, 41)
        Me.lbVecchiovalore.Name = "lbVecchiovalore"
        Me.lbVecchiovalore.NTSDbField = ""
        Me.lbVecchiovalore.Size = New System.Drawing.Size(76, 13)
        Me.lbVecchiovalore.TabIndex = 116
        Me.lbVecchiovalore.Text = "Vecchio valore"
        Me.lbVecchiovalore.Tooltip = ""
        Me.lbVecchiovalore.UseMnemonic = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(186, 99)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(75, 26)
        Me.cmdAnnulla.TabIndex = 117
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdProcedi
        '
        Me.cmdProcedi.ImageText = ""
        Me.cmdProcedi.Location = New System.Drawing.Point(298, 99)
        Me.cmdProcedi.Name = "cmdProcedi"
        Me.cmdProcedi.NTSContextMenu = Nothing
        Me.cmdProcedi.Size = New System.Drawing.Size(75, 26)
        Me.cmdProcedi.TabIndex = 118
        Me.cmdProcedi.Text = "Procedi"
        '
        'FRMCSVAMA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(388, 135)
        Me.Controls.Add(Me.cmdProcedi)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.lbVecchiovalore)
        Me.Controls.Add(Me.edNuovoValore)
        Me.Controls.Add(Me.edValore)
        Me.Controls.Add(Me.lbNuovoValore)
        Me.Controls.Add(Me.lbCampi)
        Me.Controls.Add(Me.cbCampi)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMCSVAMA"
        Me.Text = "VARIAZIONE MASSIVA CONTRATTI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbCampi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edValore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNuovoValore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
