Partial Class FRMCGVIAS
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

    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents OpenFileDialog1 As SytaVan.NTSOpenFileDialog
    Public WithEvents fmAssegno As SytaVan.NTSGroupBox
    Public WithEvents lbNumero As SytaVan.NTSLabel
    Public WithEvents lbCab As SytaVan.NTSLabel
    Public WithEvents lbAbi As SytaVan.NTSLabel
    Public WithEvents edNum As SytaVan.NTSTextBoxStr
    Public WithEvents edBanc2 As SytaVan.NTSTextBoxStr
    Public WithEvents edBanc1 As SytaVan.NTSTextBoxStr
    Public WithEvents edCab As SytaVan.NTSTextBoxNum
    Public WithEvents edAbi As SytaVan.NTSTextBoxNum
    Public WithEvents lbNota As SytaVan.NTSLabel
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.OpenFileDialog1 = New SytaVan.NTSOpenFileDialog
        Me.fmAssegno = New SytaVan.NTSGroupBox
        Me.edNum = New SytaVan.NTSTextBoxStr
        Me.edBanc2 = New SytaVan.NTSTextBoxStr
        Me.edBanc1 = New SytaVan.NTSTextBoxStr
        Me.edCab = New SytaVan.NTSTextBoxNum
        Me.edAbi = New SytaVan.NTSTextBoxNum
        Me.lbNota = New SytaVan.NTSLabel
        Me.lbNumero = New SytaVan.NTSLabel
        Me.lbCab = New SytaVan.NTSLabel
        Me.lbAbi = New SytaVan.NTSLabel
        CType(Me.fmAssegno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmAssegno.SuspendLayout()
        CType(Me.edNum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edBanc2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edBanc1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAbi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Location = New System.Drawing.Point(459, 36)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(105, 22)
        Me.cmdAnnulla.TabIndex = 1
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(459, 8)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(105, 22)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "&Conferma"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'fmAssegno
        '
        Me.fmAssegno.AllowDrop = True
        Me.fmAssegno.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmAssegno.Appearance.Options.UseBackColor = True

        Me.fmAssegno.Controls.Add(Me.edNum)

        Me.fmAssegno.Controls.Add(Me.edBanc2)

        Me.fmAssegno.Controls.Add(Me.edBanc1)

        Me.fmAssegno.Controls.Add(Me.edCab)

        Me.fmAssegno.Controls.Add(Me.edAbi)

        Me.fmAssegno.Controls.Add(Me.lbNota)

        Me.fmAssegno.Controls.Add(Me.lbNumero)

        Me.fmAssegno.Controls.Add(Me.lbCab)

        Me.fmAssegno.Controls.Add(Me.lbAbi)

        Me.fmAssegno.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmAssegno.Location = New System.Drawing.Point(12, 8)
        Me.fmAssegno.Name = "fmAssegno"
        Me.fmAssegno.Size = New System.Drawing.Size(441, 113)
        Me.fmAssegno.TabIndex = 3
        Me.fmAssegno.Text = "Dati interpretati gestione assegno"

        '
        'edNum
        '
        Me.edNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNum.EditValue = " "
        Me.edNum.Location = New System.Drawing.Point(95, 75)
        Me.edNum.Name = "edNum"
        Me.edNum.NTSDbField = ""
        Me.edNum.NTSForzaVisZoom = False
        Me.edNum.NTSOldValue = " "

        '
        '
        '
        Me.edNum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNum.Properties.MaxLength = 65536
        Me.edNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNum.Size = New System.Drawing.Size(182, 20)
        Me.edNum.TabIndex = 8
        '
        'edBanc2
        '
        Me.edBanc2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edBanc2.EditValue = " "
        Me.edBanc2.Location = New System.Drawing.Point(177, 49)
        Me.edBanc2.Name = "edBanc2"
        Me.edBanc2.NTSDbField = ""
        Me.edBanc2.NTSForzaVisZoom = False
        Me.edBanc2.NTSOldValue = " "

        '
        '
        '
        Me.edBanc2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edBanc2.Properties.MaxLength = 65536
        Me.edBanc2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edBanc2.Size = New System.Drawing.Size(252, 20)
        Me.edBanc2.TabIndex = 7
        '
        'edBanc1
        '
        Me.edBanc1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edBanc1.EditValue = " "
        Me.edBanc1.Location = New System.Drawing.Point(177, 25)
        Me.edBanc1.Name = "edBanc1"
        Me.edBanc1.NTSDbField = ""
        Me.edBanc1.NTSForzaVisZoom = False
        Me.edBanc1.NTSOldValue = " "

        '
        '
        '
        Me.edBanc1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edBanc1.Properties.MaxLength = 65536
        Me.edBanc1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edBanc1.Size = New System.Drawing.Size(252, 20)
        Me.edBanc1.TabIndex = 6
        '
        'edCab
        '
        Me.edCab.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCab.EditValue = "0"
        Me.edCab.Location = New System.Drawing.Point(95, 49)
        Me.edCab.Name = "edCab"
        Me.edCab.NTSDbField = ""
        Me.edCab.NTSFormat = "0"
        Me.edCab.NTSForzaVisZoom = False
        Me.edCab.NTSOldValue = ""

        '
        '
        '
        Me.edCab.Properties.Appearance.Options.UseTextOptions = True
        Me.edCab.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCab.Properties.MaxLength = 65536
        Me.edCab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCab.Size = New System.Drawing.Size(76, 20)
        Me.edCab.TabIndex = 5
        '
        'edAbi
        '
        Me.edAbi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAbi.EditValue = "0"
        Me.edAbi.Location = New System.Drawing.Point(95, 25)
        Me.edAbi.Name = "edAbi"
        Me.edAbi.NTSDbField = ""
        Me.edAbi.NTSFormat = "0"
        Me.edAbi.NTSForzaVisZoom = False
        Me.edAbi.NTSOldValue = ""

        '
        '
        '
        Me.edAbi.Properties.Appearance.Options.UseTextOptions = True
        Me.edAbi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAbi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAbi.Properties.MaxLength = 65536
        Me.edAbi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAbi.Size = New System.Drawing.Size(76, 20)
        Me.edAbi.TabIndex = 4
        '
        'lbNota
        '
        Me.lbNota.AutoSize = True
        Me.lbNota.BackColor = System.Drawing.Color.Transparent
        Me.lbNota.Location = New System.Drawing.Point(283, 72)
        Me.lbNota.Name = "lbNota"
        Me.lbNota.NTSDbField = ""
        Me.lbNota.Size = New System.Drawing.Size(153, 26)
        Me.lbNota.TabIndex = 3
        Me.lbNota.Text = "(*) tale campo viene acquisito " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "nel campo conto/corrente."
        '
        'lbNumero
        '
        Me.lbNumero.AutoSize = True
        Me.lbNumero.BackColor = System.Drawing.Color.Transparent
        Me.lbNumero.Location = New System.Drawing.Point(5, 78)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.NTSDbField = ""
        Me.lbNumero.Size = New System.Drawing.Size(87, 13)
        Me.lbNumero.TabIndex = 2
        Me.lbNumero.Text = "Numero assegno"
        '
        'lbCab
        '
        Me.lbCab.AutoSize = True
        Me.lbCab.BackColor = System.Drawing.Color.Transparent
        Me.lbCab.Location = New System.Drawing.Point(5, 52)
        Me.lbCab.Name = "lbCab"
        Me.lbCab.NTSDbField = ""
        Me.lbCab.Size = New System.Drawing.Size(26, 13)
        Me.lbCab.TabIndex = 1
        Me.lbCab.Text = "Cab"
        '
        'lbAbi
        '
        Me.lbAbi.AutoSize = True
        Me.lbAbi.BackColor = System.Drawing.Color.Transparent
        Me.lbAbi.Location = New System.Drawing.Point(5, 28)
        Me.lbAbi.Name = "lbAbi"
        Me.lbAbi.NTSDbField = ""
        Me.lbAbi.Size = New System.Drawing.Size(22, 13)
        Me.lbAbi.TabIndex = 0
        Me.lbAbi.Text = "Abi"
        '
        'FRMCGVIAS
        '
        Me.ClientSize = New System.Drawing.Size(576, 126)
        Me.Controls.Add(Me.fmAssegno)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMCGVIAS"
        Me.Text = "Conferma estremi assegno"
        CType(Me.fmAssegno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmAssegno.ResumeLayout(False)
        Me.fmAssegno.PerformLayout()
        CType(Me.edNum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edBanc2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edBanc1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAbi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
