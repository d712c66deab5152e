Imports SytaVan.Global
Partial Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart15()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL))
        Me.fmPiede1.Controls.Add(Me.pnTotEUR)
        Me.fmPiede1.Controls.Add(Me.pnTotValuta)
        Me.fmPiede1.Controls.Add(Me.pnTotCaption)
        Me.fmPiede1.Location = New System.Drawing.Point(4, 4)
        Me.fmPiede1.Margin = New System.Windows.Forms.Padding(4)
        Me.fmPiede1.Name = "fmPiede1"
        Me.fmPiede1.Size = New System.Drawing.Size(456, 456)
        Me.fmPiede1.Text = "TOTALI (VALUTA / EUR)"
        Me.fmPiede1.Tile = True
        Me.fmPiede1.TileIndex = 0
        '
        'pnTotExtra
        '
        Me.pnTotExtra.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTotExtra.Controls.Add(Me.cmdAcconti)
        Me.pnTotExtra.Controls.Add(Me.ckEt_enasman)
        Me.pnTotExtra.Controls.Add(Me.cmdCalcSpeseTrasp)
        Me.pnTotExtra.Controls.Add(Me.ckEt_flscdb)
        Me.pnTotExtra.Controls.Add(Me.cmdModifScad)
        Me.pnTotExtra.Controls.Add(Me.cmdUltSpese)
        Me.pnTotExtra.Controls.Add(Me.cmdCastelletti)
        Me.pnTotExtra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTotExtra.FreeLayout = True
        Me.pnTotExtra.Location = New System.Drawing.Point(330, 23)
        Me.pnTotExtra.Name = "pnTotExtra"
        Me.pnTotExtra.Size = New System.Drawing.Size(124, 431)
        '
        'cmdAcconti
        '
        Me.cmdAcconti.Location = New System.Drawing.Point(3, 131)
        Me.cmdAcconti.Name = "cmdAcconti"
        Me.cmdAcconti.Size = New System.Drawing.Size(118, 26)
        Me.cmdAcconti.Text = "Acconti"
        '
        'ckEt_enasman
        '
        Me.ckEt_enasman.Location = New System.Drawing.Point(2, 267)
        Me.ckEt_enasman.Name = "ckEt_enasman"
        Me.ckEt_enasman.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_enasman.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_enasman.Properties.AutoHeight = False
        Me.ckEt_enasman.Properties.Caption = "Enasarco manuale"
        Me.ckEt_enasman.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckEt_enasman.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_enasman.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckEt_enasman.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_enasman.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckEt_enasman.Size = New System.Drawing.Size(118, 20)
        '
        'cmdCalcSpeseTrasp
        '
        Me.cmdCalcSpeseTrasp.Location = New System.Drawing.Point(3, 3)
        Me.cmdCalcSpeseTrasp.Name = "cmdCalcSpeseTrasp"
        Me.cmdCalcSpeseTrasp.Size = New System.Drawing.Size(118, 26)
        Me.cmdCalcSpeseTrasp.Text = "Spese di trasporto"
        '
        'ckEt_flscdb
        '
        Me.ckEt_flscdb.Enabled = False
        Me.ckEt_flscdb.Location = New System.Drawing.Point(2, 171)
        Me.ckEt_flscdb.Name = "ckEt_flscdb"
        Me.ckEt_flscdb.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flscdb.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flscdb.Properties.AutoHeight = False
        Me.ckEt_flscdb.Properties.Caption = "Sblocca castelletti"
        Me.ckEt_flscdb.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckEt_flscdb.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_flscdb.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckEt_flscdb.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_flscdb.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckEt_flscdb.Size = New System.Drawing.Size(118, 20)
        '
        'cmdModifScad
        '
        Me.cmdModifScad.Location = New System.Drawing.Point(3, 67)
        Me.cmdModifScad.Name = "cmdModifScad"
        Me.cmdModifScad.Size = New System.Drawing.Size(118, 26)
        Me.cmdModifScad.Text = "Scadenze"
        '
        'cmdUltSpese
        '
        Me.cmdUltSpese.Location = New System.Drawing.Point(3, 35)
        Me.cmdUltSpese.Name = "cmdUltSpese"
        Me.cmdUltSpese.Size = New System.Drawing.Size(118, 26)
        Me.cmdUltSpese.Text = "Ulteriori spese"
        '
        'cmdCastelletti
        '
        Me.cmdCastelletti.Location = New System.Drawing.Point(3, 99)
        Me.cmdCastelletti.Name = "cmdCastelletti"
        Me.cmdCastelletti.Size = New System.Drawing.Size(118, 26)
        Me.cmdCastelletti.Text = "Castelletti"
        '
        'pnTotEUR
        '
        Me.pnTotEUR.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTotEUR.Controls.Add(Me.edEt_altriprev)
        Me.pnTotEUR.Controls.Add(Me.edEt_speacc)
        Me.pnTotEUR.Controls.Add(Me.edEt_ritenut)
        Me.pnTotEUR.Controls.Add(Me.edTotIva)
        Me.pnTotEUR.Controls.Add(Me.edTotImponib)
        Me.pnTotEUR.Controls.Add(Me.edTotale)
        Me.pnTotEUR.Controls.Add(Me.edEt_resto)
        Me.pnTotEUR.Controls.Add(Me.edEt_totdoc)
        Me.pnTotEUR.Controls.Add(Me.edEt_speimb)
        Me.pnTotEUR.Controls.Add(Me.edResiduo)
        Me.pnTotEUR.Controls.Add(Me.edTotSpese)
        Me.pnTotEUR.Controls.Add(Me.edEt_speinc)
        Me.pnTotEUR.Controls.Add(Me.edEt_abbuono)
        Me.pnTotEUR.Controls.Add(Me.edEt_totomag)
        Me.pnTotEUR.Controls.Add(Me.edEt_bolli)
        Me.pnTotEUR.Controls.Add(Me.edEt_pagato)
        Me.pnTotEUR.Controls.Add(Me.edEt_totmerce)
        Me.pnTotEUR.Controls.Add(Me.edEt_pagato2)
        Me.pnTotEUR.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnTotEUR.Location = New System.Drawing.Point(222, 23)
        Me.pnTotEUR.Name = "pnTotEUR"
        Me.pnTotEUR.Size = New System.Drawing.Size(108, 431)
        '
        'edEt_altriprev
        '
        Me.edEt_altriprev.EditValue = "0"
        Me.edEt_altriprev.Enabled = False
        Me.edEt_altriprev.Location = New System.Drawing.Point(4, 267)
        Me.edEt_altriprev.Name = "edEt_altriprev"
        Me.edEt_altriprev.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_altriprev.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_altriprev.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_altriprev.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_altriprev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_altriprev.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_altriprev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_altriprev.Properties.MaxLength = 65536
        Me.edEt_altriprev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_altriprev.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_speacc
        '
        Me.edEt_speacc.EditValue = "0"
        Me.edEt_speacc.Location = New System.Drawing.Point(4, 3)
        Me.edEt_speacc.Name = "edEt_speacc"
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
        Me.edEt_speacc.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_ritenut
        '
        Me.edEt_ritenut.EditValue = "0"
        Me.edEt_ritenut.Enabled = False
        Me.edEt_ritenut.Location = New System.Drawing.Point(4, 243)
        Me.edEt_ritenut.Name = "edEt_ritenut"
        Me.edEt_ritenut.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_ritenut.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_ritenut.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_ritenut.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_ritenut.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_ritenut.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_ritenut.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_ritenut.Properties.MaxLength = 65536
        Me.edEt_ritenut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_ritenut.Size = New System.Drawing.Size(100, 20)
        '
        'edTotIva
        '
        Me.edTotIva.EditValue = "0"
        Me.edTotIva.Enabled = False
        Me.edTotIva.Location = New System.Drawing.Point(4, 171)
        Me.edTotIva.Name = "edTotIva"
        Me.edTotIva.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotIva.Properties.Appearance.Options.UseBackColor = True
        Me.edTotIva.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotIva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotIva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotIva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotIva.Properties.AutoHeight = False
        Me.edTotIva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotIva.Properties.MaxLength = 65536
        Me.edTotIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotIva.Size = New System.Drawing.Size(100, 20)
        '
        'edTotImponib
        '
        Me.edTotImponib.EditValue = "0"
        Me.edTotImponib.Enabled = False
        Me.edTotImponib.Location = New System.Drawing.Point(4, 147)
        Me.edTotImponib.Name = "edTotImponib"
        Me.edTotImponib.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotImponib.Properties.Appearance.Options.UseBackColor = True
        Me.edTotImponib.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotImponib.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotImponib.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotImponib.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotImponib.Properties.AutoHeight = False
        Me.edTotImponib.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotImponib.Properties.MaxLength = 65536
        Me.edTotImponib.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotImponib.Size = New System.Drawing.Size(100, 20)
        '
        'edTotale
        '
        Me.edTotale.EditValue = "0"
        Me.edTotale.Enabled = False
        Me.edTotale.Location = New System.Drawing.Point(4, 291)
        Me.edTotale.Name = "edTotale"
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
        Me.edTotale.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_resto
        '
        Me.edEt_resto.EditValue = "0"
        Me.edEt_resto.Enabled = False
        Me.edEt_resto.Location = New System.Drawing.Point(4, 363)
        Me.edEt_resto.Name = "edEt_resto"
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
        Me.edEt_resto.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_totdoc
        '
        Me.edEt_totdoc.EditValue = "0"
        Me.edEt_totdoc.Enabled = False
        Me.edEt_totdoc.Location = New System.Drawing.Point(4, 195)
        Me.edEt_totdoc.Name = "edEt_totdoc"
        Me.edEt_totdoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totdoc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totdoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totdoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totdoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totdoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totdoc.Properties.AutoHeight = False
        Me.edEt_totdoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totdoc.Properties.MaxLength = 65536
        Me.edEt_totdoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totdoc.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_speimb
        '
        Me.edEt_speimb.EditValue = "0"
        Me.edEt_speimb.Location = New System.Drawing.Point(4, 27)
        Me.edEt_speimb.Name = "edEt_speimb"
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
        Me.edEt_speimb.Size = New System.Drawing.Size(100, 20)
        '
        'edResiduo
        '
        Me.edResiduo.EditValue = "0"
        Me.edResiduo.Enabled = False
        Me.edResiduo.Location = New System.Drawing.Point(4, 411)
        Me.edResiduo.Name = "edResiduo"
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
        Me.edResiduo.Size = New System.Drawing.Size(100, 20)
        '
        'edTotSpese
        '
        Me.edTotSpese.EditValue = "0"
        Me.edTotSpese.Enabled = False
        Me.edTotSpese.Location = New System.Drawing.Point(4, 123)
        Me.edTotSpese.Name = "edTotSpese"
        Me.edTotSpese.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotSpese.Properties.Appearance.Options.UseBackColor = True
        Me.edTotSpese.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotSpese.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotSpese.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotSpese.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotSpese.Properties.AutoHeight = False
        Me.edTotSpese.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotSpese.Properties.MaxLength = 65536
        Me.edTotSpese.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotSpese.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_speinc
        '
        Me.edEt_speinc.EditValue = "0"
        Me.edEt_speinc.Enabled = False
        Me.edEt_speinc.Location = New System.Drawing.Point(4, 51)
        Me.edEt_speinc.Name = "edEt_speinc"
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
        Me.edEt_speinc.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_abbuono
        '
        Me.edEt_abbuono.EditValue = "0"
        Me.edEt_abbuono.Location = New System.Drawing.Point(4, 387)
        Me.edEt_abbuono.Name = "edEt_abbuono"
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
        Me.edEt_abbuono.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_totomag
        '
        Me.edEt_totomag.EditValue = "0"
        Me.edEt_totomag.Enabled = False
        Me.edEt_totomag.Location = New System.Drawing.Point(4, 219)
        Me.edEt_totomag.Name = "edEt_totomag"
        Me.edEt_totomag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totomag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totomag.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totomag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totomag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totomag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totomag.Properties.AutoHeight = False
        Me.edEt_totomag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totomag.Properties.MaxLength = 65536
        Me.edEt_totomag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totomag.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_bolli
        '
        Me.edEt_bolli.EditValue = "0"
        Me.edEt_bolli.Enabled = False
        Me.edEt_bolli.Location = New System.Drawing.Point(4, 75)
        Me.edEt_bolli.Name = "edEt_bolli"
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
        Me.edEt_bolli.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_pagato
        '
        Me.edEt_pagato.EditValue = "0"
        Me.edEt_pagato.Location = New System.Drawing.Point(4, 315)
        Me.edEt_pagato.Name = "edEt_pagato"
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
        Me.edEt_pagato.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_totmerce
        '
        Me.edEt_totmerce.EditValue = "0"
        Me.edEt_totmerce.Enabled = False
        Me.edEt_totmerce.Location = New System.Drawing.Point(4, 99)
        Me.edEt_totmerce.Name = "edEt_totmerce"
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
        Me.edEt_totmerce.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_pagato2
        '
        Me.edEt_pagato2.EditValue = "0"
        Me.edEt_pagato2.Enabled = False
        Me.edEt_pagato2.Location = New System.Drawing.Point(4, 339)
        Me.edEt_pagato2.Name = "edEt_pagato2"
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
        Me.edEt_pagato2.Size = New System.Drawing.Size(100, 20)
        '
        'pnTotValuta
        '
        Me.pnTotValuta.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTotValuta.Controls.Add(Me.edEt_speaccv)
        Me.pnTotValuta.Controls.Add(Me.edEt_speimbv)
        Me.pnTotValuta.Controls.Add(Me.edEt_speincv)
        Me.pnTotValuta.Controls.Add(Me.edTotalev)
        Me.pnTotValuta.Controls.Add(Me.edEt_pagatov)
        Me.pnTotValuta.Controls.Add(Me.edEt_totdocv)
        Me.pnTotValuta.Controls.Add(Me.edResiduov)
        Me.pnTotValuta.Controls.Add(Me.edEt_totomagv)
        Me.pnTotValuta.Controls.Add(Me.edEt_abbuonov)
        Me.pnTotValuta.Controls.Add(Me.edEt_bolliv)
        Me.pnTotValuta.Controls.Add(Me.edTotIvav)
        Me.pnTotValuta.Controls.Add(Me.edEt_totmercev)
        Me.pnTotValuta.Controls.Add(Me.edTotSpesev)
        Me.pnTotValuta.Controls.Add(Me.edTotImponibv)
        Me.pnTotValuta.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnTotValuta.Location = New System.Drawing.Point(114, 23)
        Me.pnTotValuta.Name = "pnTotValuta"
        Me.pnTotValuta.Size = New System.Drawing.Size(108, 431)
        '
        'edEt_speaccv
        '
        Me.edEt_speaccv.EditValue = "0"
        Me.edEt_speaccv.Location = New System.Drawing.Point(4, 3)
        Me.edEt_speaccv.Name = "edEt_speaccv"
        Me.edEt_speaccv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speaccv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speaccv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speaccv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speaccv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speaccv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speaccv.Properties.AutoHeight = False
        Me.edEt_speaccv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speaccv.Properties.MaxLength = 65536
        Me.edEt_speaccv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speaccv.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_speimbv
        '
        Me.edEt_speimbv.EditValue = "0"
        Me.edEt_speimbv.Location = New System.Drawing.Point(4, 27)
        Me.edEt_speimbv.Name = "edEt_speimbv"
        Me.edEt_speimbv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speimbv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speimbv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speimbv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speimbv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speimbv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speimbv.Properties.AutoHeight = False
        Me.edEt_speimbv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speimbv.Properties.MaxLength = 65536
        Me.edEt_speimbv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speimbv.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_speincv
        '
        Me.edEt_speincv.EditValue = "0"
        Me.edEt_speincv.Enabled = False
        Me.edEt_speincv.Location = New System.Drawing.Point(4, 51)
        Me.edEt_speincv.Name = "edEt_speincv"
        Me.edEt_speincv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speincv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speincv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speincv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speincv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speincv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speincv.Properties.AutoHeight = False
        Me.edEt_speincv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speincv.Properties.MaxLength = 65536
        Me.edEt_speincv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speincv.Size = New System.Drawing.Size(100, 20)
        '
        'edTotalev
        '
        Me.edTotalev.EditValue = "0"
        Me.edTotalev.Enabled = False
        Me.edTotalev.Location = New System.Drawing.Point(4, 291)
        Me.edTotalev.Name = "edTotalev"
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
        Me.edTotalev.Size = New System.Drawing.Size(100, 20)
        '
        'edEt_pagatov
        '
        Me.edEt_pagatov.EditValue = "0"
        Me.edEt_pagatov.Location = New System.Drawing.Point(4, 315)
        Me.edEt_pagatov.Name = "edEt_pagatov"
        Me.edEt_pagatov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pagatov.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_pagatov.Properties.Appearance.Options.UseTextOptions = True
    End Sub
End Class
