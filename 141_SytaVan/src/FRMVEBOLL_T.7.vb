Imports SytaVan.CLN__STD
Imports SytaVan.CLNS_SOCI
Imports SytaVan.CLN_VEND
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione schede "
    Private Sub InitializeComponentPart4()
        '
        'lbEt_annotco
        '
        lbEt_annotco.Tooltip = ""
        Me.lbEt_annotco.UseMnemonic = False
        '
        'pnCmd
        '
        Me.pnCmd.AllowDrop = True
        Me.pnCmd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCmd.Appearance.Options.UseBackColor = True
        Me.pnCmd.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCmd.Controls.Add(Me.cmdCastelletti)
        Me.pnCmd.Controls.Add(Me.lbXx_codcfam)
        Me.pnCmd.Controls.Add(Me.edEt_codcfam)
        Me.pnCmd.Controls.Add(Me.cmdUltSpese)
        Me.pnCmd.Controls.Add(Me.lbEt_codcfam)
        Me.pnCmd.Controls.Add(Me.cmdModifScad)
        Me.pnCmd.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCmd.Location = New System.Drawing.Point(167, 131)
        Me.pnCmd.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnCmd.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnCmd.Name = "pnCmd"
        Me.pnCmd.NTSActiveTrasparency = True
        Me.pnCmd.Size = New System.Drawing.Size(314, 54)
        Me.pnCmd.TabIndex = 83
        Me.pnCmd.Text = "NtsPanel1"
        '
        'cmdCastelletti
        '
        Me.cmdCastelletti.ImagePath = ""
        Me.cmdCastelletti.ImageText = ""
        Me.cmdCastelletti.Location = New System.Drawing.Point(213, 26)
        Me.cmdCastelletti.Name = "cmdCastelletti"
        Me.cmdCastelletti.NTSContextMenu = Nothing
        Me.cmdCastelletti.Size = New System.Drawing.Size(90, 23)
        Me.cmdCastelletti.TabIndex = 83
        Me.cmdCastelletti.Text = "Castelletti"
        '
        'lbXx_codcfam
        '
        Me.lbXx_codcfam.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcfam.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcfam.Location = New System.Drawing.Point(119, 3)
        Me.lbXx_codcfam.Name = "lbXx_codcfam"
        Me.lbXx_codcfam.NTSDbField = ""
        Me.lbXx_codcfam.Size = New System.Drawing.Size(184, 20)
        Me.lbXx_codcfam.TabIndex = 82
        lbXx_codcfam.Tooltip = ""
        Me.lbXx_codcfam.UseMnemonic = False
        '
        'edEt_codcfam
        '
        Me.edEt_codcfam.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codcfam.EditValue = " "
        Me.edEt_codcfam.Location = New System.Drawing.Point(60, 3)
        Me.edEt_codcfam.Name = "edEt_codcfam"
        Me.edEt_codcfam.NTSDbField = ""
        Me.edEt_codcfam.NTSForzaVisZoom = False
        Me.edEt_codcfam.NTSOldValue = " "
        Me.edEt_codcfam.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codcfam.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codcfam.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codcfam.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codcfam.Properties.AutoHeight = False
        Me.edEt_codcfam.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codcfam.Properties.MaxLength = 65536
        Me.edEt_codcfam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codcfam.Size = New System.Drawing.Size(53, 20)
        Me.edEt_codcfam.TabIndex = 81
        '
        'cmdUltSpese
        '
        Me.cmdUltSpese.ImagePath = ""
        Me.cmdUltSpese.ImageText = ""
        Me.cmdUltSpese.Location = New System.Drawing.Point(3, 26)
        Me.cmdUltSpese.Name = "cmdUltSpese"
        Me.cmdUltSpese.NTSContextMenu = Nothing
        Me.cmdUltSpese.Size = New System.Drawing.Size(94, 23)
        Me.cmdUltSpese.TabIndex = 82
        Me.cmdUltSpese.Text = "Ulteriori spese"
        '
        'lbEt_codcfam
        '
        Me.lbEt_codcfam.AutoSize = True
        Me.lbEt_codcfam.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codcfam.Location = New System.Drawing.Point(8, 6)
        Me.lbEt_codcfam.Name = "lbEt_codcfam"
        Me.lbEt_codcfam.NTSDbField = ""
        Me.lbEt_codcfam.Size = New System.Drawing.Size(45, 13)
        Me.lbEt_codcfam.TabIndex = 80
        Me.lbEt_codcfam.Text = "Famiglia"
        lbEt_codcfam.Tooltip = ""
        Me.lbEt_codcfam.UseMnemonic = False
        '
        'cmdModifScad
        '
        Me.cmdModifScad.ImagePath = ""
        Me.cmdModifScad.ImageText = ""
        Me.cmdModifScad.Location = New System.Drawing.Point(97, 26)
        Me.cmdModifScad.Name = "cmdModifScad"
        Me.cmdModifScad.NTSContextMenu = Nothing
        Me.cmdModifScad.Size = New System.Drawing.Size(113, 23)
        Me.cmdModifScad.TabIndex = 81
        Me.cmdModifScad.Text = "Modifica scadenze"
        '
        'pnPiedeTotali
        '
        Me.pnPiedeTotali.AllowDrop = True
        Me.pnPiedeTotali.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPiedeTotali.Appearance.Options.UseBackColor = True
        Me.pnPiedeTotali.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPiedeTotali.Controls.Add(Me.lbEur1)
        Me.pnPiedeTotali.Controls.Add(Me.lbValuta1)
        Me.pnPiedeTotali.Controls.Add(Me.ckEt_flscdb)
        Me.pnPiedeTotali.Controls.Add(Me.lbResto)
        Me.pnPiedeTotali.Controls.Add(Me.lbValuta)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_resto)
        Me.pnPiedeTotali.Controls.Add(Me.lbTrasporto)
        Me.pnPiedeTotali.Controls.Add(Me.lbEt_pagato2)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_speacc)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_pagato2)
        Me.pnPiedeTotali.Controls.Add(Me.lbEur)
        Me.pnPiedeTotali.Controls.Add(Me.lbImballo)
        Me.pnPiedeTotali.Controls.Add(Me.lbRiga2)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_speimb)
        Me.pnPiedeTotali.Controls.Add(Me.edTotalev)
        Me.pnPiedeTotali.Controls.Add(Me.lbRiga1)
        Me.pnPiedeTotali.Controls.Add(Me.edTotale)
        Me.pnPiedeTotali.Controls.Add(Me.lbIncasso)
        Me.pnPiedeTotali.Controls.Add(Me.lbTotale)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_speinc)
        Me.pnPiedeTotali.Controls.Add(Me.edResiduo)
        Me.pnPiedeTotali.Controls.Add(Me.lbBolli)
        Me.pnPiedeTotali.Controls.Add(Me.lbRimanenza)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_bolli)
        Me.pnPiedeTotali.Controls.Add(Me.edResiduov)
        Me.pnPiedeTotali.Controls.Add(Me.edTotIvav)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_abbuono)
        Me.pnPiedeTotali.Controls.Add(Me.lbNetto)
        Me.pnPiedeTotali.Controls.Add(Me.lbAbbuono)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_totmerce)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_pagato)
        Me.pnPiedeTotali.Controls.Add(Me.edTotImponibv)
        Me.pnPiedeTotali.Controls.Add(Me.lbIncassato)
        Me.pnPiedeTotali.Controls.Add(Me.lbSpese)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_abbuonov)
        Me.pnPiedeTotali.Controls.Add(Me.edTotSpesev)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_totomag)
        Me.pnPiedeTotali.Controls.Add(Me.edTotSpese)
        Me.pnPiedeTotali.Controls.Add(Me.lbOmaggi)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_totmercev)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_totdoc)
        Me.pnPiedeTotali.Controls.Add(Me.lbImponibile)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_pagatov)
        Me.pnPiedeTotali.Controls.Add(Me.edTotImponib)
        Me.pnPiedeTotali.Controls.Add(Me.lbDocumento)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_bolliv)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_totomagv)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_speaccv)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_totdocv)
        Me.pnPiedeTotali.Controls.Add(Me.lbImposta)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_speincv)
        Me.pnPiedeTotali.Controls.Add(Me.edTotIva)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_speimbv)
        Me.pnPiedeTotali.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPiedeTotali.Location = New System.Drawing.Point(0, 0)
        Me.pnPiedeTotali.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPiedeTotali.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPiedeTotali.Name = "pnPiedeTotali"
        Me.pnPiedeTotali.NTSActiveTrasparency = True
        Me.pnPiedeTotali.Size = New System.Drawing.Size(567, 215)
        Me.pnPiedeTotali.TabIndex = 131
        Me.pnPiedeTotali.Text = "NtsPanel1"
        '
        'lbEur1
        '
        Me.lbEur1.AutoSize = True
        Me.lbEur1.BackColor = System.Drawing.Color.Transparent
        Me.lbEur1.Location = New System.Drawing.Point(448, 7)
        Me.lbEur1.Name = "lbEur1"
        Me.lbEur1.NTSDbField = ""
        Me.lbEur1.Size = New System.Drawing.Size(27, 13)
        Me.lbEur1.TabIndex = 108
        Me.lbEur1.Text = "EUR"
        lbEur1.Tooltip = ""
        Me.lbEur1.UseMnemonic = False
        '
        'lbValuta1
        '
        Me.lbValuta1.AutoSize = True
        Me.lbValuta1.BackColor = System.Drawing.Color.Transparent
        Me.lbValuta1.Location = New System.Drawing.Point(359, 7)
        Me.lbValuta1.Name = "lbValuta1"
        Me.lbValuta1.NTSDbField = ""
        Me.lbValuta1.Size = New System.Drawing.Size(37, 13)
        Me.lbValuta1.TabIndex = 107
        Me.lbValuta1.Text = "Valuta"
        lbValuta1.Tooltip = ""
        Me.lbValuta1.UseMnemonic = False
        '
        'ckEt_flscdb
        '
        Me.ckEt_flscdb.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flscdb.Enabled = False
        Me.ckEt_flscdb.Location = New System.Drawing.Point(6, 191)
        Me.ckEt_flscdb.Name = "ckEt_flscdb"
        Me.ckEt_flscdb.NTSCheckValue = "S"
        Me.ckEt_flscdb.NTSUnCheckValue = "N"
        Me.ckEt_flscdb.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flscdb.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flscdb.Properties.AutoHeight = False
        Me.ckEt_flscdb.Properties.Caption = "Sblocca castelletti"
        Me.ckEt_flscdb.Size = New System.Drawing.Size(133, 19)
        Me.ckEt_flscdb.TabIndex = 102
        '
        'lbResto
        '
        Me.lbResto.AutoSize = True
        Me.lbResto.BackColor = System.Drawing.Color.Transparent
        Me.lbResto.Location = New System.Drawing.Point(268, 130)
        Me.lbResto.Name = "lbResto"
        Me.lbResto.NTSDbField = ""
        Me.lbResto.Size = New System.Drawing.Size(35, 13)
        Me.lbResto.TabIndex = 106
        Me.lbResto.Text = "Resto"
        lbResto.Tooltip = ""
        Me.lbResto.UseMnemonic = False
        '
        'lbValuta
        '
        Me.lbValuta.AutoSize = True
        Me.lbValuta.BackColor = System.Drawing.Color.Transparent
        Me.lbValuta.Location = New System.Drawing.Point(102, 7)
        Me.lbValuta.Name = "lbValuta"
        Me.lbValuta.NTSDbField = ""
        Me.lbValuta.Size = New System.Drawing.Size(37, 13)
        Me.lbValuta.TabIndex = 57
        Me.lbValuta.Text = "Valuta"
        lbValuta.Tooltip = ""
        Me.lbValuta.UseMnemonic = False
        '
        'edEt_resto
        '
        Me.edEt_resto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_resto.EditValue = "0"
        Me.edEt_resto.Enabled = False
        Me.edEt_resto.Location = New System.Drawing.Point(422, 127)
        Me.edEt_resto.Name = "edEt_resto"
        Me.edEt_resto.NTSDbField = ""
        Me.edEt_resto.NTSFormat = "0"
        Me.edEt_resto.NTSForzaVisZoom = False
        Me.edEt_resto.NTSOldValue = ""
        Me.edEt_resto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_resto.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_resto.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_resto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_resto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_resto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_resto.Properties.AutoHeight = False
        Me.edEt_resto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_resto.Properties.MaxLength = 65536
        Me.edEt_resto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_resto.Size = New System.Drawing.Size(77, 20)
        Me.edEt_resto.TabIndex = 105
        '
        'lbTrasporto
        '
        Me.lbTrasporto.AutoSize = True
        Me.lbTrasporto.BackColor = System.Drawing.Color.Transparent
        Me.lbTrasporto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTrasporto.Location = New System.Drawing.Point(6, 23)
        Me.lbTrasporto.Name = "lbTrasporto"
        Me.lbTrasporto.NTSDbField = ""
        Me.lbTrasporto.Size = New System.Drawing.Size(52, 13)
        Me.lbTrasporto.TabIndex = 54
        Me.lbTrasporto.Text = "Trasporto"
        lbTrasporto.Tooltip = ""
        Me.lbTrasporto.UseMnemonic = False
        '
        'lbEt_pagato2
        '
        Me.lbEt_pagato2.AutoSize = True
        Me.lbEt_pagato2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_pagato2.Location = New System.Drawing.Point(268, 110)
        Me.lbEt_pagato2.Name = "lbEt_pagato2"
        Me.lbEt_pagato2.NTSDbField = ""
        Me.lbEt_pagato2.Size = New System.Drawing.Size(68, 13)
        Me.lbEt_pagato2.TabIndex = 104
        Me.lbEt_pagato2.Text = "Inc. contanti"
        lbEt_pagato2.Tooltip = ""
        Me.lbEt_pagato2.UseMnemonic = False
        '
        'edEt_speacc
        '
        Me.edEt_speacc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speacc.EditValue = "0"
        Me.edEt_speacc.Location = New System.Drawing.Point(160, 20)
        Me.edEt_speacc.Name = "edEt_speacc"
        Me.edEt_speacc.NTSDbField = ""
        Me.edEt_speacc.NTSFormat = "0"
        Me.edEt_speacc.NTSForzaVisZoom = False
        Me.edEt_speacc.NTSOldValue = ""
        Me.edEt_speacc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speacc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speacc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speacc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speacc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speacc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speacc.Properties.AutoHeight = False
        Me.edEt_speacc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speacc.Properties.MaxLength = 65536
        Me.edEt_speacc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speacc.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speacc.TabIndex = 55
        '
        'edEt_pagato2
        '
        Me.edEt_pagato2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pagato2.EditValue = "0"
        Me.edEt_pagato2.Enabled = False
        Me.edEt_pagato2.Location = New System.Drawing.Point(422, 107)
        Me.edEt_pagato2.Name = "edEt_pagato2"
        Me.edEt_pagato2.NTSDbField = ""
        Me.edEt_pagato2.NTSFormat = "0"
        Me.edEt_pagato2.NTSForzaVisZoom = False
        Me.edEt_pagato2.NTSOldValue = ""
        Me.edEt_pagato2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pagato2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_pagato2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_pagato2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_pagato2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_pagato2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_pagato2.Properties.AutoHeight = False
        Me.edEt_pagato2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_pagato2.Properties.MaxLength = 65536
        Me.edEt_pagato2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_pagato2.Size = New System.Drawing.Size(77, 20)
        Me.edEt_pagato2.TabIndex = 103
        '
        'lbEur
        '
        Me.lbEur.AutoSize = True
        Me.lbEur.BackColor = System.Drawing.Color.Transparent
        Me.lbEur.Location = New System.Drawing.Point(186, 7)
        Me.lbEur.Name = "lbEur"
        Me.lbEur.NTSDbField = ""
        Me.lbEur.Size = New System.Drawing.Size(27, 13)
        Me.lbEur.TabIndex = 56
        Me.lbEur.Text = "EUR"
        lbEur.Tooltip = ""
        Me.lbEur.UseMnemonic = False
        '
        'lbImballo
        '
        Me.lbImballo.AutoSize = True
        Me.lbImballo.BackColor = System.Drawing.Color.Transparent
        Me.lbImballo.Location = New System.Drawing.Point(6, 43)
        Me.lbImballo.Name = "lbImballo"
        Me.lbImballo.NTSDbField = ""
        Me.lbImballo.Size = New System.Drawing.Size(41, 13)
        Me.lbImballo.TabIndex = 59
        Me.lbImballo.Text = "Imballo"
        lbImballo.Tooltip = ""
        Me.lbImballo.UseMnemonic = False
        '
        'lbRiga2
        '
        Me.lbRiga2.BackColor = System.Drawing.Color.Transparent
        Me.lbRiga2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRiga2.Location = New System.Drawing.Point(340, 63)
        Me.lbRiga2.Name = "lbRiga2"
        Me.lbRiga2.NTSDbField = ""
        Me.lbRiga2.Size = New System.Drawing.Size(160, 1)
        Me.lbRiga2.TabIndex = 101
        lbRiga2.Tooltip = ""
        Me.lbRiga2.UseMnemonic = False
        '
        'edEt_speimb
        '
        Me.edEt_speimb.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speimb.EditValue = "0"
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
        'lbRiga1
        '
        Me.lbRiga1.BackColor = System.Drawing.Color.Transparent
        Me.lbRiga1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRiga1.Location = New System.Drawing.Point(78, 103)
        Me.lbRiga1.Name = "lbRiga1"
        Me.lbRiga1.NTSDbField = ""
        Me.lbRiga1.Size = New System.Drawing.Size(160, 1)
        Me.lbRiga1.TabIndex = 100
        lbRiga1.Tooltip = ""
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
        lbIncasso.Tooltip = ""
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
        lbTotale.Tooltip = ""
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
        lbBolli.Tooltip = ""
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
        lbRimanenza.Tooltip = ""
        Me.lbRimanenza.UseMnemonic = False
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
    End Sub
#End Region

End Class
