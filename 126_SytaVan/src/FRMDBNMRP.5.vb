Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_BASE
Imports SytaVan.CLN__GDI
Imports DevExpress.XtraEditors.Repository
Imports NTSCIConnect

Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors


Partial Public Class FRMDBNMRP
    Inherits FRM__CHIL

#Region " Codice generato dalla Progettazione Windows Form "

    Private Sub InitializeComponentPart4()
        '
        'ckIm6
        '
        Me.ckIm6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckIm6.EditValue = True
        Me.ckIm6.Location = New System.Drawing.Point(6, 104)
        Me.ckIm6.Name = "ckIm6"
        Me.ckIm6.NTSCheckValue = "S"
        Me.ckIm6.NTSUnCheckValue = "N"
        Me.ckIm6.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckIm6.Properties.Appearance.Options.UseBackColor = True
        Me.ckIm6.Properties.AutoHeight = False
        Me.ckIm6.Properties.Caption = "Approvv. interni da Project Management"
        Me.ckIm6.Size = New System.Drawing.Size(224, 19)
        Me.ckIm6.TabIndex = 5
        '
        'ckIm5
        '
        Me.ckIm5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckIm5.EditValue = True
        Me.ckIm5.Location = New System.Drawing.Point(6, 88)
        Me.ckIm5.Name = "ckIm5"
        Me.ckIm5.NTSCheckValue = "S"
        Me.ckIm5.NTSUnCheckValue = "N"
        Me.ckIm5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckIm5.Properties.Appearance.Options.UseBackColor = True
        Me.ckIm5.Properties.AutoHeight = False
        Me.ckIm5.Properties.Caption = "Fabbisogno implicito (esistenza negativa)"
        Me.ckIm5.Size = New System.Drawing.Size(224, 19)
        Me.ckIm5.TabIndex = 4
        '
        'ckIm4
        '
        Me.ckIm4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckIm4.EditValue = True
        Me.ckIm4.Location = New System.Drawing.Point(6, 72)
        Me.ckIm4.Name = "ckIm4"
        Me.ckIm4.NTSCheckValue = "S"
        Me.ckIm4.NTSUnCheckValue = "N"
        Me.ckIm4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckIm4.Properties.Appearance.Options.UseBackColor = True
        Me.ckIm4.Properties.AutoHeight = False
        Me.ckIm4.Properties.Caption = "Lista di produzione"
        Me.ckIm4.Size = New System.Drawing.Size(115, 19)
        Me.ckIm4.TabIndex = 3
        '
        'ckIm3
        '
        Me.ckIm3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckIm3.EditValue = True
        Me.ckIm3.Location = New System.Drawing.Point(6, 56)
        Me.ckIm3.Name = "ckIm3"
        Me.ckIm3.NTSCheckValue = "S"
        Me.ckIm3.NTSUnCheckValue = "N"
        Me.ckIm3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckIm3.Properties.Appearance.Options.UseBackColor = True
        Me.ckIm3.Properties.AutoHeight = False
        Me.ckIm3.Properties.Caption = "Impegno di commessa"
        Me.ckIm3.Size = New System.Drawing.Size(130, 19)
        Me.ckIm3.TabIndex = 2
        '
        'ckIm2
        '
        Me.ckIm2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckIm2.EditValue = True
        Me.ckIm2.Location = New System.Drawing.Point(6, 40)
        Me.ckIm2.Name = "ckIm2"
        Me.ckIm2.NTSCheckValue = "S"
        Me.ckIm2.NTSUnCheckValue = "N"
        Me.ckIm2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckIm2.Properties.Appearance.Options.UseBackColor = True
        Me.ckIm2.Properties.AutoHeight = False
        Me.ckIm2.Properties.Caption = "Impegno cliente aperto"
        Me.ckIm2.Size = New System.Drawing.Size(142, 19)
        Me.ckIm2.TabIndex = 1
        '
        'ckIm1
        '
        Me.ckIm1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckIm1.EditValue = True
        Me.ckIm1.Location = New System.Drawing.Point(6, 24)
        Me.ckIm1.Name = "ckIm1"
        Me.ckIm1.NTSCheckValue = "S"
        Me.ckIm1.NTSUnCheckValue = "N"
        Me.ckIm1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckIm1.Properties.Appearance.Options.UseBackColor = True
        Me.ckIm1.Properties.AutoHeight = False
        Me.ckIm1.Properties.Caption = "Impegno cliente"
        Me.ckIm1.Size = New System.Drawing.Size(103, 19)
        Me.ckIm1.TabIndex = 0
        '
        'fmOrdine
        '
        Me.fmOrdine.AllowDrop = True
        Me.fmOrdine.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmOrdine.Appearance.Options.UseBackColor = True
        Me.fmOrdine.Controls.Add(Me.ckOr8)
        Me.fmOrdine.Controls.Add(Me.ckOr7)
        Me.fmOrdine.Controls.Add(Me.ckOr6)
        Me.fmOrdine.Controls.Add(Me.ckOr5)
        Me.fmOrdine.Controls.Add(Me.ckOr4)
        Me.fmOrdine.Controls.Add(Me.ckOr3)
        Me.fmOrdine.Controls.Add(Me.ckOr2)
        Me.fmOrdine.Controls.Add(Me.ckOr1)
        Me.fmOrdine.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmOrdine.Location = New System.Drawing.Point(9, 188)
        Me.fmOrdine.Name = "fmOrdine"
        Me.fmOrdine.Size = New System.Drawing.Size(278, 192)
        Me.fmOrdine.TabIndex = 22
        Me.fmOrdine.Text = "Tipo ordine/disponibilità"
        '
        'ckOr8
        '
        Me.ckOr8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOr8.EditValue = True
        Me.ckOr8.Location = New System.Drawing.Point(6, 136)
        Me.ckOr8.Name = "ckOr8"
        Me.ckOr8.NTSCheckValue = "S"
        Me.ckOr8.NTSUnCheckValue = "N"
        Me.ckOr8.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOr8.Properties.Appearance.Options.UseBackColor = True
        Me.ckOr8.Properties.AutoHeight = False
        Me.ckOr8.Properties.Caption = "Prop. d'impegno di trasferimento (carico)"
        Me.ckOr8.Size = New System.Drawing.Size(221, 19)
        Me.ckOr8.TabIndex = 7
        '
        'ckOr7
        '
        Me.ckOr7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOr7.EditValue = True
        Me.ckOr7.Location = New System.Drawing.Point(6, 120)
        Me.ckOr7.Name = "ckOr7"
        Me.ckOr7.NTSCheckValue = "S"
        Me.ckOr7.NTSUnCheckValue = "N"
        Me.ckOr7.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOr7.Properties.Appearance.Options.UseBackColor = True
        Me.ckOr7.Properties.AutoHeight = False
        Me.ckOr7.Properties.Caption = "Impegno di trasferimento (carico)"
        Me.ckOr7.Size = New System.Drawing.Size(186, 19)
        Me.ckOr7.TabIndex = 6
        '
        'ckOr6
        '
        Me.ckOr6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOr6.EditValue = True
        Me.ckOr6.Location = New System.Drawing.Point(6, 104)
        Me.ckOr6.Name = "ckOr6"
        Me.ckOr6.NTSCheckValue = "S"
        Me.ckOr6.NTSUnCheckValue = "N"
        Me.ckOr6.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOr6.Properties.Appearance.Options.UseBackColor = True
        Me.ckOr6.Properties.AutoHeight = False
        Me.ckOr6.Properties.Caption = "Prop. d'ordine di produzione"
        Me.ckOr6.Size = New System.Drawing.Size(161, 19)
        Me.ckOr6.TabIndex = 5
        '
        'ckOr5
        '
        Me.ckOr5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOr5.EditValue = True
        Me.ckOr5.Location = New System.Drawing.Point(6, 88)
        Me.ckOr5.Name = "ckOr5"
        Me.ckOr5.NTSCheckValue = "S"
        Me.ckOr5.NTSUnCheckValue = "N"
        Me.ckOr5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOr5.Properties.Appearance.Options.UseBackColor = True
        Me.ckOr5.Properties.AutoHeight = False
        Me.ckOr5.Properties.Caption = "Ordine di produzione"
        Me.ckOr5.Size = New System.Drawing.Size(127, 19)
        Me.ckOr5.TabIndex = 4
        '
        'ckOr4
        '
        Me.ckOr4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOr4.EditValue = True
        Me.ckOr4.Location = New System.Drawing.Point(6, 72)
        Me.ckOr4.Name = "ckOr4"
        Me.ckOr4.NTSCheckValue = "S"
        Me.ckOr4.NTSUnCheckValue = "N"
        Me.ckOr4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOr4.Properties.Appearance.Options.UseBackColor = True
        Me.ckOr4.Properties.AutoHeight = False
        Me.ckOr4.Properties.Caption = "Prop. d'ordine a fornitore"
        Me.ckOr4.Size = New System.Drawing.Size(148, 19)
        Me.ckOr4.TabIndex = 3
        '
        'ckOr3
        '
        Me.ckOr3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOr3.EditValue = True
        Me.ckOr3.Location = New System.Drawing.Point(6, 56)
        Me.ckOr3.Name = "ckOr3"
        Me.ckOr3.NTSCheckValue = "S"
        Me.ckOr3.NTSUnCheckValue = "N"
        Me.ckOr3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOr3.Properties.Appearance.Options.UseBackColor = True
        Me.ckOr3.Properties.AutoHeight = False
        Me.ckOr3.Properties.Caption = "Ordine a fornitore aperto"
        Me.ckOr3.Size = New System.Drawing.Size(148, 19)
        Me.ckOr3.TabIndex = 2
        '
        'ckOr2
        '
        Me.ckOr2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOr2.EditValue = True
        Me.ckOr2.Location = New System.Drawing.Point(6, 40)
        Me.ckOr2.Name = "ckOr2"
        Me.ckOr2.NTSCheckValue = "S"
        Me.ckOr2.NTSUnCheckValue = "N"
        Me.ckOr2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOr2.Properties.Appearance.Options.UseBackColor = True
        Me.ckOr2.Properties.AutoHeight = False
        Me.ckOr2.Properties.Caption = "Ordine a fornitore"
        Me.ckOr2.Size = New System.Drawing.Size(115, 19)
        Me.ckOr2.TabIndex = 1
        '
        'ckOr1
        '
        Me.ckOr1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOr1.EditValue = True
        Me.ckOr1.Location = New System.Drawing.Point(6, 24)
        Me.ckOr1.Name = "ckOr1"
        Me.ckOr1.NTSCheckValue = "S"
        Me.ckOr1.NTSUnCheckValue = "N"
        Me.ckOr1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOr1.Properties.Appearance.Options.UseBackColor = True
        Me.ckOr1.Properties.AutoHeight = False
        Me.ckOr1.Properties.Caption = "Esistenza"
        Me.ckOr1.Size = New System.Drawing.Size(75, 19)
        Me.ckOr1.TabIndex = 0
        '
        'ckEscludi
        '
        Me.ckEscludi.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEscludi.Location = New System.Drawing.Point(9, 163)
        Me.ckEscludi.Name = "ckEscludi"
        Me.ckEscludi.NTSCheckValue = "S"
        Me.ckEscludi.NTSUnCheckValue = "N"
        Me.ckEscludi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEscludi.Properties.Appearance.Options.UseBackColor = True
        Me.ckEscludi.Properties.AutoHeight = False
        Me.ckEscludi.Properties.Caption = "Escludi (dalla griglia di destra) le righe di ordini/impegni completamente evase/" & _
            "prenotate"
        Me.ckEscludi.Size = New System.Drawing.Size(447, 19)
        Me.ckEscludi.TabIndex = 21
        '
        'lbAdata
        '
        Me.lbAdata.AutoSize = True
        Me.lbAdata.BackColor = System.Drawing.Color.Transparent
        Me.lbAdata.Location = New System.Drawing.Point(9, 143)
        Me.lbAdata.Name = "lbAdata"
        Me.lbAdata.NTSDbField = ""
        Me.lbAdata.Size = New System.Drawing.Size(88, 13)
        Me.lbAdata.TabIndex = 20
        Me.lbAdata.Text = "A data consegna"
        Me.lbAdata.Tooltip = ""
        Me.lbAdata.UseMnemonic = False
        '
        'lbDadata
        '
        Me.lbDadata.AutoSize = True
        Me.lbDadata.BackColor = System.Drawing.Color.Transparent
        Me.lbDadata.Location = New System.Drawing.Point(9, 121)
        Me.lbDadata.Name = "lbDadata"
        Me.lbDadata.NTSDbField = ""
        Me.lbDadata.Size = New System.Drawing.Size(94, 13)
        Me.lbDadata.TabIndex = 19
        Me.lbDadata.Text = "Da data consegna"
        Me.lbDadata.Tooltip = ""
        Me.lbDadata.UseMnemonic = False
        '
        'edAdata
        '
        Me.edAdata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAdata.EditValue = "31/12/2099"
        Me.edAdata.Location = New System.Drawing.Point(136, 140)
        Me.edAdata.Name = "edAdata"
        Me.edAdata.NTSDbField = ""
        Me.edAdata.NTSForzaVisZoom = False
        Me.edAdata.NTSOldValue = ""
        Me.edAdata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAdata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAdata.Properties.AutoHeight = False
        Me.edAdata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAdata.Properties.MaxLength = 65536
        Me.edAdata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAdata.Size = New System.Drawing.Size(100, 20)
        Me.edAdata.TabIndex = 18
        '
        'edDadata
        '
        Me.edDadata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDadata.EditValue = "01/01/1900"
        Me.edDadata.Location = New System.Drawing.Point(136, 118)
        Me.edDadata.Name = "edDadata"
        Me.edDadata.NTSDbField = ""
        Me.edDadata.NTSForzaVisZoom = False
        Me.edDadata.NTSOldValue = ""
        Me.edDadata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDadata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDadata.Properties.AutoHeight = False
        Me.edDadata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDadata.Properties.MaxLength = 65536
        Me.edDadata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDadata.Size = New System.Drawing.Size(100, 20)
        Me.edDadata.TabIndex = 17
        '
        'lbCommeca
        '
        Me.lbCommeca.BackColor = System.Drawing.Color.Transparent
        Me.lbCommeca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbCommeca.Location = New System.Drawing.Point(207, 95)
        Me.lbCommeca.Name = "lbCommeca"
        Me.lbCommeca.NTSDbField = ""
        Me.lbCommeca.Size = New System.Drawing.Size(364, 20)
        Me.lbCommeca.TabIndex = 16
        Me.lbCommeca.Tooltip = ""
        Me.lbCommeca.UseMnemonic = False
        '
        'edCommeca
        '
        Me.edCommeca.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCommeca.EditValue = "0"
        Me.edCommeca.Location = New System.Drawing.Point(136, 95)
        Me.edCommeca.Name = "edCommeca"
        Me.edCommeca.NTSDbField = ""
        Me.edCommeca.NTSFormat = "0"
        Me.edCommeca.NTSForzaVisZoom = False
        Me.edCommeca.NTSOldValue = ""
        Me.edCommeca.Properties.Appearance.Options.UseTextOptions = True
        Me.edCommeca.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCommeca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCommeca.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCommeca.Properties.AutoHeight = False
        Me.edCommeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCommeca.Properties.MaxLength = 65536
        Me.edCommeca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCommeca.Size = New System.Drawing.Size(65, 20)
        Me.edCommeca.TabIndex = 15
        '
        'lbCommecaLabel
        '
        Me.lbCommecaLabel.AutoSize = True
        Me.lbCommecaLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbCommecaLabel.Location = New System.Drawing.Point(9, 98)
        Me.lbCommecaLabel.Name = "lbCommecaLabel"
        Me.lbCommecaLabel.NTSDbField = ""
        Me.lbCommecaLabel.Size = New System.Drawing.Size(109, 13)
        Me.lbCommecaLabel.TabIndex = 14
        Me.lbCommecaLabel.Text = "Commessa (0 = tutti)"
        Me.lbCommecaLabel.Tooltip = ""
        Me.lbCommecaLabel.UseMnemonic = False
        '
        'lbMagaz
        '
        Me.lbMagaz.BackColor = System.Drawing.Color.Transparent
        Me.lbMagaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbMagaz.Location = New System.Drawing.Point(207, 73)
        Me.lbMagaz.Name = "lbMagaz"
        Me.lbMagaz.NTSDbField = ""
        Me.lbMagaz.Size = New System.Drawing.Size(364, 20)
        Me.lbMagaz.TabIndex = 13
        Me.lbMagaz.Tooltip = ""
        Me.lbMagaz.UseMnemonic = False
        '
        'edMagaz
        '
        Me.edMagaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMagaz.EditValue = "0"
        Me.edMagaz.Location = New System.Drawing.Point(136, 73)
        Me.edMagaz.Name = "edMagaz"
        Me.edMagaz.NTSDbField = ""
        Me.edMagaz.NTSFormat = "0"
        Me.edMagaz.NTSForzaVisZoom = False
        Me.edMagaz.NTSOldValue = ""
        Me.edMagaz.Properties.Appearance.Options.UseTextOptions = True
        Me.edMagaz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMagaz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMagaz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMagaz.Properties.AutoHeight = False
        Me.edMagaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edMagaz.Properties.MaxLength = 65536
        Me.edMagaz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMagaz.Size = New System.Drawing.Size(65, 20)
        Me.edMagaz.TabIndex = 12
        '
        'lbMagazLabel
        '
        Me.lbMagazLabel.AutoSize = True
        Me.lbMagazLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbMagazLabel.Location = New System.Drawing.Point(9, 76)
        Me.lbMagazLabel.Name = "lbMagazLabel"
        Me.lbMagazLabel.NTSDbField = ""
        Me.lbMagazLabel.Size = New System.Drawing.Size(108, 13)
        Me.lbMagazLabel.TabIndex = 11
        Me.lbMagazLabel.Text = "Magazzino (0 = tutti)"
        Me.lbMagazLabel.Tooltip = ""
        Me.lbMagazLabel.UseMnemonic = False
        '
        'lbLastElab
        '
        Me.lbLastElab.AutoSize = True
        Me.lbLastElab.BackColor = System.Drawing.Color.Transparent
        Me.lbLastElab.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLastElab.ForeColor = System.Drawing.Color.ForestGreen
        Me.lbLastElab.Location = New System.Drawing.Point(298, 121)
        Me.lbLastElab.Name = "lbLastElab"
        Me.lbLastElab.NTSDbField = ""
        Me.lbLastElab.Size = New System.Drawing.Size(273, 13)
        Me.lbLastElab.TabIndex = 24
        Me.lbLastElab.Text = "Ultima elaborazione MRP: 01/01/1900 24:00:00"
        Me.lbLastElab.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbLastElab.Tooltip = ""
        Me.lbLastElab.UseMnemonic = False
        '
        'NtsTabPage2
        '
        Me.NtsTabPage2.AllowDrop = True
        Me.NtsTabPage2.Controls.Add(Me.pnTab2)
        Me.NtsTabPage2.Enable = True
        Me.NtsTabPage2.Name = "NtsTabPage2"
        Me.NtsTabPage2.Size = New System.Drawing.Size(629, 384)
        Me.NtsTabPage2.Text = "&2 - Risultati ricerca"
        '
        'pnTab2
        '
        Me.pnTab2.AllowDrop = True
        Me.pnTab2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTab2.Appearance.Options.UseBackColor = True
        Me.pnTab2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTab2.Controls.Add(Me.grDocs)
        Me.pnTab2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTab2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTab2.Location = New System.Drawing.Point(0, 0)
        Me.pnTab2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTab2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTab2.Name = "pnTab2"
        Me.pnTab2.NTSActiveTrasparency = True
        Me.pnTab2.Size = New System.Drawing.Size(629, 384)
        Me.pnTab2.TabIndex = 0
        Me.pnTab2.Text = "NtsPanel1"
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.codditt.Caption = "Ditta"
        Me.codditt.Enabled = True
        Me.codditt.FieldName = "codditt"
        Me.codditt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codditt.Name = "codditt"
        Me.codditt.NTSRepositoryComboBox = Nothing
        Me.codditt.NTSRepositoryItemCheck = Nothing
        Me.codditt.NTSRepositoryItemMemo = Nothing
        Me.codditt.NTSRepositoryItemText = Nothing
        Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.codditt.OptionsFilter.AllowFilter = False
        Me.codditt.Width = 70
        '
        'tb_codzone
        '
        Me.tb_codzone.AppearanceCell.Options.UseBackColor = True
        Me.tb_codzone.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codzone.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_codzone.Caption = "Codice"
        Me.tb_codzone.Enabled = True
        Me.tb_codzone.FieldName = "tb_codzone"
        Me.tb_codzone.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codzone.Name = "tb_codzone"
        Me.tb_codzone.NTSRepositoryComboBox = Nothing
        Me.tb_codzone.NTSRepositoryItemCheck = Nothing
        Me.tb_codzone.NTSRepositoryItemMemo = Nothing
        Me.tb_codzone.NTSRepositoryItemText = Nothing
        Me.tb_codzone.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codzone.OptionsFilter.AllowFilter = False
        Me.tb_codzone.Visible = True
        Me.tb_codzone.VisibleIndex = 0
        Me.tb_codzone.Width = 70
        '
        'tb_deszone
        '
        Me.tb_deszone.AppearanceCell.Options.UseBackColor = True
        Me.tb_deszone.AppearanceCell.Options.UseTextOptions = True
        Me.tb_deszone.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_deszone.Caption = "Descrizione"
        Me.tb_deszone.Enabled = True
        Me.tb_deszone.FieldName = "tb_deszone"
        Me.tb_deszone.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_deszone.Name = "tb_deszone"
        Me.tb_deszone.NTSRepositoryComboBox = Nothing
        Me.tb_deszone.NTSRepositoryItemCheck = Nothing
        Me.tb_deszone.NTSRepositoryItemMemo = Nothing
        Me.tb_deszone.NTSRepositoryItemText = Nothing
        Me.tb_deszone.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_deszone.OptionsFilter.AllowFilter = False
        Me.tb_deszone.Visible = True
        Me.tb_deszone.VisibleIndex = 1
        Me.tb_deszone.Width = 70
        '
        'FRMDBNMRP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(638, 444)
        Me.Controls.Add(Me.tsNmrp)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMDBNMRP"
        Me.NTSLastControlFocussed = Me.grDocs
        Me.Text = "NAVIGAZIONE MRP"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTaglia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edArticolo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbDirezione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsNmrp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsNmrp.ResumeLayout(False)
        Me.NtsTabPage3.ResumeLayout(False)
        CType(Me.pnTab3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTab3.ResumeLayout(False)
        Me.pnTab3.PerformLayout()
        CType(Me.pnFlussoGrafico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFlussoGrafico.ResumeLayout(False)
        CType(Me.pnFldo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFldo.ResumeLayout(False)
        CType(Me.pnNodi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnNodi.ResumeLayout(False)
        Me.pnNodi.PerformLayout()
        CType(Me.pnFlussoTopDx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFlussoTopDx.ResumeLayout(False)
        CType(Me.grOrd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvOrd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFlussoTopSx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFlussoTopSx.ResumeLayout(False)
        CType(Me.grImp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvImp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage1.ResumeLayout(False)
        CType(Me.pnTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTab1.ResumeLayout(False)
        Me.pnTab1.PerformLayout()
        CType(Me.fmImpegno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmImpegno.ResumeLayout(False)
        Me.fmImpegno.PerformLayout()
        CType(Me.ckIm10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckIm9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckIm8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckIm7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckIm6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckIm5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckIm4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckIm3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckIm2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckIm1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmOrdine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmOrdine.ResumeLayout(False)
        Me.fmOrdine.PerformLayout()
        CType(Me.ckOr8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOr7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOr6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOr5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOr4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOr3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOr2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOr1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEscludi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAdata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDadata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCommeca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMagaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage2.ResumeLayout(False)
        CType(Me.pnTab2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTab2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
