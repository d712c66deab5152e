Partial Class FRMCRHLFL
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart5()

        'opMultiditta
        Me.opMultiditta.Name = "opMultiditta"
        Me.opMultiditta.NTSCheckValue = "S"
        Me.opMultiditta.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opMultiditta.Properties.Appearance.Options.UseBackColor = True
        Me.opMultiditta.Properties.AutoHeight = False
        Me.opMultiditta.Properties.Caption = "Multiditta"
        Me.opMultiditta.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opMultiditta.Size = New System.Drawing.Size(79, 19)
        Me.opMultiditta.TabIndex = 2
        'opCorrente
        Me.opCorrente.Cursor = System.Windows.Forms.Cursors.Default
        Me.opCorrente.EditValue = True
        Me.opCorrente.Location = New System.Drawing.Point(6, 23)
        Me.opCorrente.Name = "opCorrente"
        Me.opCorrente.NTSCheckValue = "S"
        Me.opCorrente.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opCorrente.Properties.Appearance.Options.UseBackColor = True
        Me.opCorrente.Properties.AutoHeight = False
        Me.opCorrente.Properties.Caption = "Corrente"
        Me.opCorrente.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opCorrente.Size = New System.Drawing.Size(65, 19)
        Me.opCorrente.TabIndex = 1
        'cmdCaricaFiltri
        Me.cmdCaricaFiltri.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCaricaFiltri.ImageText = ""
        Me.cmdCaricaFiltri.Location = New System.Drawing.Point(448, 105)
        Me.cmdCaricaFiltri.Name = "cmdCaricaFiltri"
        Me.cmdCaricaFiltri.NTSContextMenu = Nothing
        Me.cmdCaricaFiltri.Size = New System.Drawing.Size(158, 24)
        Me.cmdCaricaFiltri.TabIndex = 89
        Me.cmdCaricaFiltri.Text = "Carica ultimi filtri utilizzati"
        'lbCapogruppo
        Me.lbCapogruppo.AutoSize = True
        Me.lbCapogruppo.BackColor = System.Drawing.Color.Transparent
        Me.lbCapogruppo.Location = New System.Drawing.Point(209, 106)
        Me.lbCapogruppo.Name = "lbCapogruppo"
        Me.lbCapogruppo.NTSDbField = ""
        Me.lbCapogruppo.Size = New System.Drawing.Size(90, 13)
        Me.lbCapogruppo.TabIndex = 640
        Me.lbCapogruppo.Text = "Lead capogruppo"
        Me.lbCapogruppo.Tooltip = ""
        Me.lbCapogruppo.UseMnemonic = False
        'lbCampagna
        Me.lbCampagna.AutoSize = True
        Me.lbCampagna.BackColor = System.Drawing.Color.Transparent
        Me.lbCampagna.Location = New System.Drawing.Point(209, 129)
        Me.lbCampagna.Name = "lbCampagna"
        Me.lbCampagna.NTSDbField = ""
        Me.lbCampagna.Size = New System.Drawing.Size(58, 13)
        Me.lbCampagna.TabIndex = 640
        Me.lbCampagna.Text = "Campagna"
        Me.lbCampagna.Tooltip = ""
        Me.lbCampagna.UseMnemonic = False
        'lbLeadStatusComm
        Me.lbLeadStatusComm.AutoSize = True
        Me.lbLeadStatusComm.BackColor = System.Drawing.Color.Transparent
        Me.lbLeadStatusComm.Location = New System.Drawing.Point(209, 153)
        Me.lbLeadStatusComm.Name = "lbLeadStatusComm"
        Me.lbLeadStatusComm.NTSDbField = ""
        Me.lbLeadStatusComm.Size = New System.Drawing.Size(99, 13)
        Me.lbLeadStatusComm.TabIndex = 640
        Me.lbLeadStatusComm.Text = "Status commerciale"
        Me.lbLeadStatusComm.Tooltip = ""
        Me.lbLeadStatusComm.UseMnemonic = False
        'edLeadCapogruppo
        Me.edLeadCapogruppo.Location = New System.Drawing.Point(312, 102)
        Me.edLeadCapogruppo.Name = "edLeadCapogruppo"
        Me.edLeadCapogruppo.NTSDbField = ""
        Me.edLeadCapogruppo.NTSFormat = "0"
        Me.edLeadCapogruppo.NTSForzaVisZoom = False
        Me.edLeadCapogruppo.NTSOldValue = ""
        Me.edLeadCapogruppo.Properties.Appearance.Options.UseTextOptions = True
        Me.edLeadCapogruppo.Properties.Appearance.TextOptions.HAlignment = DevExpress.[Utils].HorzAlignment.Far
        Me.edLeadCapogruppo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLeadCapogruppo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLeadCapogruppo.Properties.AutoHeight = False
        Me.edLeadCapogruppo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLeadCapogruppo.Properties.MaxLength = 65536
        Me.edLeadCapogruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLeadCapogruppo.Size = New System.Drawing.Size(100, 20)
        Me.edLeadCapogruppo.TabIndex = 641
        Me.edLeadCapogruppo.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edLeadCapogruppo.TextInt = 0
        'edLeadCampagna
        Me.edLeadCampagna.Location = New System.Drawing.Point(312, 126)
        Me.edLeadCampagna.Name = "edLeadCampagna"
        Me.edLeadCampagna.NTSDbField = ""
        Me.edLeadCampagna.NTSFormat = "0"
        Me.edLeadCampagna.NTSForzaVisZoom = False
        Me.edLeadCampagna.NTSOldValue = ""
        Me.edLeadCampagna.Properties.Appearance.Options.UseTextOptions = True
        Me.edLeadCampagna.Properties.Appearance.TextOptions.HAlignment = DevExpress.[Utils].HorzAlignment.Far
        Me.edLeadCampagna.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLeadCampagna.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLeadCampagna.Properties.AutoHeight = False
        Me.edLeadCampagna.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLeadCampagna.Properties.MaxLength = 65536
        Me.edLeadCampagna.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLeadCampagna.Size = New System.Drawing.Size(100, 20)
        Me.edLeadCampagna.TabIndex = 641
        Me.edLeadCampagna.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edLeadCampagna.TextInt = 0
        'edLeadStatusComm
        Me.edLeadStatusComm.Location = New System.Drawing.Point(312, 150)
        Me.edLeadStatusComm.Name = "edLeadStatusComm"
        Me.edLeadStatusComm.NTSDbField = ""
        Me.edLeadStatusComm.NTSFormat = "0"
        Me.edLeadStatusComm.NTSForzaVisZoom = False
        Me.edLeadStatusComm.NTSOldValue = ""
        Me.edLeadStatusComm.Properties.Appearance.Options.UseTextOptions = True
        Me.edLeadStatusComm.Properties.Appearance.TextOptions.HAlignment = DevExpress.[Utils].HorzAlignment.Far
        Me.edLeadStatusComm.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLeadStatusComm.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLeadStatusComm.Properties.AutoHeight = False
        Me.edLeadStatusComm.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLeadStatusComm.Properties.MaxLength = 65536
        Me.edLeadStatusComm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLeadStatusComm.Size = New System.Drawing.Size(100, 20)
        Me.edLeadStatusComm.TabIndex = 641
        Me.edLeadStatusComm.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edLeadStatusComm.TextInt = 0
        'FRMCRHLFL
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(614, 340)
        Me.Controls.Add(Me.cmdCaricaFiltri)
        Me.Controls.Add(Me.fmSelezioneDitta)
        Me.Controls.Add(Me.cmdAzzeraFiltri)
        Me.Controls.Add(Me.tsFiltri)
        Me.Controls.Add(Me.ckOttimistico)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMCRHLFL"
        Me.Text = "FILTRI LEADS"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grFiltri1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvFiltri1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOttimistico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbLeadTipo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOppLead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCractOpportun.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsFiltri.ResumeLayout(False)
        Me.NtsTabPage6.ResumeLayout(False)
        CType(Me.pnPersone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPersone.ResumeLayout(False)
        Me.pnPersone.PerformLayout()
        CType(Me.edPersStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPersProv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPersCitta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPersCAP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPersFax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPersEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPersCellulare.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPersTelefono.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPersReparto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPersDivisione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPersSede.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPersCognome.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPersRuolo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPersNome.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage1.ResumeLayout(False)
        CType(Me.pnFiltri1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri1.ResumeLayout(False)
        Me.pnFiltri1.PerformLayout()
        CType(Me.edLeadInlavoraz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLeadContatto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLeadOpnome.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLeadProv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLeadCitta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLeadSiglaric.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLeadRagsoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbLeadPrivacy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbLeadInteressati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbLeadContattati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbLeadStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage3.ResumeLayout(False)
        CType(Me.pnFiltri2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri2.ResumeLayout(False)
        Me.pnFiltri2.PerformLayout()
        CType(Me.fmOppoStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmOppoStatus.ResumeLayout(False)
        Me.fmOppoStatus.PerformLayout()
        CType(Me.ckOppoStatusZ.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOppoStatusC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOppoStatusS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOppoStatusO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOppoStatusA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOppoStatusD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOppDataAcreaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOppDataDacreaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOppDataA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOppDataDa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOppOggetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOppArticolo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOppConcorrente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage4.ResumeLayout(False)
        CType(Me.pnFiltri3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri3.ResumeLayout(False)
        Me.pnFiltri3.PerformLayout()
        CType(Me.edCractCampagna.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbCractPartecipa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCractDtesecA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCractDtesecDa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCractTipatt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCractDtprevA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCractDtprevDa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCractOggetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbCractStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCractLead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage5.ResumeLayout(False)
        CType(Me.pnFiltri4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri4.ResumeLayout(False)
        Me.pnFiltri4.PerformLayout()
        CType(Me.edOffCampagna.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbOffChiuso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbOffRifiutato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbOffAnnullato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbOffRilasciato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbOffConfermato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbOffEvaso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOffDtscadA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOffDtscadDa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOffDtoffA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOffDtoffDa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOffOggetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOffLead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOffOpportun.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage2.ResumeLayout(False)
        CType(Me.pnFiltri5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri5.ResumeLayout(False)
        CType(Me.fmSelezioneDitta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmSelezioneDitta.ResumeLayout(False)
        Me.fmSelezioneDitta.PerformLayout()
        CType(Me.opMultiditta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opCorrente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLeadCapogruppo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLeadCampagna.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLeadStatusComm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
