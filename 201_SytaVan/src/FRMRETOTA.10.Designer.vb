Partial Class FRMRETOTA
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Private Sub InitializeComponentPart9()
        '
        'ckEt_flspinc
        '
        Me.ckEt_flspinc.NTSCheckValue = "S"
        Me.ckEt_flspinc.NTSUnCheckValue = "N"
        Me.ckEt_flspinc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flspinc.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flspinc.Properties.AutoHeight = False
        Me.ckEt_flspinc.Properties.Caption = "Add. sp. &Incasso"
        Me.ckEt_flspinc.Size = New System.Drawing.Size(109, 26)
        Me.ckEt_flspinc.TabIndex = 118
        '
        'lbEt_porto
        '
        Me.lbEt_porto.AutoSize = True
        Me.lbEt_porto.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_porto.Location = New System.Drawing.Point(6, 65)
        Me.lbEt_porto.Name = "lbEt_porto"
        Me.lbEt_porto.NTSDbField = ""
        Me.lbEt_porto.Size = New System.Drawing.Size(33, 13)
        Me.lbEt_porto.TabIndex = 71
        Me.lbEt_porto.Text = "Porto"
        Me.lbEt_porto.Tooltip = ""
        Me.lbEt_porto.UseMnemonic = False
        '
        'lbXx_porto
        '
        Me.lbXx_porto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_porto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_porto.Location = New System.Drawing.Point(146, 60)
        Me.lbXx_porto.Name = "lbXx_porto"
        Me.lbXx_porto.NTSDbField = ""
        Me.lbXx_porto.Size = New System.Drawing.Size(291, 24)
        Me.lbXx_porto.TabIndex = 73
        Me.lbXx_porto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_porto.Tooltip = ""
        Me.lbXx_porto.UseMnemonic = False
        '
        'edEt_porto
        '
        Me.edEt_porto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_porto.EditValue = ""
        Me.edEt_porto.Location = New System.Drawing.Point(94, 60)
        Me.edEt_porto.Name = "edEt_porto"
        Me.edEt_porto.NTSDbField = ""
        Me.edEt_porto.NTSForzaVisZoom = False
        Me.edEt_porto.NTSOldValue = ""
        Me.edEt_porto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_porto.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_porto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_porto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_porto.Properties.AutoHeight = False
        Me.edEt_porto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_porto.Properties.MaxLength = 65536
        Me.edEt_porto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_porto.Size = New System.Drawing.Size(50, 24)
        Me.edEt_porto.TabIndex = 72
        '
        'tpNote
        '
        Me.tpNote.AllowDrop = True
        Me.tpNote.Controls.Add(Me.pnNote)
        Me.tpNote.Enable = True
        Me.tpNote.Name = "tpNote"
        Me.tpNote.Size = New System.Drawing.Size(725, 417)
        Me.tpNote.Text = "Note documento"
        '
        'pnNote
        '
        Me.pnNote.AllowDrop = True
        Me.pnNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnNote.Appearance.Options.UseBackColor = True
        Me.pnNote.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnNote.Controls.Add(Me.edEt_note)
        Me.pnNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnNote.Location = New System.Drawing.Point(0, 0)
        Me.pnNote.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnNote.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnNote.Name = "pnNote"
        Me.pnNote.NTSActiveTrasparency = True
        Me.pnNote.Size = New System.Drawing.Size(725, 417)
        Me.pnNote.TabIndex = 0
        Me.pnNote.Text = "NtsPanel1"
        '
        'edEt_note
        '
        Me.edEt_note.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edEt_note.Location = New System.Drawing.Point(0, 0)
        Me.edEt_note.Name = "edEt_note"
        Me.edEt_note.NTSDbField = ""
        Me.edEt_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_note.Size = New System.Drawing.Size(725, 417)
        Me.edEt_note.TabIndex = 1
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.lbEt_scont2)
        Me.pnTop.Controls.Add(Me.lbSpese)
        Me.pnTop.Controls.Add(Me.edEt_scont2)
        Me.pnTop.Controls.Add(Me.edXx_totspese)
        Me.pnTop.Controls.Add(Me.edEt_scont1)
        Me.pnTop.Controls.Add(Me.lbSconto)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTop.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(734, 0)
        Me.pnTop.TabIndex = 0
        Me.pnTop.Text = "NtsPanel1"
        '
        'lbEt_scont2
        '
        Me.lbEt_scont2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbEt_scont2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_scont2.Location = New System.Drawing.Point(540, 107)
        Me.lbEt_scont2.Name = "lbEt_scont2"
        Me.lbEt_scont2.NTSDbField = ""
        Me.lbEt_scont2.Size = New System.Drawing.Size(127, 13)
        Me.lbEt_scont2.TabIndex = 118
        Me.lbEt_scont2.Text = "Sconto 2"
        Me.lbEt_scont2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbEt_scont2.Tooltip = ""
        Me.lbEt_scont2.UseMnemonic = False
        Me.lbEt_scont2.Visible = False
        '
        'lbSpese
        '
        Me.lbSpese.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbSpese.BackColor = System.Drawing.Color.Transparent
        Me.lbSpese.Location = New System.Drawing.Point(535, 13)
        Me.lbSpese.Name = "lbSpese"
        Me.lbSpese.NTSDbField = ""
        Me.lbSpese.Size = New System.Drawing.Size(127, 13)
        Me.lbSpese.TabIndex = 117
        Me.lbSpese.Text = "Spese"
        Me.lbSpese.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbSpese.Tooltip = ""
        Me.lbSpese.UseMnemonic = False
        Me.lbSpese.Visible = False
        '
        'edEt_scont2
        '
        Me.edEt_scont2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.edEt_scont2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scont2.EditValue = "0"
        Me.edEt_scont2.Location = New System.Drawing.Point(673, 97)
        Me.edEt_scont2.Name = "edEt_scont2"
        Me.edEt_scont2.NTSDbField = ""
        Me.edEt_scont2.NTSFormat = "0"
        Me.edEt_scont2.NTSForzaVisZoom = False
        Me.edEt_scont2.NTSOldValue = ""
        Me.edEt_scont2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scont2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edEt_scont2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scont2.Properties.Appearance.Options.UseFont = True
        Me.edEt_scont2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scont2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scont2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scont2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scont2.Properties.AutoHeight = False
        Me.edEt_scont2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_scont2.Properties.MaxLength = 65536
        Me.edEt_scont2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scont2.Size = New System.Drawing.Size(125, 30)
        Me.edEt_scont2.TabIndex = 119
        Me.edEt_scont2.Visible = False
        '
        'edXx_totspese
        '
        Me.edXx_totspese.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.edXx_totspese.Cursor = System.Windows.Forms.Cursors.Default
        Me.edXx_totspese.EditValue = "0"
        Me.edXx_totspese.Location = New System.Drawing.Point(668, 3)
        Me.edXx_totspese.Name = "edXx_totspese"
        Me.edXx_totspese.NTSDbField = ""
        Me.edXx_totspese.NTSFormat = "0"
        Me.edXx_totspese.NTSForzaVisZoom = False
        Me.edXx_totspese.NTSOldValue = ""
        Me.edXx_totspese.Properties.AllowFocused = False
        Me.edXx_totspese.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edXx_totspese.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edXx_totspese.Properties.Appearance.Options.UseBackColor = True
        Me.edXx_totspese.Properties.Appearance.Options.UseFont = True
        Me.edXx_totspese.Properties.Appearance.Options.UseTextOptions = True
        Me.edXx_totspese.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edXx_totspese.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edXx_totspese.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edXx_totspese.Properties.AutoHeight = False
        Me.edXx_totspese.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edXx_totspese.Properties.MaxLength = 65536
        Me.edXx_totspese.Properties.ReadOnly = True
        Me.edXx_totspese.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXx_totspese.Size = New System.Drawing.Size(125, 30)
        Me.edXx_totspese.TabIndex = 116
        Me.edXx_totspese.Visible = False
        '
        'edEt_scont1
        '
        Me.edEt_scont1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.edEt_scont1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scont1.EditValue = "0"
        Me.edEt_scont1.Location = New System.Drawing.Point(673, 63)
        Me.edEt_scont1.Name = "edEt_scont1"
        Me.edEt_scont1.NTSDbField = ""
        Me.edEt_scont1.NTSFormat = "0"
        Me.edEt_scont1.NTSForzaVisZoom = False
        Me.edEt_scont1.NTSOldValue = ""
        Me.edEt_scont1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scont1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edEt_scont1.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scont1.Properties.Appearance.Options.UseFont = True
        Me.edEt_scont1.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scont1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scont1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scont1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scont1.Properties.AutoHeight = False
        Me.edEt_scont1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_scont1.Properties.MaxLength = 65536
        Me.edEt_scont1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scont1.Size = New System.Drawing.Size(125, 30)
        Me.edEt_scont1.TabIndex = 103
        Me.edEt_scont1.Visible = False
        '
        'lbSconto
        '
        Me.lbSconto.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbSconto.BackColor = System.Drawing.Color.Transparent
        Me.lbSconto.Location = New System.Drawing.Point(540, 73)
        Me.lbSconto.Name = "lbSconto"
        Me.lbSconto.NTSDbField = ""
        Me.lbSconto.Size = New System.Drawing.Size(127, 13)
        Me.lbSconto.TabIndex = 102
        Me.lbSconto.Text = "Sconto"
        Me.lbSconto.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbSconto.Tooltip = ""
        Me.lbSconto.UseMnemonic = False
        Me.lbSconto.Visible = False
        '
        'lbGeneraAcconto
        '
        Me.lbGeneraAcconto.AutoSize = True
        Me.lbGeneraAcconto.Location = New System.Drawing.Point(9, 109)
        Me.lbGeneraAcconto.Name = "lbGeneraAcconto"
        Me.lbGeneraAcconto.Size = New System.Drawing.Size(144, 13)
        Me.lbGeneraAcconto.TabIndex = 120
        Me.lbGeneraAcconto.Text = "Genera acconto del valore di"
        '
        'edAccontoOrdine
        '
        Me.edAccontoOrdine.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAccontoOrdine.EditValue = "0"
        Me.edAccontoOrdine.Location = New System.Drawing.Point(160, 104)
        Me.edAccontoOrdine.Name = "edAccontoOrdine"
        Me.edAccontoOrdine.NTSDbField = ""
        Me.edAccontoOrdine.NTSFormat = "0"
        Me.edAccontoOrdine.NTSForzaVisZoom = False
        Me.edAccontoOrdine.NTSOldValue = ""
        Me.edAccontoOrdine.Properties.Appearance.Options.UseTextOptions = True
        Me.edAccontoOrdine.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAccontoOrdine.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAccontoOrdine.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAccontoOrdine.Properties.AutoHeight = False
        Me.edAccontoOrdine.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAccontoOrdine.Properties.MaxLength = 65536
        Me.edAccontoOrdine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAccontoOrdine.Size = New System.Drawing.Size(91, 24)
        Me.edAccontoOrdine.TabIndex = 123
        '
        'FRMRETOTA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(734, 447)
        Me.Controls.Add(Me.pnAll)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMRETOTA"
        Me.Text = "TOTALE DOCUMENTO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.tcPaga, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcPaga.ResumeLayout(False)
        Me.tpReso.ResumeLayout(False)
        CType(Me.pnPraticaReso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPraticaReso.ResumeLayout(False)
        CType(Me.pnResoDatiReso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnResoDatiReso.ResumeLayout(False)
        CType(Me.fmDatiReso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDatiReso.ResumeLayout(False)
        CType(Me.grResi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvResi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel2.ResumeLayout(False)
        Me.NtsPanel2.PerformLayout()
        CType(Me.fmResoStampe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmResoStampe.ResumeLayout(False)
        Me.fmResoStampe.PerformLayout()
        CType(Me.ckScontrinoStampatoReso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPrnScontrinoReso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPrnScreenReso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPrnDocReso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_imposta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_imponibile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_totpratica.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDatiResoBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDatiResoBottom.ResumeLayout(False)
        CType(Me.pnDatiResoTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDatiResoTop.ResumeLayout(False)
        Me.pnDatiResoTop.PerformLayout()
        CType(Me.edPr_progr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_datpratica.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnResoOperatore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnResoOperatore.ResumeLayout(False)
        Me.pnResoOperatore.PerformLayout()
        CType(Me.edResoOperat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnResoDatiClie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnResoDatiClie.ResumeLayout(False)
        CType(Me.fmDatiClienti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDatiClienti.ResumeLayout(False)
        Me.fmDatiClienti.PerformLayout()
        CType(Me.edPr_cap.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_fax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_email.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_telef.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_prov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_codfis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_cognome.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_nome.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_citta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_ragsoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_indir.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPr_pariva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTipoPratica, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTipoPratica.ResumeLayout(False)
        Me.pnTipoPratica.PerformLayout()
        CType(Me.opContanti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opBuono.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opTessera.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpTotali.ResumeLayout(False)
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        CType(Me.pnPrezzi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPrezzi.ResumeLayout(False)
        CType(Me.pnTotali, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTotali.ResumeLayout(False)
        Me.pnTotali.PerformLayout()
        CType(Me.ckUsaResto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_abbuono.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPercAbbuono.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgArrow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_scopag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_pagato2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_pagato2v.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_resto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXx_totiva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edxx_totimpon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_pagato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXx_dapagare.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTipoBf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTipoBf.ResumeLayout(False)
        Me.pnTipoBf.PerformLayout()
        CType(Me.edEt_tipobf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnOperat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnOperat.ResumeLayout(False)
        CType(Me.edOperat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTipoDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTipoDoc.ResumeLayout(False)
        Me.pnTipoDoc.PerformLayout()
        CType(Me.opBollaMov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opCorrispettivo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opDDT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opNotaAcc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opImpClie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opFattRicFis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opPreventivo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opFattura.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opRicFisc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTastiera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTastiera.ResumeLayout(False)
        Me.pnTastiera.PerformLayout()
        CType(Me.ckGenFattFigurativa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAcconto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottomDettDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottomDettDoc.ResumeLayout(False)
        CType(Me.fmStampe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmStampe.ResumeLayout(False)
        Me.fmStampe.PerformLayout()
        CType(Me.ckScontrinoStampato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPrnNoFisc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPrnScontrino.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPrnScreen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPrnDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpInfo.ResumeLayout(False)
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel1.ResumeLayout(False)
        CType(Me.fmTco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTco.ResumeLayout(False)
        Me.fmTco.PerformLayout()
        CType(Me.edEt_annotco.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codstag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInfo.ResumeLayout(False)
        Me.pnInfo.PerformLayout()
        CType(Me.ckPromoAbil.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEt_soloasa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmBanca, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmBanca.ResumeLayout(False)
        Me.fmBanca.PerformLayout()
        CType(Me.edEt_abi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codbanc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_cab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_banc2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_banc1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmCa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmCa.ResumeLayout(False)
        Me.fmCa.PerformLayout()
        CType(Me.edEt_codcli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_coddivi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_subcommeca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codcena.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_commeca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEt_flevas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEt_scorpo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_orpromo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datpromo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datcom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_magaz2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_listino.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_magaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_contfatt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_causale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_controp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codese.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codagen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpTrasporto.ResumeLayout(False)
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.pnTrasporto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTrasporto.ResumeLayout(False)
        Me.pnTrasporto.PerformLayout()
        CType(Me.edEt_codaspe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_oriniz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_pesonetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_peso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totcoll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckSovraccollo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPrzBoll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmIntrastat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmIntrastat.ResumeLayout(False)
        Me.fmIntrastat.PerformLayout()
        CType(Me.edEt_sez3rif.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_protrif.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_sezdogrif.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codrsta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codntra.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmStato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmAltriDati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmAltriDati.ResumeLayout(False)
        CType(Me.pnFillDettDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckXx_przbol.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEt_acuradi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_aspetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_dtiniz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datcons.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_vettor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_riferim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmSpese, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmSpese.ResumeLayout(False)
        Me.fmSpese.PerformLayout()
        CType(Me.edEt_speacc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_speimb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_speinc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_bolli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEt_flboll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEt_flspinc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_porto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpNote.ResumeLayout(False)
        CType(Me.pnNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnNote.ResumeLayout(False)
        CType(Me.edEt_note.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        CType(Me.edEt_scont2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXx_totspese.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_scont1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAccontoOrdine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
