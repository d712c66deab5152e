Partial Class FRMVESEAR
    Inherits SytaVan.FRM__CHIL

    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents edCodart As SytaVan.NTSTextBoxStr
    Public WithEvents lbCodart As SytaVan.NTSLabel
    Public WithEvents lbColli As SytaVan.NTSLabel
    Public WithEvents lbData As SytaVan.NTSLabel
    Public WithEvents lbFase As SytaVan.NTSLabel
    Public WithEvents edFase As SytaVan.NTSTextBoxNum
    Public WithEvents edColli As SytaVan.NTSTextBoxNum
    Public WithEvents cbUnmis As SytaVan.NTSComboBox
    Public WithEvents edDatavalDB As SytaVan.NTSTextBoxData
    Public WithEvents pnCoar As SytaVan.NTSPanel
    Public WithEvents fmFiltri As SytaVan.NTSGroupBox
    Public WithEvents edVersDB As SytaVan.NTSTextBoxStr
    Public WithEvents lbVersione As SytaVan.NTSLabel

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Public Overridable Sub InitializeComponent()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.cmdOk = New SytaVan.NTSButton()
        Me.pnCoar = New SytaVan.NTSPanel()
        Me.edDatavalDB = New SytaVan.NTSTextBoxData()
        Me.cbUnmis = New SytaVan.NTSComboBox()
        Me.edFase = New SytaVan.NTSTextBoxNum()
        Me.edColli = New SytaVan.NTSTextBoxNum()
        Me.lbColli = New SytaVan.NTSLabel()
        Me.lbData = New SytaVan.NTSLabel()
        Me.lbFase = New SytaVan.NTSLabel()
        Me.edCodart = New SytaVan.NTSTextBoxStr()
        Me.lbCodart = New SytaVan.NTSLabel()
        Me.fmFiltri = New SytaVan.NTSGroupBox()
        Me.edVersDB = New SytaVan.NTSTextBoxStr()
        Me.lbVersione = New SytaVan.NTSLabel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCoar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCoar.SuspendLayout()
        CType(Me.edDatavalDB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbUnmis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edColli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFiltri.SuspendLayout()
        CType(Me.edVersDB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(4, 36)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(100, 26)
        Me.cmdAnnulla.TabIndex = 14
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(4, 4)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(100, 26)
        Me.cmdOk.TabIndex = 12
        Me.cmdOk.Text = "&Ok"
        '
        'pnCoar
        '
        Me.pnCoar.AllowDrop = True
        Me.pnCoar.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCoar.Appearance.Options.UseBackColor = True
        Me.pnCoar.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCoar.Controls.Add(Me.cmdOk)
        Me.pnCoar.Controls.Add(Me.cmdAnnulla)
        Me.pnCoar.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCoar.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnCoar.FreeLayout = False
        Me.pnCoar.Location = New System.Drawing.Point(240, 0)
        Me.pnCoar.Manager = Nothing
        Me.pnCoar.Name = "pnCoar"
        Me.pnCoar.NTSAutoScroll = False
        Me.pnCoar.Size = New System.Drawing.Size(108, 107)
        Me.pnCoar.TabIndex = 22
        '
        'edDatavalDB
        '
        Me.edDatavalDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatavalDB.EditValue = "01/01/2011"
        Me.edDatavalDB.Location = New System.Drawing.Point(100, 52)
        Me.edDatavalDB.Name = "edDatavalDB"
        Me.edDatavalDB.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDatavalDB.Properties.Appearance.Options.UseBackColor = True
        Me.edDatavalDB.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatavalDB.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatavalDB.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatavalDB.Properties.MaxLength = 65536
        Me.edDatavalDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatavalDB.Size = New System.Drawing.Size(124, 20)
        Me.edDatavalDB.TabIndex = 601
        '
        'cbUnmis
        '
        Me.cbUnmis.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbUnmis.DataSource = Nothing
        Me.cbUnmis.DisplayMember = ""
        Me.cbUnmis.Location = New System.Drawing.Point(100, 76)
        Me.cbUnmis.Name = "cbUnmis"
        Me.cbUnmis.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbUnmis.Properties.DropDownRows = 30
        Me.cbUnmis.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbUnmis.SelectedValue = ""
        Me.cbUnmis.Size = New System.Drawing.Size(60, 20)
        Me.cbUnmis.TabIndex = 600
        Me.cbUnmis.ValueMember = ""
        '
        'edFase
        '
        Me.edFase.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFase.EditValue = "0"
        Me.edFase.Location = New System.Drawing.Point(100, 28)
        Me.edFase.Name = "edFase"
        Me.edFase.Properties.Appearance.Options.UseTextOptions = True
        Me.edFase.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edFase.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFase.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFase.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edFase.Properties.MaxLength = 65536
        Me.edFase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFase.Size = New System.Drawing.Size(60, 20)
        Me.edFase.TabIndex = 511

        '
        'edColli
        '
        Me.edColli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edColli.EditValue = "0"
        Me.edColli.Location = New System.Drawing.Point(164, 76)
        Me.edColli.Name = "edColli"
        Me.edColli.Properties.Appearance.Options.UseTextOptions = True
        Me.edColli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edColli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edColli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edColli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edColli.Properties.MaxLength = 65536
        Me.edColli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edColli.Size = New System.Drawing.Size(60, 20)
        Me.edColli.TabIndex = 510
        '
        'lbColli
        '
        Me.lbColli.BackColor = System.Drawing.Color.Transparent
        Me.lbColli.Location = New System.Drawing.Point(4, 76)
        Me.lbColli.Name = "lbColli"
        Me.lbColli.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.RaisedInner
        Me.lbColli.Size = New System.Drawing.Size(92, 20)
        Me.lbColli.TabIndex = 4
        Me.lbColli.Text = "Colli"
        Me.lbColli.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbColli.Tooltip = ""
        Me.lbColli.UseMnemonic = False
        '
        'lbData
        '
        Me.lbData.BackColor = System.Drawing.Color.Transparent
        Me.lbData.Location = New System.Drawing.Point(4, 52)
        Me.lbData.Name = "lbData"
        Me.lbData.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.RaisedInner
        Me.lbData.Size = New System.Drawing.Size(92, 20)
        Me.lbData.TabIndex = 3
        Me.lbData.Text = "Data validità DB"
        Me.lbData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbData.Tooltip = ""
        Me.lbData.UseMnemonic = False
        '
        'lbFase
        '
        Me.lbFase.BackColor = System.Drawing.Color.Transparent
        Me.lbFase.Location = New System.Drawing.Point(4, 28)
        Me.lbFase.Name = "lbFase"
        Me.lbFase.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.RaisedInner
        Me.lbFase.Size = New System.Drawing.Size(92, 20)
        Me.lbFase.TabIndex = 2
        Me.lbFase.Text = "Fase articolo"
        Me.lbFase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbFase.Tooltip = ""
        Me.lbFase.UseMnemonic = False
        '
        'edCodart
        '
        Me.edCodart.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodart.Location = New System.Drawing.Point(100, 4)
        Me.edCodart.Name = "edCodart"
        Me.edCodart.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodart.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodart.Properties.MaxLength = 65536
        Me.edCodart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodart.Size = New System.Drawing.Size(124, 20)
        Me.edCodart.TabIndex = 1
        '
        'lbCodart
        '
        Me.lbCodart.BackColor = System.Drawing.Color.Transparent
        Me.lbCodart.Location = New System.Drawing.Point(4, 4)
        Me.lbCodart.Name = "lbCodart"
        Me.lbCodart.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.RaisedInner
        Me.lbCodart.Size = New System.Drawing.Size(92, 20)
        Me.lbCodart.TabIndex = 0
        Me.lbCodart.Text = "Codice articolo"
        Me.lbCodart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbCodart.Tooltip = ""
        Me.lbCodart.UseMnemonic = False
        '
        'fmFiltri
        '
        Me.fmFiltri.AllowDrop = True
        Me.fmFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFiltri.Appearance.Options.UseBackColor = True
        Me.fmFiltri.Controls.Add(Me.lbCodart)
        Me.fmFiltri.Controls.Add(Me.edVersDB)
        Me.fmFiltri.Controls.Add(Me.edFase)
        Me.fmFiltri.Controls.Add(Me.lbColli)
        Me.fmFiltri.Controls.Add(Me.cbUnmis)
        Me.fmFiltri.Controls.Add(Me.lbVersione)
        Me.fmFiltri.Controls.Add(Me.lbFase)
        Me.fmFiltri.Controls.Add(Me.lbData)
        Me.fmFiltri.Controls.Add(Me.edCodart)
        Me.fmFiltri.Controls.Add(Me.edDatavalDB)
        Me.fmFiltri.Controls.Add(Me.edColli)
        Me.fmFiltri.Location = New System.Drawing.Point(4, 4)
        Me.fmFiltri.Name = "fmFiltri"
        Me.fmFiltri.ShowCaption = False
        Me.fmFiltri.Size = New System.Drawing.Size(232, 100)
        Me.fmFiltri.TabIndex = 23
        Me.fmFiltri.Text = "NTSGROUPBOX1"
        Me.fmFiltri.Tile = False
        Me.fmFiltri.TileIndex = -1
        '
        'edVersDB
        '
        Me.edVersDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.edVersDB.Location = New System.Drawing.Point(100, 52)
        Me.edVersDB.Name = "edVersDB"
        Me.edVersDB.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edVersDB.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edVersDB.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edVersDB.Properties.MaxLength = 65536
        Me.edVersDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edVersDB.Size = New System.Drawing.Size(60, 20)
        Me.edVersDB.TabIndex = 603
        '
        'lbVersione
        '
        Me.lbVersione.BackColor = System.Drawing.Color.Transparent
        Me.lbVersione.Location = New System.Drawing.Point(4, 52)
        Me.lbVersione.Name = "lbVersione"
        Me.lbVersione.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.RaisedInner
        Me.lbVersione.Size = New System.Drawing.Size(92, 20)
        Me.lbVersione.TabIndex = 602
        Me.lbVersione.Text = "Versione DB"
        Me.lbVersione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbVersione.Tooltip = ""
        Me.lbVersione.UseMnemonic = False
        '
        'FRMVESEAR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(348, 107)
        Me.Controls.Add(Me.fmFiltri)
        Me.Controls.Add(Me.pnCoar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMVESEAR"
        Me.Text = "SELEZIONA DB"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCoar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCoar.ResumeLayout(False)
        CType(Me.edDatavalDB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbUnmis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edColli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmFiltri.ResumeLayout(False)
        CType(Me.edVersDB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
