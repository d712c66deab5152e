Imports System.ComponentModel
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.DXErrorProvider
Imports System.Drawing.Drawing2D

Partial Class FRMCXNUBU
#Region " Codice generato da Progettazione Windows Form "
  Inherits SytaVan.FRM__CHIL

  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'può essere modificata in Progettazione Windows Form.
  'Non modificarla nell'editor del codice.
  Public WithEvents pnDown As SytaVan.NTSPanel
  Public WithEvents pnRight As SytaVan.NTSPanel
  Public WithEvents pnLeft As SytaVan.NTSPanel
  Public WithEvents xx_valp As SytaVan.NTSGridColumn
  Public WithEvents bu_val As SytaVan.NTSGridColumn
  Public WithEvents bu_qtacon As SytaVan.NTSGridColumn
  Public WithEvents bu_valcon As SytaVan.NTSGridColumn
  Public WithEvents edXx_note As SytaVan.NTSMemoBox
  Public WithEvents edXx_codnum As SytaVan.NTSTextBoxNum
  Public WithEvents lbXx_cod As SytaVan.NTSLabel
  Public WithEvents lbXx_desc As SytaVan.NTSLabel
  Public WithEvents lbXx_note As SytaVan.NTSLabel
  Public WithEvents pnSchema As SytaVan.NTSPanel
  Public WithEvents lbRighe As SytaVan.NTSLabel
  Public WithEvents pnDettaglio As SytaVan.NTSPanel
  Public WithEvents lbDettaglio As SytaVan.NTSLabel
  Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
  Public WithEvents lbCodNum As SytaVan.NTSLabel
  Public WithEvents lbDesNum As SytaVan.NTSLabel
  Public WithEvents edCodNum As SytaVan.NTSTextBoxNum
  Public WithEvents pnFill As SytaVan.NTSPanel
  Public WithEvents pnTopNum As SytaVan.NTSPanel
  Public WithEvents pnTopStr As SytaVan.NTSPanel
  Public WithEvents edCodStr As SytaVan.NTSTextBoxStr
  Public WithEvents lbDesStr As SytaVan.NTSLabel
  Public WithEvents lbCodStr As SytaVan.NTSLabel
  Public WithEvents pnDitta As SytaVan.NTSPanel
  Public WithEvents edDitta As SytaVan.NTSTextBoxStr
  Public WithEvents lbDesDitta As SytaVan.NTSLabel
  Public WithEvents lbDitta As SytaVan.NTSLabel

  Private Overloads Sub InitializeComponent()
    Me.lbEsercizio = New SytaVan.NTSLabel()
    Me.lbDesEsercizio = New SytaVan.NTSLabel()
    Me.edEsercizio = New SytaVan.NTSTextBoxNum()
    Me.cmdConferma = New SytaVan.NTSButton()
    Me.cmdAnnulla = New SytaVan.NTSButton()
    Me.pnLeft = New SytaVan.NTSPanel()
    Me.pnFill = New SytaVan.NTSPanel()
    Me.pnTopStr = New SytaVan.NTSPanel()
    Me.edCodStr = New SytaVan.NTSTextBoxStr()
    Me.lbDesStr = New SytaVan.NTSLabel()
    Me.lbCodStr = New SytaVan.NTSLabel()
    Me.pnTopNum = New SytaVan.NTSPanel()
    Me.edCodNum = New SytaVan.NTSTextBoxNum()
    Me.lbDesNum = New SytaVan.NTSLabel()
    Me.lbCodNum = New SytaVan.NTSLabel()
    Me.pnDitta = New SytaVan.NTSPanel()
    Me.edDitta = New SytaVan.NTSTextBoxStr()
    Me.lbDesDitta = New SytaVan.NTSLabel()
    Me.lbDitta = New SytaVan.NTSLabel()
    CType(Me.edEsercizio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnLeft.SuspendLayout()
    CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnFill.SuspendLayout()
    CType(Me.pnTopStr, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnTopStr.SuspendLayout()
    CType(Me.edCodStr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnTopNum, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnTopNum.SuspendLayout()
    CType(Me.edCodNum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnDitta, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnDitta.SuspendLayout()
    CType(Me.edDitta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'frmPopup
    '
    Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
    Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
    Me.frmPopup.Appearance.Options.UseBackColor = True
    Me.frmPopup.Appearance.Options.UseImage = True
    '
    'lbEsercizio
    '
    Me.lbEsercizio.AutoSize = True
    Me.lbEsercizio.BackColor = System.Drawing.Color.Transparent
    Me.lbEsercizio.Location = New System.Drawing.Point(4, 7)
    Me.lbEsercizio.Name = "lbEsercizio"
    Me.lbEsercizio.NTSDbField = ""
    Me.lbEsercizio.Size = New System.Drawing.Size(48, 13)
    Me.lbEsercizio.TabIndex = 551
    Me.lbEsercizio.Text = "Esercizio"
    Me.lbEsercizio.UseMnemonic = False
    '
    'lbDesEsercizio
    '
    Me.lbDesEsercizio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lbDesEsercizio.BackColor = System.Drawing.Color.Transparent
    Me.lbDesEsercizio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbDesEsercizio.Location = New System.Drawing.Point(194, 4)
    Me.lbDesEsercizio.Name = "lbDesEsercizio"
    Me.lbDesEsercizio.NTSDbField = ""
    Me.lbDesEsercizio.Size = New System.Drawing.Size(272, 20)
    Me.lbDesEsercizio.TabIndex = 553
    Me.lbDesEsercizio.UseMnemonic = False
    '
    'edEsercizio
    '
    Me.edEsercizio.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEsercizio.EditValue = "0"
    Me.edEsercizio.Location = New System.Drawing.Point(115, 4)
    Me.edEsercizio.Name = "edEsercizio"
    Me.edEsercizio.NTSDbField = ""
    Me.edEsercizio.NTSFormat = "0"
    Me.edEsercizio.NTSForzaVisZoom = False
    Me.edEsercizio.NTSOldValue = "0"
    Me.edEsercizio.Properties.Appearance.Options.UseTextOptions = True
    Me.edEsercizio.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEsercizio.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEsercizio.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEsercizio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEsercizio.Properties.MaxLength = 65536
    Me.edEsercizio.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEsercizio.Size = New System.Drawing.Size(74, 20)
    Me.edEsercizio.TabIndex = 552
    '
    'cmdConferma
    '
    Me.cmdConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdConferma.Location = New System.Drawing.Point(476, 4)
    Me.cmdConferma.Name = "cmdConferma"
    Me.cmdConferma.Size = New System.Drawing.Size(75, 23)
    Me.cmdConferma.TabIndex = 562
    Me.cmdConferma.Text = "Conferma"
    '
    'cmdAnnulla
    '
    Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdAnnulla.Location = New System.Drawing.Point(476, 33)
    Me.cmdAnnulla.Name = "cmdAnnulla"
    Me.cmdAnnulla.Size = New System.Drawing.Size(75, 23)
    Me.cmdAnnulla.TabIndex = 563
    Me.cmdAnnulla.Text = "Annulla"
    '
    'pnLeft
    '
    Me.pnLeft.AllowDrop = True
    Me.pnLeft.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.pnLeft.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnLeft.Appearance.Options.UseBackColor = True
    Me.pnLeft.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnLeft.Controls.Add(Me.pnFill)
    Me.pnLeft.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnLeft.Location = New System.Drawing.Point(0, 0)
    Me.pnLeft.Name = "pnLeft"
    Me.pnLeft.Size = New System.Drawing.Size(469, 103)
    Me.pnLeft.TabIndex = 564
    Me.pnLeft.Text = "NtsPanel1"
    '
    'pnFill
    '
    Me.pnFill.AllowDrop = True
    Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnFill.Appearance.Options.UseBackColor = True
    Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnFill.Controls.Add(Me.pnTopStr)
    Me.pnFill.Controls.Add(Me.pnTopNum)
    Me.pnFill.Controls.Add(Me.pnDitta)
    Me.pnFill.Controls.Add(Me.edEsercizio)
    Me.pnFill.Controls.Add(Me.lbDesEsercizio)
    Me.pnFill.Controls.Add(Me.lbEsercizio)
    Me.pnFill.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnFill.Location = New System.Drawing.Point(0, 0)
    Me.pnFill.Name = "pnFill"
    Me.pnFill.Size = New System.Drawing.Size(469, 103)
    Me.pnFill.TabIndex = 565
    Me.pnFill.Text = "NtsPanel1"
    '
    'pnTopStr
    '
    Me.pnTopStr.AllowDrop = True
    Me.pnTopStr.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnTopStr.Appearance.Options.UseBackColor = True
    Me.pnTopStr.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnTopStr.Controls.Add(Me.edCodStr)
    Me.pnTopStr.Controls.Add(Me.lbDesStr)
    Me.pnTopStr.Controls.Add(Me.lbCodStr)
    Me.pnTopStr.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnTopStr.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnTopStr.Location = New System.Drawing.Point(0, 25)
    Me.pnTopStr.Name = "pnTopStr"
    Me.pnTopStr.Size = New System.Drawing.Size(469, 26)
    Me.pnTopStr.TabIndex = 567
    Me.pnTopStr.Text = "NtsPanel1"
    '
    'edCodStr
    '
    Me.edCodStr.Cursor = System.Windows.Forms.Cursors.Default
    Me.edCodStr.Location = New System.Drawing.Point(115, 3)
    Me.edCodStr.Name = "edCodStr"
    Me.edCodStr.NTSDbField = ""
    Me.edCodStr.NTSForzaVisZoom = False
    Me.edCodStr.NTSOldValue = ""
    Me.edCodStr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edCodStr.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edCodStr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edCodStr.Properties.MaxLength = 65536
    Me.edCodStr.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edCodStr.Size = New System.Drawing.Size(100, 20)
    Me.edCodStr.TabIndex = 565
    '
    'lbDesStr
    '
    Me.lbDesStr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lbDesStr.BackColor = System.Drawing.Color.Transparent
    Me.lbDesStr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbDesStr.Location = New System.Drawing.Point(220, 2)
    Me.lbDesStr.Name = "lbDesStr"
    Me.lbDesStr.NTSDbField = ""
    Me.lbDesStr.Size = New System.Drawing.Size(246, 20)
    Me.lbDesStr.TabIndex = 564
    Me.lbDesStr.UseMnemonic = False
    '
    'lbCodStr
    '
    Me.lbCodStr.AutoSize = True
    Me.lbCodStr.BackColor = System.Drawing.Color.Transparent
    Me.lbCodStr.Location = New System.Drawing.Point(3, 6)
    Me.lbCodStr.Name = "lbCodStr"
    Me.lbCodStr.NTSDbField = ""
    Me.lbCodStr.Size = New System.Drawing.Size(61, 13)
    Me.lbCodStr.TabIndex = 562
    Me.lbCodStr.Text = "Codice STR"
    Me.lbCodStr.UseMnemonic = False
    '
    'pnTopNum
    '
    Me.pnTopNum.AllowDrop = True
    Me.pnTopNum.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnTopNum.Appearance.Options.UseBackColor = True
    Me.pnTopNum.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnTopNum.Controls.Add(Me.edCodNum)
    Me.pnTopNum.Controls.Add(Me.lbDesNum)
    Me.pnTopNum.Controls.Add(Me.lbCodNum)
    Me.pnTopNum.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnTopNum.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnTopNum.Location = New System.Drawing.Point(0, 51)
    Me.pnTopNum.Name = "pnTopNum"
    Me.pnTopNum.Size = New System.Drawing.Size(469, 26)
    Me.pnTopNum.TabIndex = 566
    Me.pnTopNum.Text = "NtsPanel1"
    '
    'edCodNum
    '
    Me.edCodNum.Cursor = System.Windows.Forms.Cursors.Hand
    Me.edCodNum.EditValue = "0"
    Me.edCodNum.Location = New System.Drawing.Point(115, 3)
    Me.edCodNum.Name = "edCodNum"
    Me.edCodNum.NTSDbField = ""
    Me.edCodNum.NTSFormat = "0"
    Me.edCodNum.NTSForzaVisZoom = False
    Me.edCodNum.NTSOldValue = ""
    Me.edCodNum.Properties.Appearance.Options.UseTextOptions = True
    Me.edCodNum.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edCodNum.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edCodNum.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edCodNum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edCodNum.Properties.MaxLength = 65536
    Me.edCodNum.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edCodNum.Size = New System.Drawing.Size(74, 20)
    Me.edCodNum.TabIndex = 563
    '
    'lbDesNum
    '
    Me.lbDesNum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lbDesNum.BackColor = System.Drawing.Color.Transparent
    Me.lbDesNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbDesNum.Location = New System.Drawing.Point(194, 3)
    Me.lbDesNum.Name = "lbDesNum"
    Me.lbDesNum.NTSDbField = ""
    Me.lbDesNum.Size = New System.Drawing.Size(272, 20)
    Me.lbDesNum.TabIndex = 564
    Me.lbDesNum.UseMnemonic = False
    '
    'lbCodNum
    '
    Me.lbCodNum.AutoSize = True
    Me.lbCodNum.BackColor = System.Drawing.Color.Transparent
    Me.lbCodNum.Location = New System.Drawing.Point(4, 6)
    Me.lbCodNum.Name = "lbCodNum"
    Me.lbCodNum.NTSDbField = ""
    Me.lbCodNum.Size = New System.Drawing.Size(39, 13)
    Me.lbCodNum.TabIndex = 562
    Me.lbCodNum.Text = "Codice"
    Me.lbCodNum.UseMnemonic = False
    '
    'pnDitta
    '
    Me.pnDitta.AllowDrop = True
    Me.pnDitta.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnDitta.Appearance.Options.UseBackColor = True
    Me.pnDitta.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnDitta.Controls.Add(Me.edDitta)
    Me.pnDitta.Controls.Add(Me.lbDesDitta)
    Me.pnDitta.Controls.Add(Me.lbDitta)
    Me.pnDitta.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnDitta.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnDitta.Location = New System.Drawing.Point(0, 77)
    Me.pnDitta.Name = "pnDitta"
    Me.pnDitta.Size = New System.Drawing.Size(469, 26)
    Me.pnDitta.TabIndex = 554
    Me.pnDitta.Text = "NtsPanel1"
    Me.pnDitta.Visible = False
    '
    'edDitta
    '
    Me.edDitta.Cursor = System.Windows.Forms.Cursors.Default
    Me.edDitta.Location = New System.Drawing.Point(115, 2)
    Me.edDitta.Name = "edDitta"
    Me.edDitta.NTSDbField = ""
    Me.edDitta.NTSForzaVisZoom = False
    Me.edDitta.NTSOldValue = ""
    Me.edDitta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edDitta.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edDitta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edDitta.Properties.MaxLength = 65536
    Me.edDitta.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edDitta.Size = New System.Drawing.Size(100, 20)
    Me.edDitta.TabIndex = 568
    '
    'lbDesDitta
    '
    Me.lbDesDitta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lbDesDitta.BackColor = System.Drawing.Color.Transparent
    Me.lbDesDitta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbDesDitta.Location = New System.Drawing.Point(220, 1)
    Me.lbDesDitta.Name = "lbDesDitta"
    Me.lbDesDitta.NTSDbField = ""
    Me.lbDesDitta.Size = New System.Drawing.Size(246, 20)
    Me.lbDesDitta.TabIndex = 567
    Me.lbDesDitta.UseMnemonic = False
    '
    'lbDitta
    '
    Me.lbDitta.AutoSize = True
    Me.lbDitta.BackColor = System.Drawing.Color.Transparent
    Me.lbDitta.Location = New System.Drawing.Point(3, 5)
    Me.lbDitta.Name = "lbDitta"
    Me.lbDitta.NTSDbField = ""
    Me.lbDitta.Size = New System.Drawing.Size(30, 13)
    Me.lbDitta.TabIndex = 566
    Me.lbDitta.Text = "Ditta"
    Me.lbDitta.UseMnemonic = False
    '
    'FRMCXNUBU
    '
    Me.ClientSize = New System.Drawing.Size(557, 103)
    Me.Controls.Add(Me.pnLeft)
    Me.Controls.Add(Me.cmdAnnulla)
    Me.Controls.Add(Me.cmdConferma)
    Me.Name = "FRMCXNUBU"
    Me.Text = "INFORMAZIONI NUOVO BUDGET"
    CType(Me.edEsercizio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnLeft.ResumeLayout(False)
    CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnFill.ResumeLayout(False)
    Me.pnFill.PerformLayout()
    CType(Me.pnTopStr, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnTopStr.ResumeLayout(False)
    Me.pnTopStr.PerformLayout()
    CType(Me.edCodStr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnTopNum, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnTopNum.ResumeLayout(False)
    Me.pnTopNum.PerformLayout()
    CType(Me.edCodNum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnDitta, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnDitta.ResumeLayout(False)
    Me.pnDitta.PerformLayout()
    CType(Me.edDitta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

#End Region
  Private components As System.ComponentModel.IContainer
  Public WithEvents lbEsercizio As SytaVan.NTSLabel
  Public WithEvents lbDesEsercizio As SytaVan.NTSLabel
	Public WithEvents edEsercizio As SytaVan.NTSTextBoxNum
	Public WithEvents cmdConferma As SytaVan.NTSButton
	Public WithEvents cmdAnnulla As SytaVan.NTSButton
End Class
