Imports SytaVan.CLN__STD
Imports SytaVan.CLN_VEND
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports DevExpress.XtraEditors
Imports System.Drawing
Imports SytaVan.BEVEBOLL

Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "
    Private Sub InitializeComponentPart4()
        '
        'edEt_speimb
        '
        Me.edEt_speimb.Location = New System.Drawing.Point(160, 40)
        Me.edEt_speimb.Name = "edEt_speimb"
        Me.edEt_speimb.NTSDbField = ""
        Me.edEt_speimb.NTSFormat = "0"
        Me.edEt_speimb.NTSForzaVisZoom = False
        Me.edEt_speimb.NTSOldValue = ""
        Me.edEt_speimb.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speimb.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speimb.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speimb.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speimb.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speimb.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speimb.Properties.AutoHeight = False
        Me.edEt_speimb.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speimb.Properties.MaxLength = 65536
        Me.edEt_speimb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speimb.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speimb.TabIndex = 60
        '
        'edTotalev
        '
        Me.edTotalev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotalev.EditValue = "0"
        Me.edTotalev.Enabled = False
        Me.edTotalev.Location = New System.Drawing.Point(340, 67)
        Me.edTotalev.Name = "edTotalev"
        Me.edTotalev.NTSDbField = ""
        Me.edTotalev.NTSFormat = "0"
        Me.edTotalev.NTSForzaVisZoom = False
        Me.edTotalev.NTSOldValue = ""
        Me.edTotalev.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotalev.Properties.Appearance.Options.UseBackColor = True
        Me.edTotalev.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotalev.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotalev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotalev.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotalev.Properties.AutoHeight = False
        Me.edTotalev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotalev.Properties.MaxLength = 65536
        Me.edTotalev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotalev.Size = New System.Drawing.Size(77, 20)
        Me.edTotalev.TabIndex = 97
        '
        'lbXx_totquant
        '
        Me.lbXx_totquant.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_totquant.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_totquant.Location = New System.Drawing.Point(160, 203)
        Me.lbXx_totquant.Name = "lbXx_totquant"
        Me.lbXx_totquant.NTSDbField = ""
        Me.lbXx_totquant.Size = New System.Drawing.Size(78, 19)
        Me.lbXx_totquant.TabIndex = 74
        Me.lbXx_totquant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbXx_totquant.Tooltip = ""
        Me.lbXx_totquant.UseMnemonic = False
        '
        'lbRiga1
        '
        Me.lbRiga1.BackColor = System.Drawing.Color.Transparent
        Me.lbRiga1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRiga1.Location = New System.Drawing.Point(78, 103)
        Me.lbRiga1.Name = "lbRiga1"
        Me.lbRiga1.NTSDbField = ""
        Me.lbRiga1.Size = New System.Drawing.Size(160, 1)
        Me.lbRiga1.TabIndex = 100
        Me.lbRiga1.Tooltip = ""
        Me.lbRiga1.UseMnemonic = False
        '
        'edTotale
        '
        Me.edTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotale.EditValue = "0"
        Me.edTotale.Enabled = False
        Me.edTotale.Location = New System.Drawing.Point(422, 67)
        Me.edTotale.Name = "edTotale"
        Me.edTotale.NTSDbField = ""
        Me.edTotale.NTSFormat = "0"
        Me.edTotale.NTSForzaVisZoom = False
        Me.edTotale.NTSOldValue = ""
        Me.edTotale.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotale.Properties.Appearance.Options.UseBackColor = True
        Me.edTotale.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotale.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotale.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotale.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotale.Properties.AutoHeight = False
        Me.edTotale.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotale.Properties.MaxLength = 65536
        Me.edTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotale.Size = New System.Drawing.Size(77, 20)
        Me.edTotale.TabIndex = 96
        '
        'lbIncasso
        '
        Me.lbIncasso.AutoSize = True
        Me.lbIncasso.BackColor = System.Drawing.Color.Transparent
        Me.lbIncasso.Location = New System.Drawing.Point(6, 63)
        Me.lbIncasso.Name = "lbIncasso"
        Me.lbIncasso.NTSDbField = ""
        Me.lbIncasso.Size = New System.Drawing.Size(44, 13)
        Me.lbIncasso.TabIndex = 62
        Me.lbIncasso.Text = "Incasso"
        Me.lbIncasso.Tooltip = ""
        Me.lbIncasso.UseMnemonic = False
        '
        'lbTotale
        '
        Me.lbTotale.AutoSize = True
        Me.lbTotale.BackColor = System.Drawing.Color.Transparent
        Me.lbTotale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotale.Location = New System.Drawing.Point(268, 70)
        Me.lbTotale.Name = "lbTotale"
        Me.lbTotale.NTSDbField = ""
        Me.lbTotale.Size = New System.Drawing.Size(43, 13)
        Me.lbTotale.TabIndex = 95
        Me.lbTotale.Text = "Totale"
        Me.lbTotale.Tooltip = ""
        Me.lbTotale.UseMnemonic = False
        '
        'edEt_speinc
        '
        Me.edEt_speinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speinc.EditValue = "0"
        Me.edEt_speinc.Enabled = False
        Me.edEt_speinc.Location = New System.Drawing.Point(160, 60)
        Me.edEt_speinc.Name = "edEt_speinc"
        Me.edEt_speinc.NTSDbField = ""
        Me.edEt_speinc.NTSFormat = "0"
        Me.edEt_speinc.NTSForzaVisZoom = False
        Me.edEt_speinc.NTSOldValue = ""
        Me.edEt_speinc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speinc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speinc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speinc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speinc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speinc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speinc.Properties.AutoHeight = False
        Me.edEt_speinc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speinc.Properties.MaxLength = 65536
        Me.edEt_speinc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speinc.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speinc.TabIndex = 63
        '
        'edResiduo
        '
        Me.edResiduo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edResiduo.EditValue = "0"
        Me.edResiduo.Enabled = False
        Me.edResiduo.Location = New System.Drawing.Point(422, 167)
        Me.edResiduo.Name = "edResiduo"
        Me.edResiduo.NTSDbField = ""
        Me.edResiduo.NTSFormat = "0"
        Me.edResiduo.NTSForzaVisZoom = False
        Me.edResiduo.NTSOldValue = ""
        Me.edResiduo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edResiduo.Properties.Appearance.Options.UseBackColor = True
        Me.edResiduo.Properties.Appearance.Options.UseTextOptions = True
        Me.edResiduo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edResiduo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edResiduo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edResiduo.Properties.AutoHeight = False
        Me.edResiduo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edResiduo.Properties.MaxLength = 65536
        Me.edResiduo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edResiduo.Size = New System.Drawing.Size(77, 20)
        Me.edResiduo.TabIndex = 93
        '
        'edEt_pesonetto
        '
        Me.edEt_pesonetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pesonetto.EditValue = "0"
        Me.edEt_pesonetto.Location = New System.Drawing.Point(78, 223)
        Me.edEt_pesonetto.Name = "edEt_pesonetto"
        Me.edEt_pesonetto.NTSDbField = ""
        Me.edEt_pesonetto.NTSFormat = "0"
        Me.edEt_pesonetto.NTSForzaVisZoom = False
        Me.edEt_pesonetto.NTSOldValue = ""
        Me.edEt_pesonetto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pesonetto.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_pesonetto.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_pesonetto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_pesonetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_pesonetto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_pesonetto.Properties.AutoHeight = False
        Me.edEt_pesonetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_pesonetto.Properties.MaxLength = 65536
        Me.edEt_pesonetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_pesonetto.Size = New System.Drawing.Size(60, 20)
        Me.edEt_pesonetto.TabIndex = 71
        '
        'lbBolli
        '
        Me.lbBolli.AutoSize = True
        Me.lbBolli.BackColor = System.Drawing.Color.Transparent
        Me.lbBolli.Location = New System.Drawing.Point(6, 83)
        Me.lbBolli.Name = "lbBolli"
        Me.lbBolli.NTSDbField = ""
        Me.lbBolli.Size = New System.Drawing.Size(25, 13)
        Me.lbBolli.TabIndex = 65
        Me.lbBolli.Text = "Bolli"
        Me.lbBolli.Tooltip = ""
        Me.lbBolli.UseMnemonic = False
        '
        'lbRimanenza
        '
        Me.lbRimanenza.AutoSize = True
        Me.lbRimanenza.BackColor = System.Drawing.Color.Transparent
        Me.lbRimanenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRimanenza.Location = New System.Drawing.Point(268, 170)
        Me.lbRimanenza.Name = "lbRimanenza"
        Me.lbRimanenza.NTSDbField = ""
        Me.lbRimanenza.Size = New System.Drawing.Size(69, 13)
        Me.lbRimanenza.TabIndex = 92
        Me.lbRimanenza.Text = "Rimanenza"
        Me.lbRimanenza.Tooltip = ""
        Me.lbRimanenza.UseMnemonic = False
        '
        'lbPesoNetto
        '
        Me.lbPesoNetto.AutoSize = True
        Me.lbPesoNetto.BackColor = System.Drawing.Color.Transparent
        Me.lbPesoNetto.Location = New System.Drawing.Point(6, 226)
        Me.lbPesoNetto.Name = "lbPesoNetto"
        Me.lbPesoNetto.NTSDbField = ""
        Me.lbPesoNetto.Size = New System.Drawing.Size(59, 13)
        Me.lbPesoNetto.TabIndex = 70
        Me.lbPesoNetto.Text = "Peso netto"
        Me.lbPesoNetto.Tooltip = ""
        Me.lbPesoNetto.UseMnemonic = False
        '
        'edEt_bolli
        '
        Me.edEt_bolli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_bolli.EditValue = "0"
        Me.edEt_bolli.Enabled = False
        Me.edEt_bolli.Location = New System.Drawing.Point(160, 80)
        Me.edEt_bolli.Name = "edEt_bolli"
        Me.edEt_bolli.NTSDbField = ""
        Me.edEt_bolli.NTSFormat = "0"
        Me.edEt_bolli.NTSForzaVisZoom = False
        Me.edEt_bolli.NTSOldValue = ""
        Me.edEt_bolli.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_bolli.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_bolli.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_bolli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_bolli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_bolli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_bolli.Properties.AutoHeight = False
        Me.edEt_bolli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_bolli.Properties.MaxLength = 65536
        Me.edEt_bolli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_bolli.Size = New System.Drawing.Size(77, 20)
        Me.edEt_bolli.TabIndex = 66
        '
        'edResiduov
        '
        Me.edResiduov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edResiduov.EditValue = "0"
        Me.edResiduov.Enabled = False
        Me.edResiduov.Location = New System.Drawing.Point(340, 167)
        Me.edResiduov.Name = "edResiduov"
        Me.edResiduov.NTSDbField = ""
        Me.edResiduov.NTSFormat = "0"
        Me.edResiduov.NTSForzaVisZoom = False
        Me.edResiduov.NTSOldValue = ""
        Me.edResiduov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edResiduov.Properties.Appearance.Options.UseBackColor = True
        Me.edResiduov.Properties.Appearance.Options.UseTextOptions = True
        Me.edResiduov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edResiduov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edResiduov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edResiduov.Properties.AutoHeight = False
        Me.edResiduov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edResiduov.Properties.MaxLength = 65536
        Me.edResiduov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edResiduov.Size = New System.Drawing.Size(77, 20)
        Me.edResiduov.TabIndex = 94
        '
        'edEt_peso
        '
        Me.edEt_peso.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_peso.EditValue = "0"
        Me.edEt_peso.Location = New System.Drawing.Point(78, 243)
        Me.edEt_peso.Name = "edEt_peso"
        Me.edEt_peso.NTSDbField = ""
        Me.edEt_peso.NTSFormat = "0"
        Me.edEt_peso.NTSForzaVisZoom = False
        Me.edEt_peso.NTSOldValue = ""
        Me.edEt_peso.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_peso.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_peso.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_peso.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_peso.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_peso.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_peso.Properties.AutoHeight = False
        Me.edEt_peso.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_peso.Properties.MaxLength = 65536
        Me.edEt_peso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_peso.Size = New System.Drawing.Size(60, 20)
        Me.edEt_peso.TabIndex = 69
        '
        'edTotIvav
        '
        Me.edTotIvav.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotIvav.EditValue = "0"
        Me.edTotIvav.Enabled = False
        Me.edTotIvav.Location = New System.Drawing.Point(78, 167)
        Me.edTotIvav.Name = "edTotIvav"
        Me.edTotIvav.NTSDbField = ""
        Me.edTotIvav.NTSFormat = "0"
        Me.edTotIvav.NTSForzaVisZoom = False
        Me.edTotIvav.NTSOldValue = ""
        Me.edTotIvav.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotIvav.Properties.Appearance.Options.UseBackColor = True
        Me.edTotIvav.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotIvav.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotIvav.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotIvav.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotIvav.Properties.AutoHeight = False
        Me.edTotIvav.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotIvav.Properties.MaxLength = 65536
        Me.edTotIvav.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotIvav.Size = New System.Drawing.Size(77, 20)
        Me.edTotIvav.TabIndex = 79
        '
        'edEt_abbuono
        '
        Me.edEt_abbuono.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_abbuono.EditValue = "0"
        Me.edEt_abbuono.Location = New System.Drawing.Point(422, 147)
        Me.edEt_abbuono.Name = "edEt_abbuono"
        Me.edEt_abbuono.NTSDbField = ""
        Me.edEt_abbuono.NTSFormat = "0"
        Me.edEt_abbuono.NTSForzaVisZoom = False
        Me.edEt_abbuono.NTSOldValue = ""
        Me.edEt_abbuono.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_abbuono.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_abbuono.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_abbuono.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_abbuono.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_abbuono.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_abbuono.Properties.AutoHeight = False
        Me.edEt_abbuono.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_abbuono.Properties.MaxLength = 65536
        Me.edEt_abbuono.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_abbuono.Size = New System.Drawing.Size(77, 20)
        Me.edEt_abbuono.TabIndex = 90
        '
        'edEt_totcoll
        '
        Me.edEt_totcoll.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totcoll.EditValue = "0"
        Me.edEt_totcoll.Location = New System.Drawing.Point(78, 203)
        Me.edEt_totcoll.Name = "edEt_totcoll"
        Me.edEt_totcoll.NTSDbField = ""
        Me.edEt_totcoll.NTSFormat = "0"
        Me.edEt_totcoll.NTSForzaVisZoom = False
        Me.edEt_totcoll.NTSOldValue = ""
        Me.edEt_totcoll.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totcoll.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totcoll.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totcoll.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totcoll.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totcoll.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totcoll.Properties.AutoHeight = False
        Me.edEt_totcoll.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totcoll.Properties.MaxLength = 65536
        Me.edEt_totcoll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totcoll.Size = New System.Drawing.Size(76, 20)
        Me.edEt_totcoll.TabIndex = 68
        '
        'lbNetto
        '
        Me.lbNetto.AutoSize = True
        Me.lbNetto.BackColor = System.Drawing.Color.Transparent
        Me.lbNetto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNetto.Location = New System.Drawing.Point(6, 110)
        Me.lbNetto.Name = "lbNetto"
        Me.lbNetto.NTSDbField = ""
        Me.lbNetto.Size = New System.Drawing.Size(38, 13)
        Me.lbNetto.TabIndex = 68
        Me.lbNetto.Text = "Netto"
        Me.lbNetto.Tooltip = ""
        Me.lbNetto.UseMnemonic = False
        '
        'lbEt_totcoll
        '
        Me.lbEt_totcoll.AutoSize = True
        Me.lbEt_totcoll.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_totcoll.Location = New System.Drawing.Point(6, 206)
        Me.lbEt_totcoll.Name = "lbEt_totcoll"
        Me.lbEt_totcoll.NTSDbField = ""
        Me.lbEt_totcoll.Size = New System.Drawing.Size(67, 13)
        Me.lbEt_totcoll.TabIndex = 67
        Me.lbEt_totcoll.Text = "TOT colli\qtà"
        Me.lbEt_totcoll.Tooltip = ""
        Me.lbEt_totcoll.UseMnemonic = False
        '
        'lbAbbuono
        '
        Me.lbAbbuono.AutoSize = True
        Me.lbAbbuono.BackColor = System.Drawing.Color.Transparent
        Me.lbAbbuono.Location = New System.Drawing.Point(268, 150)
        Me.lbAbbuono.Name = "lbAbbuono"
        Me.lbAbbuono.NTSDbField = ""
        Me.lbAbbuono.Size = New System.Drawing.Size(50, 13)
        Me.lbAbbuono.TabIndex = 89
        Me.lbAbbuono.Text = "Abbuono"
        Me.lbAbbuono.Tooltip = ""
        Me.lbAbbuono.UseMnemonic = False
        '
        'edEt_totmerce
        '
        Me.edEt_totmerce.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totmerce.EditValue = "0"
        Me.edEt_totmerce.Enabled = False
        Me.edEt_totmerce.Location = New System.Drawing.Point(160, 107)
        Me.edEt_totmerce.Name = "edEt_totmerce"
        Me.edEt_totmerce.NTSDbField = ""
        Me.edEt_totmerce.NTSFormat = "0"
        Me.edEt_totmerce.NTSForzaVisZoom = False
        Me.edEt_totmerce.NTSOldValue = ""
        Me.edEt_totmerce.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totmerce.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totmerce.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totmerce.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totmerce.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totmerce.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totmerce.Properties.AutoHeight = False
        Me.edEt_totmerce.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totmerce.Properties.MaxLength = 65536
        Me.edEt_totmerce.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totmerce.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totmerce.TabIndex = 69
        '
        'edEt_pagato
        '
        Me.edEt_pagato.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pagato.EditValue = "0"
        Me.edEt_pagato.Location = New System.Drawing.Point(422, 87)
        Me.edEt_pagato.Name = "edEt_pagato"
        Me.edEt_pagato.NTSDbField = ""
        Me.edEt_pagato.NTSFormat = "0"
        Me.edEt_pagato.NTSForzaVisZoom = False
        Me.edEt_pagato.NTSOldValue = ""
        Me.edEt_pagato.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pagato.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_pagato.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_pagato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_pagato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_pagato.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_pagato.Properties.AutoHeight = False
        Me.edEt_pagato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_pagato.Properties.MaxLength = 65536
        Me.edEt_pagato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_pagato.Size = New System.Drawing.Size(77, 20)
        Me.edEt_pagato.TabIndex = 87
        '
        'edTotImponibv
        '
        Me.edTotImponibv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotImponibv.EditValue = "0"
        Me.edTotImponibv.Enabled = False
        Me.edTotImponibv.Location = New System.Drawing.Point(78, 147)
        Me.edTotImponibv.Name = "edTotImponibv"
        Me.edTotImponibv.NTSDbField = ""
        Me.edTotImponibv.NTSFormat = "0"
        Me.edTotImponibv.NTSForzaVisZoom = False
        Me.edTotImponibv.NTSOldValue = ""
        Me.edTotImponibv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotImponibv.Properties.Appearance.Options.UseBackColor = True
        Me.edTotImponibv.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotImponibv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotImponibv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotImponibv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotImponibv.Properties.AutoHeight = False
        Me.edTotImponibv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotImponibv.Properties.MaxLength = 65536
        Me.edTotImponibv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotImponibv.Size = New System.Drawing.Size(77, 20)
        Me.edTotImponibv.TabIndex = 76
        '
        'lbIncassato
        '
        Me.lbIncassato.AutoSize = True
        Me.lbIncassato.BackColor = System.Drawing.Color.Transparent
        Me.lbIncassato.Location = New System.Drawing.Point(268, 90)
        Me.lbIncassato.Name = "lbIncassato"
        Me.lbIncassato.NTSDbField = ""
        Me.lbIncassato.Size = New System.Drawing.Size(54, 13)
        Me.lbIncassato.TabIndex = 86
        Me.lbIncassato.Text = "Incassato"
        Me.lbIncassato.Tooltip = ""
        Me.lbIncassato.UseMnemonic = False
        '
        'lbSpese
        '
        Me.lbSpese.AutoSize = True
        Me.lbSpese.BackColor = System.Drawing.Color.Transparent
        Me.lbSpese.Location = New System.Drawing.Point(6, 130)
        Me.lbSpese.Name = "lbSpese"
        Me.lbSpese.NTSDbField = ""
        Me.lbSpese.Size = New System.Drawing.Size(68, 13)
        Me.lbSpese.TabIndex = 71
        Me.lbSpese.Text = "Totale spese"
        Me.lbSpese.Tooltip = ""
        Me.lbSpese.UseMnemonic = False
        '
        'edEt_abbuonov
        '
        Me.edEt_abbuonov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_abbuonov.EditValue = "0"
        Me.edEt_abbuonov.Location = New System.Drawing.Point(340, 147)
        Me.edEt_abbuonov.Name = "edEt_abbuonov"
        Me.edEt_abbuonov.NTSDbField = ""
        Me.edEt_abbuonov.NTSFormat = "0"
        Me.edEt_abbuonov.NTSForzaVisZoom = False
        Me.edEt_abbuonov.NTSOldValue = ""
        Me.edEt_abbuonov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_abbuonov.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_abbuonov.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_abbuonov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_abbuonov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_abbuonov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_abbuonov.Properties.AutoHeight = False
        Me.edEt_abbuonov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_abbuonov.Properties.MaxLength = 65536
        Me.edEt_abbuonov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_abbuonov.Size = New System.Drawing.Size(77, 20)
        Me.edEt_abbuonov.TabIndex = 91
        '
        'edTotSpesev
        '
        Me.edTotSpesev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotSpesev.EditValue = "0"
        Me.edTotSpesev.Enabled = False
        Me.edTotSpesev.Location = New System.Drawing.Point(78, 127)
        Me.edTotSpesev.Name = "edTotSpesev"
        Me.edTotSpesev.NTSDbField = ""
        Me.edTotSpesev.NTSFormat = "0"
        Me.edTotSpesev.NTSForzaVisZoom = False
        Me.edTotSpesev.NTSOldValue = ""
        Me.edTotSpesev.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotSpesev.Properties.Appearance.Options.UseBackColor = True
        Me.edTotSpesev.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotSpesev.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotSpesev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotSpesev.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotSpesev.Properties.AutoHeight = False
        Me.edTotSpesev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotSpesev.Properties.MaxLength = 65536
        Me.edTotSpesev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotSpesev.Size = New System.Drawing.Size(77, 20)
        Me.edTotSpesev.TabIndex = 73
        '
        'edEt_totomag
        '
        Me.edEt_totomag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totomag.EditValue = "0"
        Me.edEt_totomag.Enabled = False
        Me.edEt_totomag.Location = New System.Drawing.Point(422, 40)
        Me.edEt_totomag.Name = "edEt_totomag"
        Me.edEt_totomag.NTSDbField = ""
        Me.edEt_totomag.NTSFormat = "0"
        Me.edEt_totomag.NTSForzaVisZoom = False
        Me.edEt_totomag.NTSOldValue = ""
        Me.edEt_totomag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totomag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totomag.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totomag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totomag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totomag.Properties.AppearanceDisabled.Options.UseForeColor = True
    End Sub
#End Region
End Class
