Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Class FRMVESEBO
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

    Public Overridable Sub InitializeComponent()
        Me.edNumero = New SytaVan.NTSTextBoxNum
        Me.edSerie = New SytaVan.NTSTextBoxStr
        Me.cbTipo = New SytaVan.NTSComboBox
        Me.edAnno = New SytaVan.NTSTextBoxNum
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.lbNumero = New SytaVan.NTSLabel
        Me.lbSerie = New SytaVan.NTSLabel
        Me.lbAnno = New SytaVan.NTSLabel
        Me.lbTipo = New SytaVan.NTSLabel
        Me.pnRight = New SytaVan.NTSPanel
        Me.fmDoc = New SytaVan.NTSGroupBox
        Me.lbTipoBf = New SytaVan.NTSLabel
        Me.lbConto = New SytaVan.NTSLabel
        Me.edTipoBf = New SytaVan.NTSTextBoxNum
        Me.edConto = New SytaVan.NTSTextBoxNum
        Me.lbInfo = New SytaVan.NTSLabel
        Me.ckEreditaCIG = New SytaVan.NTSCheckBox
        Me.lbTipoBfLabel = New SytaVan.NTSLabel
        Me.lbContoLabel = New SytaVan.NTSLabel
        Me.ceModd = New NTSXXMODD
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRight.SuspendLayout()
        CType(Me.fmDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDoc.SuspendLayout()
        CType(Me.edTipoBf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEreditaCIG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'edNumero
        '
        Me.edNumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumero.EditValue = "0"
        Me.edNumero.Location = New System.Drawing.Point(96, 76)
        Me.edNumero.Name = "edNumero"
        Me.edNumero.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNumero.Properties.Appearance.Options.UseBackColor = True
        Me.edNumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNumero.Properties.MaxLength = 9
        Me.edNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumero.Size = New System.Drawing.Size(104, 20)
        '
        'edSerie
        '
        Me.edSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerie.EditValue = " "
        Me.edSerie.Location = New System.Drawing.Point(96, 52)
        Me.edSerie.Name = "edSerie"
        Me.edSerie.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edSerie.Properties.Appearance.Options.UseBackColor = True
        Me.edSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSerie.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.edSerie.Properties.MaxLength = 1
        Me.edSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerie.Size = New System.Drawing.Size(56, 20)
        '
        'cbTipo
        '
        Me.cbTipo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipo.Location = New System.Drawing.Point(96, 4)
        Me.cbTipo.Name = "cbTipo"
        Me.cbTipo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTipo.Properties.Appearance.Options.UseBackColor = True
        Me.cbTipo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipo.Properties.DropDownRows = 30
        Me.cbTipo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipo.Size = New System.Drawing.Size(152, 20)
        '
        'edAnno
        '
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.EditValue = "2008"
        Me.edAnno.Location = New System.Drawing.Point(96, 28)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edAnno.Properties.Appearance.Options.UseBackColor = True
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(56, 20)
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Location = New System.Drawing.Point(4, 36)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(100, 26)
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(4, 4)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(100, 26)
        Me.cmdOk.Text = "&Conferma"
        '
        'lbNumero
        '
        Me.lbNumero.BackColor = System.Drawing.Color.Transparent
        Me.lbNumero.Location = New System.Drawing.Point(4, 76)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Label
        Me.lbNumero.Size = New System.Drawing.Size(88, 20)
        Me.lbNumero.Text = "Numero"
        Me.lbNumero.UseMnemonic = False
        '
        'lbSerie
        '
        Me.lbSerie.BackColor = System.Drawing.Color.Transparent
        Me.lbSerie.Location = New System.Drawing.Point(4, 52)
        Me.lbSerie.Name = "lbSerie"
        Me.lbSerie.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Label
        Me.lbSerie.Size = New System.Drawing.Size(88, 20)
        Me.lbSerie.Text = "Serie"
        Me.lbSerie.UseMnemonic = False
        '
        'lbAnno
        '
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(4, 28)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Label
        Me.lbAnno.Size = New System.Drawing.Size(88, 20)
        Me.lbAnno.Text = "Anno"
        Me.lbAnno.UseMnemonic = False
        '
        'lbTipo
        '
        Me.lbTipo.BackColor = System.Drawing.Color.Transparent
        Me.lbTipo.Location = New System.Drawing.Point(4, 4)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Label
        Me.lbTipo.Size = New System.Drawing.Size(88, 20)
        Me.lbTipo.Text = "Tipo"
        Me.lbTipo.UseMnemonic = False
        '
        'pnRight
        '
        Me.pnRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRight.Controls.Add(Me.cmdOk)
        Me.pnRight.Controls.Add(Me.cmdAnnulla)
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.Location = New System.Drawing.Point(376, 0)
        Me.pnRight.Name = "pnRight"
        Me.pnRight.Size = New System.Drawing.Size(108, 275)
        '
        'fmDoc
        '
        Me.fmDoc.AllowDrop = True
        Me.fmDoc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDoc.Appearance.Options.UseBackColor = True
        Me.fmDoc.Controls.Add(Me.lbTipoBf)
        Me.fmDoc.Controls.Add(Me.lbConto)
        Me.fmDoc.Controls.Add(Me.edTipoBf)
        Me.fmDoc.Controls.Add(Me.edConto)
        Me.fmDoc.Controls.Add(Me.lbInfo)
        Me.fmDoc.Controls.Add(Me.ckEreditaCIG)
        Me.fmDoc.Controls.Add(Me.lbTipoBfLabel)
        Me.fmDoc.Controls.Add(Me.lbContoLabel)
        Me.fmDoc.Controls.Add(Me.ceModd)
        Me.fmDoc.Controls.Add(Me.lbTipo)
        Me.fmDoc.Controls.Add(Me.edAnno)
        Me.fmDoc.Controls.Add(Me.edNumero)
        Me.fmDoc.Controls.Add(Me.lbAnno)
        Me.fmDoc.Controls.Add(Me.lbNumero)
        Me.fmDoc.Controls.Add(Me.edSerie)
        Me.fmDoc.Controls.Add(Me.cbTipo)
        Me.fmDoc.Controls.Add(Me.lbSerie)
        Me.fmDoc.Location = New System.Drawing.Point(4, 4)
        Me.fmDoc.Name = "fmDoc"
        Me.fmDoc.ShowCaption = False
        Me.fmDoc.Size = New System.Drawing.Size(368, 268)
        '
        'lbTipoBf
        '
        Me.lbTipoBf.AutoEllipsis = True
        Me.lbTipoBf.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoBf.Location = New System.Drawing.Point(204, 148)
        Me.lbTipoBf.Name = "lbTipoBf"
        Me.lbTipoBf.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Description
        Me.lbTipoBf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbTipoBf.Size = New System.Drawing.Size(160, 20)
        Me.lbTipoBf.UseMnemonic = False
        '
        'lbConto
        '
        Me.lbConto.AutoEllipsis = True
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(204, 124)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Description
        Me.lbConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbConto.Size = New System.Drawing.Size(160, 20)
        Me.lbConto.UseMnemonic = False
        '
        'edTipoBf
        '
        Me.edTipoBf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTipoBf.EditValue = "0"
        Me.edTipoBf.Location = New System.Drawing.Point(96, 148)
        Me.edTipoBf.Name = "edTipoBf"
        Me.edTipoBf.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTipoBf.Properties.Appearance.Options.UseBackColor = True
        Me.edTipoBf.Properties.Appearance.Options.UseTextOptions = True
        Me.edTipoBf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTipoBf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTipoBf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTipoBf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTipoBf.Properties.MaxLength = 9
        Me.edTipoBf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTipoBf.Size = New System.Drawing.Size(104, 20)
        '
        'edConto
        '
        Me.edConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edConto.EditValue = "0"
        Me.edConto.Location = New System.Drawing.Point(96, 124)
        Me.edConto.Name = "edConto"
        Me.edConto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edConto.Properties.Appearance.Options.UseBackColor = True
        Me.edConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edConto.Properties.MaxLength = 9
        Me.edConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edConto.Size = New System.Drawing.Size(104, 20)
        '
        'lbInfo
        '
        Me.lbInfo.BackColor = System.Drawing.Color.Transparent
        Me.lbInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbInfo.Location = New System.Drawing.Point(4, 244)
        Me.lbInfo.Name = "lbInfo"
        Me.lbInfo.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.lbInfo.Size = New System.Drawing.Size(360, 20)
        Me.lbInfo.Text = "N.B. Le condizioni commerciali non verranno ricalcolate"
        Me.lbInfo.UseMnemonic = False
        '
        'ckEreditaCIG
        '
        Me.ckEreditaCIG.Location = New System.Drawing.Point(4, 196)
        Me.ckEreditaCIG.Name = "ckEreditaCIG"
        Me.ckEreditaCIG.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.Default
        Me.ckEreditaCIG.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEreditaCIG.Properties.Appearance.Options.UseBackColor = True
        Me.ckEreditaCIG.Properties.Appearance.Options.UseTextOptions = True
        Me.ckEreditaCIG.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.ckEreditaCIG.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ckEreditaCIG.Properties.AutoHeight = False
        Me.ckEreditaCIG.Properties.Caption = "Eredita CIG, CUP, Numero Ordine PA"
        Me.ckEreditaCIG.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckEreditaCIG.Size = New System.Drawing.Size(360, 20)
        '
        'lbTipoBfLabel
        '
        Me.lbTipoBfLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoBfLabel.Location = New System.Drawing.Point(4, 148)
        Me.lbTipoBfLabel.Name = "lbTipoBfLabel"
        Me.lbTipoBfLabel.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Label
        Me.lbTipoBfLabel.Size = New System.Drawing.Size(88, 20)
        Me.lbTipoBfLabel.Text = "Tipo bolla/fatt."
        Me.lbTipoBfLabel.UseMnemonic = False
        '
        'lbContoLabel
        '
        Me.lbContoLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbContoLabel.Location = New System.Drawing.Point(4, 124)
        Me.lbContoLabel.Name = "lbContoLabel"
        Me.lbContoLabel.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Label
        Me.lbContoLabel.Size = New System.Drawing.Size(88, 20)
        Me.lbContoLabel.Text = "Conto Cli/forn"
        Me.lbContoLabel.UseMnemonic = False
        '
        'ceModd
        '
        Me.ceModd.FreeLayout = True
        Me.ceModd.Location = New System.Drawing.Point(93, 1)
        Me.ceModd.Name = "ceModd"
        Me.ceModd.Size = New System.Drawing.Size(276, 24)
        Me.ceModd.strNomeCampo = ""
        Me.ceModd.TabIndex = 13
        '
        'FRMVESEBO
        '
        Me.ClientSize = New System.Drawing.Size(484, 275)
        Me.Controls.Add(Me.fmDoc)
        Me.Controls.Add(Me.pnRight)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMVESEBO"
        Me.Text = "NUOVO/APRI DOCUMENTO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRight.ResumeLayout(False)
        CType(Me.fmDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDoc.ResumeLayout(False)
        CType(Me.edTipoBf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEreditaCIG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents edNumero As SytaVan.NTSTextBoxNum
    Public WithEvents edSerie As SytaVan.NTSTextBoxStr
    Public WithEvents cbTipo As SytaVan.NTSComboBox
    Public WithEvents edAnno As SytaVan.NTSTextBoxNum
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents lbNumero As SytaVan.NTSLabel
    Public WithEvents lbSerie As SytaVan.NTSLabel
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents pnRight As SytaVan.NTSPanel
    Public WithEvents fmDoc As SytaVan.NTSGroupBox
    Public WithEvents ceModd As NTSXXMODD
    Public WithEvents lbContoLabel As SytaVan.NTSLabel
    Public WithEvents lbTipoBfLabel As SytaVan.NTSLabel
    Public WithEvents ckEreditaCIG As NTSCheckBox
    Public WithEvents lbInfo As NTSLabel
    Public WithEvents edTipoBf As SytaVan.NTSTextBoxNum
    Public WithEvents edConto As SytaVan.NTSTextBoxNum
    Public WithEvents lbConto As SytaVan.NTSLabel
    Public WithEvents lbTipoBf As SytaVan.NTSLabel
    Public WithEvents lbTipo As SytaVan.NTSLabel
End Class
