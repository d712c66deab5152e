Partial Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart16()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL))
		CType(edEt_pagatov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		CType(edEt_pagatov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edEt_pagatov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edEt_pagatov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edEt_pagatov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edEt_pagatov.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edEt_pagatov.RightToLeft = System.Windows.Forms.RightToLeft.No
		edEt_pagatov.Size = New System.Drawing.Size(100, 20)
		edEt_totdocv.EditValue = "0"
		edEt_totdocv.Enabled = False
		edEt_totdocv.Location = New System.Drawing.Point(4, 195)
		edEt_totdocv.Name = "edEt_totdocv"
		CType(edEt_totdocv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(edEt_totdocv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(edEt_totdocv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
		CType(edEt_totdocv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		CType(edEt_totdocv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edEt_totdocv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edEt_totdocv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edEt_totdocv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edEt_totdocv.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edEt_totdocv.RightToLeft = System.Windows.Forms.RightToLeft.No
		edEt_totdocv.Size = New System.Drawing.Size(100, 20)
		edResiduov.EditValue = "0"
		edResiduov.Enabled = False
		edResiduov.Location = New System.Drawing.Point(4, 411)
		edResiduov.Name = "edResiduov"
		CType(edResiduov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(edResiduov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(edResiduov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
		CType(edResiduov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		CType(edResiduov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edResiduov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edResiduov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edResiduov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edResiduov.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edResiduov.RightToLeft = System.Windows.Forms.RightToLeft.No
		edResiduov.Size = New System.Drawing.Size(100, 20)
		edEt_totomagv.EditValue = "0"
		edEt_totomagv.Enabled = False
		edEt_totomagv.Location = New System.Drawing.Point(4, 219)
		edEt_totomagv.Name = "edEt_totomagv"
		CType(edEt_totomagv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(edEt_totomagv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(edEt_totomagv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
		CType(edEt_totomagv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		CType(edEt_totomagv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edEt_totomagv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edEt_totomagv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edEt_totomagv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edEt_totomagv.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edEt_totomagv.RightToLeft = System.Windows.Forms.RightToLeft.No
		edEt_totomagv.Size = New System.Drawing.Size(100, 20)
		edEt_abbuonov.EditValue = "0"
		edEt_abbuonov.Location = New System.Drawing.Point(4, 387)
		edEt_abbuonov.Name = "edEt_abbuonov"
		CType(edEt_abbuonov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(edEt_abbuonov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(edEt_abbuonov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
		CType(edEt_abbuonov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		CType(edEt_abbuonov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edEt_abbuonov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edEt_abbuonov.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edEt_abbuonov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edEt_abbuonov.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edEt_abbuonov.RightToLeft = System.Windows.Forms.RightToLeft.No
		edEt_abbuonov.Size = New System.Drawing.Size(100, 20)
		edEt_bolliv.EditValue = "0"
		edEt_bolliv.Enabled = False
		edEt_bolliv.Location = New System.Drawing.Point(4, 75)
		edEt_bolliv.Name = "edEt_bolliv"
		CType(edEt_bolliv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(edEt_bolliv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(edEt_bolliv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
		CType(edEt_bolliv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		CType(edEt_bolliv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edEt_bolliv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edEt_bolliv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edEt_bolliv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edEt_bolliv.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edEt_bolliv.RightToLeft = System.Windows.Forms.RightToLeft.No
		edEt_bolliv.Size = New System.Drawing.Size(100, 20)
		edTotIvav.EditValue = "0"
		edTotIvav.Enabled = False
		edTotIvav.Location = New System.Drawing.Point(4, 171)
		edTotIvav.Name = "edTotIvav"
		CType(edTotIvav.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(edTotIvav.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(edTotIvav.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
		CType(edTotIvav.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		CType(edTotIvav.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edTotIvav.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edTotIvav.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edTotIvav.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edTotIvav.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edTotIvav.RightToLeft = System.Windows.Forms.RightToLeft.No
		edTotIvav.Size = New System.Drawing.Size(100, 20)
		edEt_totmercev.EditValue = "0"
		edEt_totmercev.Enabled = False
		edEt_totmercev.Location = New System.Drawing.Point(4, 99)
		edEt_totmercev.Name = "edEt_totmercev"
		CType(edEt_totmercev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(edEt_totmercev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(edEt_totmercev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
		CType(edEt_totmercev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		CType(edEt_totmercev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edEt_totmercev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edEt_totmercev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edEt_totmercev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edEt_totmercev.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edEt_totmercev.RightToLeft = System.Windows.Forms.RightToLeft.No
		edEt_totmercev.Size = New System.Drawing.Size(100, 20)
		edTotSpesev.EditValue = "0"
		edTotSpesev.Enabled = False
		edTotSpesev.Location = New System.Drawing.Point(4, 123)
		edTotSpesev.Name = "edTotSpesev"
		CType(edTotSpesev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(edTotSpesev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(edTotSpesev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
		CType(edTotSpesev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		CType(edTotSpesev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edTotSpesev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edTotSpesev.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edTotSpesev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edTotSpesev.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edTotSpesev.RightToLeft = System.Windows.Forms.RightToLeft.No
		edTotSpesev.Size = New System.Drawing.Size(100, 20)
		edTotImponibv.EditValue = "0"
		edTotImponibv.Enabled = False
		edTotImponibv.Location = New System.Drawing.Point(4, 147)
		edTotImponibv.Name = "edTotImponibv"
		CType(edTotImponibv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(edTotImponibv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(edTotImponibv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
		CType(edTotImponibv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		CType(edTotImponibv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edTotImponibv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edTotImponibv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edTotImponibv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edTotImponibv.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edTotImponibv.RightToLeft = System.Windows.Forms.RightToLeft.No
		edTotImponibv.Size = New System.Drawing.Size(100, 20)
		pnTotCaption.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		pnTotCaption.Controls.Add(Me.lbEt_altriprev)
		pnTotCaption.Controls.Add(Me.lbTrasporto)
		pnTotCaption.Controls.Add(Me.ckEt_flboll)
		pnTotCaption.Controls.Add(Me.lbEt_ritenut)
		pnTotCaption.Controls.Add(Me.lbImposta)
		pnTotCaption.Controls.Add(Me.ckEt_flspinc)
		pnTotCaption.Controls.Add(Me.lbResto)
		pnTotCaption.Controls.Add(Me.lbDocumento)
		pnTotCaption.Controls.Add(Me.lbTotale)
		pnTotCaption.Controls.Add(Me.lbImponibile)
		pnTotCaption.Controls.Add(Me.lbOmaggi)
		pnTotCaption.Controls.Add(Me.lbImballo)
		pnTotCaption.Controls.Add(Me.lbIncassato)
		pnTotCaption.Controls.Add(Me.lbSpese)
		pnTotCaption.Controls.Add(Me.lbEt_pagato2)
		pnTotCaption.Controls.Add(Me.lbNetto)
		pnTotCaption.Controls.Add(Me.lbRimanenza)
		pnTotCaption.Controls.Add(Me.lbAbbuono)
		pnTotCaption.Dock = System.Windows.Forms.DockStyle.Left
		pnTotCaption.Location = New System.Drawing.Point(2, 23)
		pnTotCaption.Name = "pnTotCaption"
		pnTotCaption.Size = New System.Drawing.Size(112, 431)
		lbEt_altriprev.BackColor = System.Drawing.Color.Transparent
		lbEt_altriprev.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		lbEt_altriprev.Location = New System.Drawing.Point(4, 267)
		lbEt_altriprev.Name = "lbEt_altriprev"
		lbEt_altriprev.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbEt_altriprev.Size = New System.Drawing.Size(104, 20)
		lbEt_altriprev.Text = "Enasarco/altri prev"
		lbEt_altriprev.UseMnemonic = False
		lbTrasporto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbTrasporto.BackColor = System.Drawing.Color.Transparent
		lbTrasporto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		lbTrasporto.Location = New System.Drawing.Point(4, 3)
		lbTrasporto.Name = "lbTrasporto"
		lbTrasporto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbTrasporto.Size = New System.Drawing.Size(104, 20)
		lbTrasporto.Text = "Trasporto"
		lbTrasporto.UseMnemonic = False
		ckEt_flboll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		ckEt_flboll.Location = New System.Drawing.Point(4, 75)
		ckEt_flboll.Name = "ckEt_flboll"
		ckEt_flboll.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.Flat
		CType(ckEt_flboll.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.Transparent
		CType(ckEt_flboll.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(ckEt_flboll.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		ckEt_flboll.Properties.Caption = "Bolli"
		ckEt_flboll.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
		ckEt_flboll.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_flboll.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
		ckEt_flboll.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_flboll.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
		ckEt_flboll.Size = New System.Drawing.Size(104, 20)
		lbEt_ritenut.BackColor = System.Drawing.Color.Transparent
		lbEt_ritenut.Location = New System.Drawing.Point(4, 243)
		lbEt_ritenut.Name = "lbEt_ritenut"
		lbEt_ritenut.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbEt_ritenut.Size = New System.Drawing.Size(104, 20)
		lbEt_ritenut.Text = "Ritenuta fiscale"
		lbEt_ritenut.UseMnemonic = False
		lbImposta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbImposta.BackColor = System.Drawing.Color.Transparent
		lbImposta.Location = New System.Drawing.Point(4, 171)
		lbImposta.Name = "lbImposta"
		lbImposta.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbImposta.Size = New System.Drawing.Size(104, 20)
		lbImposta.Text = "Imposta"
		lbImposta.UseMnemonic = False
		ckEt_flspinc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		ckEt_flspinc.Location = New System.Drawing.Point(4, 51)
		ckEt_flspinc.Name = "ckEt_flspinc"
		ckEt_flspinc.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.Flat
		CType(ckEt_flspinc.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.Transparent
		CType(ckEt_flspinc.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(ckEt_flspinc.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		ckEt_flspinc.Properties.Caption = "Incasso"
		ckEt_flspinc.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
		ckEt_flspinc.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_flspinc.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
		ckEt_flspinc.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_flspinc.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
		ckEt_flspinc.Size = New System.Drawing.Size(104, 20)
		lbResto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbResto.BackColor = System.Drawing.Color.Transparent
		lbResto.Location = New System.Drawing.Point(4, 363)
		lbResto.Name = "lbResto"
		lbResto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbResto.Size = New System.Drawing.Size(104, 20)
		lbResto.Text = "Resto"
		lbResto.UseMnemonic = False
		lbDocumento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbDocumento.BackColor = System.Drawing.Color.Transparent
		lbDocumento.Location = New System.Drawing.Point(4, 195)
		lbDocumento.Name = "lbDocumento"
		lbDocumento.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbDocumento.Size = New System.Drawing.Size(104, 20)
		lbDocumento.Text = "Documento"
		lbDocumento.UseMnemonic = False
		lbTotale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbTotale.BackColor = System.Drawing.Color.Transparent
		lbTotale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		lbTotale.Location = New System.Drawing.Point(4, 291)
		lbTotale.Name = "lbTotale"
		lbTotale.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbTotale.Size = New System.Drawing.Size(104, 20)
		lbTotale.Text = "Totale"
		lbTotale.UseMnemonic = False
		lbImponibile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbImponibile.BackColor = System.Drawing.Color.Transparent
		lbImponibile.Location = New System.Drawing.Point(4, 147)
		lbImponibile.Name = "lbImponibile"
		lbImponibile.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbImponibile.Size = New System.Drawing.Size(104, 20)
		lbImponibile.Text = "Imponibile"
		lbImponibile.UseMnemonic = False
		lbOmaggi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbOmaggi.BackColor = System.Drawing.Color.Transparent
		lbOmaggi.Location = New System.Drawing.Point(4, 219)
		lbOmaggi.Name = "lbOmaggi"
		lbOmaggi.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbOmaggi.Size = New System.Drawing.Size(104, 20)
		lbOmaggi.Text = "Omaggi"
		lbOmaggi.UseMnemonic = False
		lbImballo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbImballo.BackColor = System.Drawing.Color.Transparent
		lbImballo.Location = New System.Drawing.Point(4, 27)
		lbImballo.Name = "lbImballo"
		lbImballo.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbImballo.Size = New System.Drawing.Size(104, 20)
		lbImballo.Text = "Imballo"
		lbImballo.UseMnemonic = False
		lbIncassato.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbIncassato.BackColor = System.Drawing.Color.Transparent
		lbIncassato.Location = New System.Drawing.Point(4, 315)
		lbIncassato.Name = "lbIncassato"
		lbIncassato.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbIncassato.Size = New System.Drawing.Size(104, 20)
		lbIncassato.Text = "Incassato"
		lbIncassato.UseMnemonic = False
		lbSpese.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbSpese.BackColor = System.Drawing.Color.Transparent
		lbSpese.Location = New System.Drawing.Point(4, 123)
		lbSpese.Name = "lbSpese"
		lbSpese.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbSpese.Size = New System.Drawing.Size(104, 20)
		lbSpese.Text = "Totale spese"
		lbSpese.UseMnemonic = False
		lbEt_pagato2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbEt_pagato2.BackColor = System.Drawing.Color.Transparent
		lbEt_pagato2.Location = New System.Drawing.Point(4, 339)
		lbEt_pagato2.Name = "lbEt_pagato2"
		lbEt_pagato2.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbEt_pagato2.Size = New System.Drawing.Size(104, 20)
		lbEt_pagato2.Text = "Inc. contanti"
		lbEt_pagato2.UseMnemonic = False
		lbNetto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbNetto.BackColor = System.Drawing.Color.Transparent
		lbNetto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		lbNetto.Location = New System.Drawing.Point(4, 99)
		lbNetto.Name = "lbNetto"
		lbNetto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbNetto.Size = New System.Drawing.Size(104, 20)
		lbNetto.Text = "Netto"
		lbNetto.UseMnemonic = False
		lbRimanenza.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbRimanenza.BackColor = System.Drawing.Color.Transparent
		lbRimanenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		lbRimanenza.Location = New System.Drawing.Point(4, 411)
		lbRimanenza.Name = "lbRimanenza"
		lbRimanenza.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbRimanenza.Size = New System.Drawing.Size(104, 20)
		lbRimanenza.Text = "Rimanenza"
		lbRimanenza.UseMnemonic = False
		lbAbbuono.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		lbAbbuono.BackColor = System.Drawing.Color.Transparent
		lbAbbuono.Location = New System.Drawing.Point(4, 387)
		lbAbbuono.Name = "lbAbbuono"
		lbAbbuono.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbAbbuono.Size = New System.Drawing.Size(104, 20)
		lbAbbuono.Text = "Abbuono"
		lbAbbuono.UseMnemonic = False
		fmPiede2.AllowDrop = True
		fmPiede2.Appearance.BackColor = System.Drawing.Color.Transparent
		fmPiede2.Appearance.Options.UseBackColor = True
		fmPiede2.Controls.Add(Me.edEt_totColliPicking)
		fmPiede2.Controls.Add(Me.lbEt_totColliPicking)
		fmPiede2.Controls.Add(Me.cbEt_przstp)
		fmPiede2.Controls.Add(Me.cbEt_tipoprzstp)
		fmPiede2.Controls.Add(Me.lbEt_przstp)
		fmPiede2.Controls.Add(Me.lbXx_totquant)
		fmPiede2.Controls.Add(Me.edEt_caustra)
		fmPiede2.Controls.Add(Me.lbEt_acuradi)
		fmPiede2.Controls.Add(Me.lbEt_caustra)
		fmPiede2.Controls.Add(Me.edEt_aspetto)
		fmPiede2.Controls.Add(Me.lbXx_caustra)
		fmPiede2.Controls.Add(Me.edEt_pesonetto)
		fmPiede2.Controls.Add(Me.lbEt_codaspe)
		fmPiede2.Controls.Add(Me.lbPesoNetto)
		fmPiede2.Controls.Add(Me.edEt_codaspe)
		fmPiede2.Controls.Add(Me.edEt_peso)
		fmPiede2.Controls.Add(Me.lbEt_coddest2)
		fmPiede2.Controls.Add(Me.edEt_totcoll)
		fmPiede2.Controls.Add(Me.edEt_coddest2)
		fmPiede2.Controls.Add(Me.lbEt_totcoll)
		fmPiede2.Controls.Add(Me.lbXx_coddest2)
		fmPiede2.Controls.Add(Me.lbXx_porto)
		fmPiede2.Controls.Add(Me.lbEt_vettor2)
		fmPiede2.Controls.Add(Me.edEt_porto)
		fmPiede2.Controls.Add(Me.edEt_vettor2)
		fmPiede2.Controls.Add(Me.lbEt_porto)
		fmPiede2.Controls.Add(Me.lbXx_vettor2)
		fmPiede2.Controls.Add(Me.cbEt_acuradi)
		fmPiede2.Location = New System.Drawing.Point(4, 468)
		fmPiede2.Margin = New System.Windows.Forms.Padding(4)
		fmPiede2.Name = "fmPiede2"
		fmPiede2.Size = New System.Drawing.Size(456, 456)
		fmPiede2.Text = "TRASPORTO/VARIE"
		fmPiede2.Tile = True
		fmPiede2.TileIndex = 1
		edEt_totColliPicking.EditValue = "0"
		edEt_totColliPicking.Location = New System.Drawing.Point(116, 240)
		edEt_totColliPicking.Name = "edEt_totColliPicking"
		CType(edEt_totColliPicking.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
		CType(edEt_totColliPicking.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		CType(edEt_totColliPicking.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edEt_totColliPicking.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edEt_totColliPicking.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edEt_totColliPicking.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edEt_totColliPicking.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edEt_totColliPicking.RightToLeft = System.Windows.Forms.RightToLeft.No
		edEt_totColliPicking.Size = New System.Drawing.Size(84, 20)
		lbEt_totColliPicking.AutoEllipsis = True
		lbEt_totColliPicking.BackColor = System.Drawing.Color.Transparent
		lbEt_totColliPicking.Location = New System.Drawing.Point(4, 240)
		lbEt_totColliPicking.Name = "lbEt_totColliPicking"
		lbEt_totColliPicking.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
		lbEt_totColliPicking.Size = New System.Drawing.Size(108, 20)
		lbEt_totColliPicking.Text = "Tot. Colli Pick."
		lbEt_totColliPicking.UseMnemonic = False
		cbEt_przstp.Location = New System.Drawing.Point(204, 216)
		cbEt_przstp.Margin = New System.Windows.Forms.Padding(2)
		cbEt_przstp.Name = "cbEt_przstp"
		CType(cbEt_przstp.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(cbEt_przstp.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(cbEt_przstp.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		CType(cbEt_przstp.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		cbEt_przstp.Properties.DropDownRows = 30
		CType(cbEt_przstp.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
		cbEt_przstp.Size = New System.Drawing.Size(248, 20)
		cbEt_tipoprzstp.Location = New System.Drawing.Point(116, 216)
		cbEt_tipoprzstp.Margin = New System.Windows.Forms.Padding(2)
		cbEt_tipoprzstp.Name = "cbEt_tipoprzstp"
		CType(cbEt_tipoprzstp.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(cbEt_tipoprzstp.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(cbEt_tipoprzstp.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		CType(cbEt_tipoprzstp.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		cbEt_tipoprzstp.Properties.DropDownRows = 30
		CType(cbEt_tipoprzstp.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
		cbEt_tipoprzstp.Size = New System.Drawing.Size(84, 20)
		lbEt_przstp.BackColor = System.Drawing.Color.Transparent
		lbEt_przstp.Location = New System.Drawing.Point(4, 216)
		lbEt_przstp.Margin = New System.Windows.Forms.Padding(2)
		lbEt_przstp.Name = "lbEt_przstp"
		lbEt_przstp.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbEt_przstp.Size = New System.Drawing.Size(108, 20)
		lbEt_przstp.Text = "Stampa prezzo"
		lbEt_przstp.UseMnemonic = False
		lbXx_totquant.AutoEllipsis = True
		lbXx_totquant.BackColor = System.Drawing.Color.Transparent
		lbXx_totquant.Location = New System.Drawing.Point(204, 168)
		lbXx_totquant.Name = "lbXx_totquant"
		lbXx_totquant.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
		lbXx_totquant.Size = New System.Drawing.Size(248, 20)
		lbXx_totquant.UseMnemonic = False
		edEt_caustra.EditValue = "0"
		edEt_caustra.Location = New System.Drawing.Point(116, 24)
		edEt_caustra.Name = "edEt_caustra"
		CType(edEt_caustra.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(edEt_caustra.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(edEt_caustra.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
		CType(edEt_caustra.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		CType(edEt_caustra.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edEt_caustra.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edEt_caustra.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edEt_caustra.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edEt_caustra.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edEt_caustra.RightToLeft = System.Windows.Forms.RightToLeft.No
		edEt_caustra.Size = New System.Drawing.Size(84, 20)
		lbEt_acuradi.BackColor = System.Drawing.Color.Transparent
		lbEt_acuradi.Location = New System.Drawing.Point(4, 72)
		lbEt_acuradi.Name = "lbEt_acuradi"
		lbEt_acuradi.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbEt_acuradi.Size = New System.Drawing.Size(108, 20)
		lbEt_acuradi.Text = "Trasp. a cura del"
		lbEt_acuradi.UseMnemonic = False
		lbEt_caustra.BackColor = System.Drawing.Color.Transparent
		lbEt_caustra.Location = New System.Drawing.Point(4, 24)
		lbEt_caustra.Name = "lbEt_caustra"
		lbEt_caustra.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbEt_caustra.Size = New System.Drawing.Size(108, 20)
		lbEt_caustra.Text = "Causale"
		lbEt_caustra.UseMnemonic = False
		edEt_aspetto.EditValue = ""
		edEt_aspetto.Location = New System.Drawing.Point(204, 48)
		edEt_aspetto.Name = "edEt_aspetto"
		CType(edEt_aspetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(edEt_aspetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(edEt_aspetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edEt_aspetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edEt_aspetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edEt_aspetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edEt_aspetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edEt_aspetto.RightToLeft = System.Windows.Forms.RightToLeft.No
		edEt_aspetto.Size = New System.Drawing.Size(248, 20)
		lbXx_caustra.AutoEllipsis = True
		lbXx_caustra.BackColor = System.Drawing.Color.Transparent
		lbXx_caustra.Location = New System.Drawing.Point(204, 24)
		lbXx_caustra.Name = "lbXx_caustra"
		lbXx_caustra.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
		lbXx_caustra.Size = New System.Drawing.Size(248, 20)
		lbXx_caustra.UseMnemonic = False
		edEt_pesonetto.EditValue = "0"
		edEt_pesonetto.Location = New System.Drawing.Point(116, 192)
		edEt_pesonetto.Name = "edEt_pesonetto"
		CType(edEt_pesonetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
		CType(edEt_pesonetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
		CType(edEt_pesonetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
		CType(edEt_pesonetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		CType(edEt_pesonetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		CType(edEt_pesonetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
		CType(edEt_pesonetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
		edEt_pesonetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		CType(edEt_pesonetto.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
		edEt_pesonetto.RightToLeft = System.Windows.Forms.RightToLeft.No
		edEt_pesonetto.Size = New System.Drawing.Size(84, 20)
		lbEt_codaspe.BackColor = System.Drawing.Color.Transparent
		lbEt_codaspe.Location = New System.Drawing.Point(4, 48)
		lbEt_codaspe.Name = "lbEt_codaspe"
		lbEt_codaspe.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbEt_codaspe.Size = New System.Drawing.Size(108, 20)
		lbEt_codaspe.Text = "Aspetto dei beni"
		lbEt_codaspe.UseMnemonic = False
		lbPesoNetto.BackColor = System.Drawing.Color.Transparent
		lbPesoNetto.Location = New System.Drawing.Point(4, 192)
		lbPesoNetto.Name = "lbPesoNetto"
		lbPesoNetto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
		lbPesoNetto.Size = New System.Drawing.Size(108, 20)
		lbPesoNetto.Text = "Peso netto / lordo"
		lbPesoNetto.UseMnemonic = False
		edEt_codaspe.EditValue = "0"
		edEt_codaspe.Location = New System.Drawing.Point(116, 48)
		edEt_codaspe.Name = "edEt_codaspe"
		CType(edEt_codaspe.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
	End Sub
End Class
