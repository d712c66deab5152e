Imports SytaVan.CLN__STD
Imports SytaVan.CLS__CPL
Imports System.Data.SqlClient
Imports System.Int32
Imports System.Collections.Generic

Partial Public Class FRMORGSOR_T
  Inherits FRM__CHIL

#Region " Codice generato dal Form Designer "

  'Non modificare questo metodo. Il contenuto dello stesso è aggiornato
  'dal designer di Windows Form.

  Private Sub InitializeComponentPart14()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMORGSOR_T))
    '
    'edEt_codtes
    '
    Me.edEt_codtes.Size = New System.Drawing.Size(56, 20)
    Me.edEt_codtes.TabIndex = 2
    '
    'lbEt_codtes
    '
    Me.lbEt_codtes.AutoSize = True
    Me.lbEt_codtes.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codtes.Location = New System.Drawing.Point(6, 55)
    Me.lbEt_codtes.Name = "lbEt_codtes"
    Me.lbEt_codtes.NTSDbField = ""
    Me.lbEt_codtes.Size = New System.Drawing.Size(63, 13)
    Me.lbEt_codtes.TabIndex = 0
    Me.lbEt_codtes.Text = "Contratto 1"
    Me.lbEt_codtes.Tooltip = ""
    Me.lbEt_codtes.UseMnemonic = False
    '
    'pnPromoData
    '
    Me.pnPromoData.AllowDrop = True
    Me.pnPromoData.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnPromoData.Appearance.Options.UseBackColor = True
    Me.pnPromoData.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnPromoData.Controls.Add(Me.lbEt_datpromo)
    Me.pnPromoData.Controls.Add(Me.edEt_datpromo)
    Me.pnPromoData.Controls.Add(Me.lbEt_orprom)
    Me.pnPromoData.Controls.Add(Me.edEt_orpromo)
    Me.pnPromoData.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnPromoData.Location = New System.Drawing.Point(2, 20)
    Me.pnPromoData.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
    Me.pnPromoData.LookAndFeel.UseDefaultLookAndFeel = False
    Me.pnPromoData.Name = "pnPromoData"
    Me.pnPromoData.NTSActiveTrasparency = True
    Me.pnPromoData.Size = New System.Drawing.Size(359, 27)
    Me.pnPromoData.TabIndex = 5
    Me.pnPromoData.Text = "NtsPanel1"
    '
    'lbEt_datpromo
    '
    Me.lbEt_datpromo.AutoSize = True
    Me.lbEt_datpromo.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_datpromo.Location = New System.Drawing.Point(3, 7)
    Me.lbEt_datpromo.Name = "lbEt_datpromo"
    Me.lbEt_datpromo.NTSDbField = ""
    Me.lbEt_datpromo.Size = New System.Drawing.Size(121, 13)
    Me.lbEt_datpromo.TabIndex = 0
    Me.lbEt_datpromo.Text = "Contratti validi alla data"
    Me.lbEt_datpromo.Tooltip = ""
    Me.lbEt_datpromo.UseMnemonic = False
    '
    'edEt_datpromo
    '
    Me.edEt_datpromo.EditValue = "01/01/1900"
    Me.edEt_datpromo.Location = New System.Drawing.Point(134, 4)
    Me.edEt_datpromo.Name = "edEt_datpromo"
    Me.edEt_datpromo.NTSDbField = ""
    Me.edEt_datpromo.NTSForzaVisZoom = True
    Me.edEt_datpromo.NTSOldValue = ""
    Me.edEt_datpromo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_datpromo.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_datpromo.Properties.AutoHeight = False
    Me.edEt_datpromo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_datpromo.Properties.MaxLength = 65536
    Me.edEt_datpromo.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_datpromo.Size = New System.Drawing.Size(81, 20)
    Me.edEt_datpromo.TabIndex = 1
    '
    'lbEt_orprom
    '
    Me.lbEt_orprom.AutoSize = True
    Me.lbEt_orprom.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_orprom.Location = New System.Drawing.Point(221, 7)
    Me.lbEt_orprom.Name = "lbEt_orprom"
    Me.lbEt_orprom.NTSDbField = ""
    Me.lbEt_orprom.Size = New System.Drawing.Size(23, 13)
    Me.lbEt_orprom.TabIndex = 0
    Me.lbEt_orprom.Text = "ora"
    Me.lbEt_orprom.Tooltip = ""
    Me.lbEt_orprom.UseMnemonic = False
    '
    'edEt_orpromo
    '
    Me.edEt_orpromo.EditValue = "0"
    Me.edEt_orpromo.Location = New System.Drawing.Point(245, 4)
    Me.edEt_orpromo.Name = "edEt_orpromo"
    Me.edEt_orpromo.NTSDbField = ""
    Me.edEt_orpromo.NTSFormat = "0"
    Me.edEt_orpromo.NTSForzaVisZoom = True
    Me.edEt_orpromo.NTSOldValue = ""
    Me.edEt_orpromo.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_orpromo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_orpromo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_orpromo.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_orpromo.Properties.AutoHeight = False
    Me.edEt_orpromo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_orpromo.Properties.MaxLength = 65536
    Me.edEt_orpromo.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_orpromo.Size = New System.Drawing.Size(67, 20)
    Me.edEt_orpromo.TabIndex = 2
    '
    'cmdCaricaContratti
    '
    Me.cmdCaricaContratti.ImagePath = ""
    Me.cmdCaricaContratti.ImageText = ""
    Me.cmdCaricaContratti.Location = New System.Drawing.Point(77, 211)
    Me.cmdCaricaContratti.Name = "cmdCaricaContratti"
    Me.cmdCaricaContratti.NTSContextMenu = Nothing
    Me.cmdCaricaContratti.Size = New System.Drawing.Size(197, 25)
    Me.cmdCaricaContratti.TabIndex = 4
    Me.cmdCaricaContratti.Text = "Ricarica Contratti"
    '
    'cmdCancContratto6
    '
    Me.cmdCancContratto6.Image = CType(resources.GetObject("cmdCancContratto6.Image"), System.Drawing.Image)
    Me.cmdCancContratto6.ImagePath = ""
    Me.cmdCancContratto6.ImageText = ""
    Me.cmdCancContratto6.Location = New System.Drawing.Point(333, 180)
    Me.cmdCancContratto6.Name = "cmdCancContratto6"
    Me.cmdCancContratto6.NTSContextMenu = Nothing
    Me.cmdCancContratto6.Size = New System.Drawing.Size(24, 24)
    Me.cmdCancContratto6.TabIndex = 4
    '
    'lbEt_codtes2
    '
    Me.lbEt_codtes2.AutoSize = True
    Me.lbEt_codtes2.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codtes2.Location = New System.Drawing.Point(6, 81)
    Me.lbEt_codtes2.Name = "lbEt_codtes2"
    Me.lbEt_codtes2.NTSDbField = ""
    Me.lbEt_codtes2.Size = New System.Drawing.Size(63, 13)
    Me.lbEt_codtes2.TabIndex = 0
    Me.lbEt_codtes2.Text = "Contratto 2"
    Me.lbEt_codtes2.Tooltip = ""
    Me.lbEt_codtes2.UseMnemonic = False
    '
    'cmdCancContratto5
    '
    Me.cmdCancContratto5.Image = CType(resources.GetObject("cmdCancContratto5.Image"), System.Drawing.Image)
    Me.cmdCancContratto5.ImagePath = ""
    Me.cmdCancContratto5.ImageText = ""
    Me.cmdCancContratto5.Location = New System.Drawing.Point(333, 154)
    Me.cmdCancContratto5.Name = "cmdCancContratto5"
    Me.cmdCancContratto5.NTSContextMenu = Nothing
    Me.cmdCancContratto5.Size = New System.Drawing.Size(24, 24)
    Me.cmdCancContratto5.TabIndex = 4
    '
    'lbEt_codtes3
    '
    Me.lbEt_codtes3.AutoSize = True
    Me.lbEt_codtes3.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codtes3.Location = New System.Drawing.Point(6, 107)
    Me.lbEt_codtes3.Name = "lbEt_codtes3"
    Me.lbEt_codtes3.NTSDbField = ""
    Me.lbEt_codtes3.Size = New System.Drawing.Size(63, 13)
    Me.lbEt_codtes3.TabIndex = 0
    Me.lbEt_codtes3.Text = "Contratto 3"
    Me.lbEt_codtes3.Tooltip = ""
    Me.lbEt_codtes3.UseMnemonic = False
    '
    'cmdCancContratto4
    '
    Me.cmdCancContratto4.Image = CType(resources.GetObject("cmdCancContratto4.Image"), System.Drawing.Image)
    Me.cmdCancContratto4.ImagePath = ""
    Me.cmdCancContratto4.ImageText = ""
    Me.cmdCancContratto4.Location = New System.Drawing.Point(333, 128)
    Me.cmdCancContratto4.Name = "cmdCancContratto4"
    Me.cmdCancContratto4.NTSContextMenu = Nothing
    Me.cmdCancContratto4.Size = New System.Drawing.Size(24, 24)
    Me.cmdCancContratto4.TabIndex = 4
    '
    'lbEt_codtes4
    '
    Me.lbEt_codtes4.AutoSize = True
    Me.lbEt_codtes4.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codtes4.Location = New System.Drawing.Point(6, 133)
    Me.lbEt_codtes4.Name = "lbEt_codtes4"
    Me.lbEt_codtes4.NTSDbField = ""
    Me.lbEt_codtes4.Size = New System.Drawing.Size(63, 13)
    Me.lbEt_codtes4.TabIndex = 0
    Me.lbEt_codtes4.Text = "Contratto 4"
    Me.lbEt_codtes4.Tooltip = ""
    Me.lbEt_codtes4.UseMnemonic = False
    '
    'cmdCancContratto3
    '
    Me.cmdCancContratto3.Image = CType(resources.GetObject("cmdCancContratto3.Image"), System.Drawing.Image)
    Me.cmdCancContratto3.ImagePath = ""
    Me.cmdCancContratto3.ImageText = ""
    Me.cmdCancContratto3.Location = New System.Drawing.Point(333, 102)
    Me.cmdCancContratto3.Name = "cmdCancContratto3"
    Me.cmdCancContratto3.NTSContextMenu = Nothing
    Me.cmdCancContratto3.Size = New System.Drawing.Size(24, 24)
    Me.cmdCancContratto3.TabIndex = 4
    '
    'lbEt_codtes5
    '
    Me.lbEt_codtes5.AutoSize = True
    Me.lbEt_codtes5.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codtes5.Location = New System.Drawing.Point(6, 159)
    Me.lbEt_codtes5.Name = "lbEt_codtes5"
    Me.lbEt_codtes5.NTSDbField = ""
    Me.lbEt_codtes5.Size = New System.Drawing.Size(63, 13)
    Me.lbEt_codtes5.TabIndex = 0
    Me.lbEt_codtes5.Text = "Contratto 5"
    Me.lbEt_codtes5.Tooltip = ""
    Me.lbEt_codtes5.UseMnemonic = False
    '
    'cmdCancContratto2
    '
    Me.cmdCancContratto2.Image = CType(resources.GetObject("cmdCancContratto2.Image"), System.Drawing.Image)
    Me.cmdCancContratto2.ImagePath = ""
    Me.cmdCancContratto2.ImageText = ""
    Me.cmdCancContratto2.Location = New System.Drawing.Point(333, 76)
    Me.cmdCancContratto2.Name = "cmdCancContratto2"
    Me.cmdCancContratto2.NTSContextMenu = Nothing
    Me.cmdCancContratto2.Size = New System.Drawing.Size(24, 24)
    Me.cmdCancContratto2.TabIndex = 4
    '
    'lbEt_codtes6
    '
    Me.lbEt_codtes6.AutoSize = True
    Me.lbEt_codtes6.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codtes6.Location = New System.Drawing.Point(6, 185)
    Me.lbEt_codtes6.Name = "lbEt_codtes6"
    Me.lbEt_codtes6.NTSDbField = ""
    Me.lbEt_codtes6.Size = New System.Drawing.Size(63, 13)
    Me.lbEt_codtes6.TabIndex = 0
    Me.lbEt_codtes6.Text = "Contratto 6"
    Me.lbEt_codtes6.Tooltip = ""
    Me.lbEt_codtes6.UseMnemonic = False
    '
    'cmdCancContratto1
    '
    Me.cmdCancContratto1.Image = CType(resources.GetObject("cmdCancContratto1.Image"), System.Drawing.Image)
    Me.cmdCancContratto1.ImagePath = ""
    Me.cmdCancContratto1.ImageText = ""
    Me.cmdCancContratto1.Location = New System.Drawing.Point(333, 50)
    Me.cmdCancContratto1.Name = "cmdCancContratto1"
    Me.cmdCancContratto1.NTSContextMenu = Nothing
    Me.cmdCancContratto1.Size = New System.Drawing.Size(24, 24)
    Me.cmdCancContratto1.TabIndex = 4
    '
    'edEt_codtes2
    '
    Me.edEt_codtes2.EditValue = "0"
    Me.edEt_codtes2.Enabled = False
    Me.edEt_codtes2.Location = New System.Drawing.Point(77, 78)
    Me.edEt_codtes2.Name = "edEt_codtes2"
    Me.edEt_codtes2.NTSDbField = ""
    Me.edEt_codtes2.NTSFormat = "0"
    Me.edEt_codtes2.NTSForzaVisZoom = True
    Me.edEt_codtes2.NTSOldValue = ""
    Me.edEt_codtes2.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_codtes2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_codtes2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codtes2.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codtes2.Properties.AutoHeight = False
    Me.edEt_codtes2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_codtes2.Properties.MaxLength = 65536
    Me.edEt_codtes2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codtes2.Size = New System.Drawing.Size(56, 20)
    Me.edEt_codtes2.TabIndex = 2
    '
    'edEt_codtes3
    '
    Me.edEt_codtes3.EditValue = "0"
    Me.edEt_codtes3.Enabled = False
    Me.edEt_codtes3.Location = New System.Drawing.Point(77, 104)
    Me.edEt_codtes3.Name = "edEt_codtes3"
    Me.edEt_codtes3.NTSDbField = ""
    Me.edEt_codtes3.NTSFormat = "0"
    Me.edEt_codtes3.NTSForzaVisZoom = True
    Me.edEt_codtes3.NTSOldValue = ""
    Me.edEt_codtes3.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_codtes3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_codtes3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codtes3.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codtes3.Properties.AutoHeight = False
    Me.edEt_codtes3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_codtes3.Properties.MaxLength = 65536
    Me.edEt_codtes3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codtes3.Size = New System.Drawing.Size(56, 20)
    Me.edEt_codtes3.TabIndex = 2
    '
    'edEt_codtes4
    '
    Me.edEt_codtes4.EditValue = "0"
    Me.edEt_codtes4.Enabled = False
    Me.edEt_codtes4.Location = New System.Drawing.Point(77, 130)
    Me.edEt_codtes4.Name = "edEt_codtes4"
    Me.edEt_codtes4.NTSDbField = ""
    Me.edEt_codtes4.NTSFormat = "0"
    Me.edEt_codtes4.NTSForzaVisZoom = True
    Me.edEt_codtes4.NTSOldValue = ""
    Me.edEt_codtes4.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_codtes4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_codtes4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codtes4.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codtes4.Properties.AutoHeight = False
    Me.edEt_codtes4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_codtes4.Properties.MaxLength = 65536
    Me.edEt_codtes4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codtes4.Size = New System.Drawing.Size(56, 20)
    Me.edEt_codtes4.TabIndex = 2
    '
    'edEt_codtes5
    '
    Me.edEt_codtes5.EditValue = "0"
    Me.edEt_codtes5.Enabled = False
    Me.edEt_codtes5.Location = New System.Drawing.Point(77, 156)
    Me.edEt_codtes5.Name = "edEt_codtes5"
    Me.edEt_codtes5.NTSDbField = ""
    Me.edEt_codtes5.NTSFormat = "0"
    Me.edEt_codtes5.NTSForzaVisZoom = True
    Me.edEt_codtes5.NTSOldValue = ""
    Me.edEt_codtes5.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_codtes5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_codtes5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codtes5.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codtes5.Properties.AutoHeight = False
    Me.edEt_codtes5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_codtes5.Properties.MaxLength = 65536
    Me.edEt_codtes5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codtes5.Size = New System.Drawing.Size(56, 20)
    Me.edEt_codtes5.TabIndex = 2
    '
    'lbXx_codtes6
    '
    Me.lbXx_codtes6.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codtes6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_codtes6.Location = New System.Drawing.Point(136, 182)
    Me.lbXx_codtes6.Name = "lbXx_codtes6"
    Me.lbXx_codtes6.NTSDbField = ""
    Me.lbXx_codtes6.Size = New System.Drawing.Size(190, 20)
    Me.lbXx_codtes6.TabIndex = 3
    Me.lbXx_codtes6.Tooltip = ""
    Me.lbXx_codtes6.UseMnemonic = False
    '
    'edEt_codtes6
    '
    Me.edEt_codtes6.EditValue = "0"
    Me.edEt_codtes6.Enabled = False
    Me.edEt_codtes6.Location = New System.Drawing.Point(77, 182)
    Me.edEt_codtes6.Name = "edEt_codtes6"
    Me.edEt_codtes6.NTSDbField = ""
    Me.edEt_codtes6.NTSFormat = "0"
    Me.edEt_codtes6.NTSForzaVisZoom = True
    Me.edEt_codtes6.NTSOldValue = ""
    Me.edEt_codtes6.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_codtes6.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_codtes6.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codtes6.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codtes6.Properties.AutoHeight = False
    Me.edEt_codtes6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_codtes6.Properties.MaxLength = 65536
    Me.edEt_codtes6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codtes6.Size = New System.Drawing.Size(56, 20)
    Me.edEt_codtes6.TabIndex = 2
    '
    'lbXx_codtes5
    '
    Me.lbXx_codtes5.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codtes5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_codtes5.Location = New System.Drawing.Point(136, 156)
    Me.lbXx_codtes5.Name = "lbXx_codtes5"
    Me.lbXx_codtes5.NTSDbField = ""
    Me.lbXx_codtes5.Size = New System.Drawing.Size(190, 20)
    Me.lbXx_codtes5.TabIndex = 3
    Me.lbXx_codtes5.Tooltip = ""
    Me.lbXx_codtes5.UseMnemonic = False
    '
    'lbXx_codtes
    '
    Me.lbXx_codtes.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codtes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_codtes.Location = New System.Drawing.Point(136, 52)
    Me.lbXx_codtes.Name = "lbXx_codtes"
    Me.lbXx_codtes.NTSDbField = ""
    Me.lbXx_codtes.Size = New System.Drawing.Size(190, 20)
    Me.lbXx_codtes.TabIndex = 3
    Me.lbXx_codtes.Tooltip = ""
    Me.lbXx_codtes.UseMnemonic = False
    '
    'lbXx_codtes4
    '
    Me.lbXx_codtes4.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codtes4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_codtes4.Location = New System.Drawing.Point(136, 130)
    Me.lbXx_codtes4.Name = "lbXx_codtes4"
    Me.lbXx_codtes4.NTSDbField = ""
    Me.lbXx_codtes4.Size = New System.Drawing.Size(190, 20)
    Me.lbXx_codtes4.TabIndex = 3
    Me.lbXx_codtes4.Tooltip = ""
    Me.lbXx_codtes4.UseMnemonic = False
    '
    'lbXx_codtes2
    '
    Me.lbXx_codtes2.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codtes2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_codtes2.Location = New System.Drawing.Point(136, 78)
    Me.lbXx_codtes2.Name = "lbXx_codtes2"
    Me.lbXx_codtes2.NTSDbField = ""
    Me.lbXx_codtes2.Size = New System.Drawing.Size(190, 20)
    Me.lbXx_codtes2.TabIndex = 3
    Me.lbXx_codtes2.Tooltip = ""
    Me.lbXx_codtes2.UseMnemonic = False
    '
    'lbXx_codtes3
    '
    Me.lbXx_codtes3.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codtes3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_codtes3.Location = New System.Drawing.Point(136, 104)
    Me.lbXx_codtes3.Name = "lbXx_codtes3"
    Me.lbXx_codtes3.NTSDbField = ""
    Me.lbXx_codtes3.Size = New System.Drawing.Size(190, 20)
    Me.lbXx_codtes3.TabIndex = 3
    Me.lbXx_codtes3.Tooltip = ""
    Me.lbXx_codtes3.UseMnemonic = False
    '
    'fmPromozioni
    '
    Me.fmPromozioni.AllowDrop = True
    Me.fmPromozioni.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmPromozioni.Appearance.Options.UseBackColor = True
    Me.fmPromozioni.Controls.Add(Me.grPromo)
    Me.fmPromozioni.Controls.Add(Me.pnPromoPulsanti)
    Me.fmPromozioni.Location = New System.Drawing.Point(369, 3)
    Me.fmPromozioni.Name = "fmPromozioni"
    Me.fmPromozioni.Size = New System.Drawing.Size(350, 377)
    Me.fmPromozioni.TabIndex = 5
    Me.fmPromozioni.Text = "Promozioni derivate dai contratti applicati"
    '
    'grPromo
    '
    Me.grPromo.Dock = System.Windows.Forms.DockStyle.Fill
    '
    'grPromo.EmbeddedNavigator
    '
    Me.grPromo.EmbeddedNavigator.Name = ""
    Me.grPromo.Location = New System.Drawing.Point(2, 20)
    Me.grPromo.MainView = Me.grvPromo
    Me.grPromo.Name = "grPromo"
    Me.grPromo.Size = New System.Drawing.Size(346, 323)
    Me.grPromo.TabIndex = 5
    Me.grPromo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvPromo})
    '
    'grvPromo
    '
    Me.grvPromo.ActiveFilterEnabled = False
    Me.grvPromo.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codrepr, Me.tb_desrepr, Me.xx_contratto, Me.xx_prior})
    Me.grvPromo.Enabled = True
    Me.grvPromo.GridControl = Me.grPromo
    Me.grvPromo.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
    Me.grvPromo.MinRowHeight = 14
    Me.grvPromo.Name = "grvPromo"
    Me.grvPromo.NTSAllowDelete = True
    Me.grvPromo.NTSAllowInsert = True
    Me.grvPromo.NTSAllowUpdate = True
    Me.grvPromo.NTSMenuContext = Nothing
    Me.grvPromo.OptionsCustomization.AllowRowSizing = True
    Me.grvPromo.OptionsFilter.AllowFilterEditor = False
    Me.grvPromo.OptionsNavigation.EnterMoveNextColumn = True
    Me.grvPromo.OptionsNavigation.UseTabKey = False
    Me.grvPromo.OptionsSelection.EnableAppearanceFocusedRow = False
    Me.grvPromo.OptionsView.ColumnAutoWidth = False
    Me.grvPromo.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
    Me.grvPromo.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
    Me.grvPromo.OptionsView.ShowGroupPanel = False
    Me.grvPromo.RowHeight = 14
    '
    'tb_codrepr
    '
    Me.tb_codrepr.AppearanceCell.Options.UseBackColor = True
    Me.tb_codrepr.AppearanceCell.Options.UseTextOptions = True
    Me.tb_codrepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.tb_codrepr.Caption = "Promozione"
    Me.tb_codrepr.Enabled = True
    Me.tb_codrepr.FieldName = "tb_codrepr"
    Me.tb_codrepr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tb_codrepr.Name = "tb_codrepr"
    Me.tb_codrepr.NTSRepositoryComboBox = Nothing
    Me.tb_codrepr.NTSRepositoryItemCheck = Nothing
    Me.tb_codrepr.NTSRepositoryItemMemo = Nothing
    Me.tb_codrepr.NTSRepositoryItemText = Nothing
    Me.tb_codrepr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.tb_codrepr.OptionsFilter.AllowFilter = False
    Me.tb_codrepr.Visible = True
    Me.tb_codrepr.VisibleIndex = 0
    '
    'tb_desrepr
    '
    Me.tb_desrepr.AppearanceCell.Options.UseBackColor = True
    Me.tb_desrepr.AppearanceCell.Options.UseTextOptions = True
    Me.tb_desrepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.tb_desrepr.Caption = "Descr. Promozione"
    Me.tb_desrepr.Enabled = True
    Me.tb_desrepr.FieldName = "tb_desrepr"
    Me.tb_desrepr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.tb_desrepr.Name = "tb_desrepr"
    Me.tb_desrepr.NTSRepositoryComboBox = Nothing
    Me.tb_desrepr.NTSRepositoryItemCheck = Nothing
    Me.tb_desrepr.NTSRepositoryItemMemo = Nothing
    Me.tb_desrepr.NTSRepositoryItemText = Nothing
    Me.tb_desrepr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.tb_desrepr.OptionsFilter.AllowFilter = False
    Me.tb_desrepr.Visible = True
    Me.tb_desrepr.VisibleIndex = 1
    '
    'xx_contratto
    '
    Me.xx_contratto.AppearanceCell.Options.UseBackColor = True
    Me.xx_contratto.AppearanceCell.Options.UseTextOptions = True
    Me.xx_contratto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_contratto.Caption = "Contratto"
    Me.xx_contratto.Enabled = True
    Me.xx_contratto.FieldName = "xx_contratto"
    Me.xx_contratto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_contratto.Name = "xx_contratto"
    Me.xx_contratto.NTSRepositoryComboBox = Nothing
    Me.xx_contratto.NTSRepositoryItemCheck = Nothing
    Me.xx_contratto.NTSRepositoryItemMemo = Nothing
    Me.xx_contratto.NTSRepositoryItemText = Nothing
    Me.xx_contratto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.xx_contratto.OptionsFilter.AllowFilter = False
    Me.xx_contratto.Visible = True
    Me.xx_contratto.VisibleIndex = 2
    '
    'xx_prior
    '
    Me.xx_prior.AppearanceCell.Options.UseBackColor = True
    Me.xx_prior.AppearanceCell.Options.UseTextOptions = True
    Me.xx_prior.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_prior.Caption = "Priorità"
    Me.xx_prior.Enabled = True
    Me.xx_prior.FieldName = "xx_prior"
    Me.xx_prior.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_prior.Name = "xx_prior"
    Me.xx_prior.NTSRepositoryComboBox = Nothing
    Me.xx_prior.NTSRepositoryItemCheck = Nothing
    Me.xx_prior.NTSRepositoryItemMemo = Nothing
    Me.xx_prior.NTSRepositoryItemText = Nothing
    Me.xx_prior.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.xx_prior.OptionsFilter.AllowFilter = False
    Me.xx_prior.Visible = True
    Me.xx_prior.VisibleIndex = 3
    '
    'pnPromoPulsanti
    '
    Me.pnPromoPulsanti.AllowDrop = True
    Me.pnPromoPulsanti.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnPromoPulsanti.Appearance.Options.UseBackColor = True
    Me.pnPromoPulsanti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnPromoPulsanti.Controls.Add(Me.cmdAnnullaPromo)
    Me.pnPromoPulsanti.Controls.Add(Me.cmdApplicaPromo)
    Me.pnPromoPulsanti.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnPromoPulsanti.Location = New System.Drawing.Point(2, 343)
    Me.pnPromoPulsanti.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
    Me.pnPromoPulsanti.LookAndFeel.UseDefaultLookAndFeel = False
    Me.pnPromoPulsanti.Name = "pnPromoPulsanti"
    Me.pnPromoPulsanti.NTSActiveTrasparency = True
    Me.pnPromoPulsanti.Size = New System.Drawing.Size(346, 32)
    Me.pnPromoPulsanti.TabIndex = 5
    Me.pnPromoPulsanti.Text = "NtsPanel1"
    '
    'cmdAnnullaPromo
    '
    Me.cmdAnnullaPromo.ImagePath = ""
    Me.cmdAnnullaPromo.ImageText = ""
    Me.cmdAnnullaPromo.Location = New System.Drawing.Point(3, 4)
    Me.cmdAnnullaPromo.Name = "cmdAnnullaPromo"
    Me.cmdAnnullaPromo.NTSContextMenu = Nothing
    Me.cmdAnnullaPromo.Size = New System.Drawing.Size(148, 25)
    Me.cmdAnnullaPromo.TabIndex = 4
    Me.cmdAnnullaPromo.Text = "Annulla promozioni"
    '
    'cmdApplicaPromo
    '
    Me.cmdApplicaPromo.ImagePath = ""
    Me.cmdApplicaPromo.ImageText = ""
    Me.cmdApplicaPromo.Location = New System.Drawing.Point(195, 4)
    Me.cmdApplicaPromo.Name = "cmdApplicaPromo"
    Me.cmdApplicaPromo.NTSContextMenu = Nothing
    Me.cmdApplicaPromo.Size = New System.Drawing.Size(148, 25)
    Me.cmdApplicaPromo.TabIndex = 4
    Me.cmdApplicaPromo.Text = "Applica promozioni"
    '
    'NtsBarManager1
    '
    Me.NtsBarManager1.AllowCustomization = False
    Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
    Me.NtsBarManager1.Form = Me
    Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbApri, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbRecordCancella, Me.tlbRecordRipristina, Me.tlbMnuRecord, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbStampaWord, Me.tlbStampaPdf, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbNuovoOrdineDaPrec, Me.tlbStampaEtichetteRiga, Me.tlbStampaEtichetteFinale, Me.tlbDatiContabiliSintetici, Me.tlbMnuFile, Me.tlbNoteRiga, Me.tlbSelezLottoUbicaz, Me.tlbDettaglioTCO, Me.tlbSelOFA, Me.tlbSelOfferta, Me.tlbApriConfiguratore, Me.tlbRicaricaGreg, Me.tlbModifNumOrd, Me.tlbImpostaFileTerm, Me.tlbApriChiamata, Me.tlbOggettiAssociati, Me.tlbNavigazMrp, Me.tlbPersVend, Me.tlbPersAcq, Me.tlbNumerazioni, Me.tlbTabBolli, Me.tlbRicalcolaColliQta, Me.tlbZoomBanche, Me.tlbZoomRigheOff, Me.tlbCopiaRiga, Me.tlbIncollaRiga, Me.tlbSeleziona, Me.tlbSelezDaTerm, Me.tlbSelezArtAcc, Me.tlbSelezArtSucc, Me.tlbImpCollegati, Me.tlbLavCollegate, Me.tlbApriDB, Me.tlbDettQtaDate, Me.tlbPrecMov, Me.tlbPrecOrd, Me.tlbGenNumComm, Me.tlbRicalcolaListini, Me.tlbSalvaCondPart, Me.tlbVisDispComm, Me.tlbVisDispVariante, Me.tlbVisDettTCO, Me.tlbInsRiga, Me.tlbNavigazDoc, Me.tlbVisDettEvasione, Me.tlbApriDocCollegati, Me.tlbApriOrdineCollegato, Me.tlbApriOffertaCollegata, Me.tlbSchedatrasporto, Me.tlbOrdinaRighe, Me.tlbOrdinaRigheRiga, Me.tlbOrdinaRigheCodiceArticolo, Me.tlbOrdinaRigheDescrizione, Me.tlbOrdinaRigheCommessa, Me.tlbEmail, Me.tlbCambioDitta, Me.tlbSalvanuovo, Me.tlbRiapriDopoSalva, Me.tlbImport, Me.tlbExport, Me.tlbSelectDeselect, Me.tlbDaLista, Me.tlbRiordinarighe, Me.tlbInsRigheDaFigliDB, Me.tlbApriDocPrec, Me.tlbApriDocSucc, Me.tlbCancRigheSel, Me.tlbSkype, Me.tlbRicalcPrzScnPro})
    Me.NtsBarManager1.MaxItemId = 98
    '
    'tlbMain
    '
    Me.tlbMain.BarName = "tlbMain"
    Me.tlbMain.DockCol = 0
    Me.tlbMain.DockRow = 0
    Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
    Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDocPrec, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDocSucc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelOfferta, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDettaglioTCO), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbMnuFile, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbMnuRecord), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaWord, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaPdf), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
    Me.tlbMain.OptionsBar.AllowQuickCustomization = False
    Me.tlbMain.OptionsBar.DisableClose = True
    Me.tlbMain.OptionsBar.DrawDragBorder = False
    Me.tlbMain.OptionsBar.UseWholeRow = True
    Me.tlbMain.Text = "tlbMain"
    '
    'tlbNuovo
    '
    Me.tlbNuovo.Caption = "Nuovo"
    Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
    Me.tlbNuovo.GlyphPath = ""
    Me.tlbNuovo.Id = 0
    Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
    Me.tlbNuovo.Name = "tlbNuovo"
    Me.tlbNuovo.Visible = True
    '
    'tlbApri
    '
    Me.tlbApri.Caption = "Apri"
    Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
    Me.tlbApri.GlyphPath = ""
    Me.tlbApri.Id = 1
    Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
    Me.tlbApri.Name = "tlbApri"
    Me.tlbApri.Visible = True
    '
    'tlbSalva
    '
    Me.tlbSalva.Caption = "Salva"
    Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
    Me.tlbSalva.GlyphPath = ""
    Me.tlbSalva.Id = 2
    Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
    Me.tlbSalva.Name = "tlbSalva"
    Me.tlbSalva.Visible = True
    '
    'tlbRipristina
    '
    Me.tlbRipristina.Caption = "Ripristina"
    Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
    Me.tlbRipristina.GlyphPath = ""
    Me.tlbRipristina.Id = 4
    Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
    Me.tlbRipristina.Name = "tlbRipristina"
    Me.tlbRipristina.Visible = True
    '
    'tlbCancella
    '
    Me.tlbCancella.Caption = "Cancella"
    Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
    Me.tlbCancella.GlyphPath = ""
    Me.tlbCancella.Id = 3
    Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
    Me.tlbCancella.Name = "tlbCancella"
    Me.tlbCancella.Visible = True
    '
    'tlbZoom
    '
    Me.tlbZoom.Caption = "Zoom"
    Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
    Me.tlbZoom.GlyphPath = ""
    Me.tlbZoom.Id = 5

  End Sub

#End Region

End Class
