Partial Class FRMCSGSCO
  Inherits SytaVan.FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "
  Private Sub InitializeComponentPart7()
    '
    'pnTop
    '
    Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnTop.Appearance.Options.UseBackColor = True
    Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnTop.Controls.Add(Me.lbXx_descr)
    Me.pnTop.Controls.Add(Me.lbXx_testata)
    Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnTop.Location = New System.Drawing.Point(0, 0)
    Me.pnTop.Name = "pnTop"
    Me.pnTop.NTSActiveTrasparency = True
    Me.pnTop.Size = New System.Drawing.Size(747, 22)
    Me.pnTop.TabIndex = 575
    Me.pnTop.Text = "NtsPanel1"
    '
    'lbXx_descr
    '
    Me.lbXx_descr.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_descr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_descr.Location = New System.Drawing.Point(372, 0)
    Me.lbXx_descr.Name = "lbXx_descr"
    Me.lbXx_descr.NTSDbField = ""
    Me.lbXx_descr.Size = New System.Drawing.Size(369, 20)
    Me.lbXx_descr.TabIndex = 47
    Me.lbXx_descr.Tooltip = ""
    Me.lbXx_descr.UseMnemonic = False
    '
    'lbXx_testata
    '
    Me.lbXx_testata.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_testata.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_testata.Location = New System.Drawing.Point(3, 0)
    Me.lbXx_testata.Name = "lbXx_testata"
    Me.lbXx_testata.NTSDbField = ""
    Me.lbXx_testata.Size = New System.Drawing.Size(369, 20)
    Me.lbXx_testata.TabIndex = 46
    Me.lbXx_testata.Tooltip = ""
    Me.lbXx_testata.UseMnemonic = False
    '
    'FRMCSGSCO
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.ClientSize = New System.Drawing.Size(747, 513)
    Me.Controls.Add(Me.pnGsco)
    Me.Controls.Add(Me.barDockControlLeft)
    Me.Controls.Add(Me.barDockControlRight)
    Me.Controls.Add(Me.barDockControlBottom)
    Me.Controls.Add(Me.barDockControlTop)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Name = "FRMCSGSCO"
    Me.Text = "GESTIONE CONTRATTI DI ASSISTENZA"
    CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnGsco, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnGsco.ResumeLayout(False)
    CType(Me.pnMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnMain.ResumeLayout(False)
    CType(Me.tsGsco, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tsGsco.ResumeLayout(False)
    Me.NtsTabPage1.ResumeLayout(False)
    CType(Me.pnTabpag1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnTabpag1.ResumeLayout(False)
    CType(Me.fmDate, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fmDate.ResumeLayout(False)
    CType(Me.pnDateTestata, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnDateTestata.ResumeLayout(False)
    Me.pnDateTestata.PerformLayout()
    CType(Me.edNnc_datastip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_datadec1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_datascan.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_dtmaxd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ckNnc_assbloc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_datdisd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_dtinibl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.fmRinnovi, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fmRinnovi.ResumeLayout(False)
    CType(Me.grRinnovi, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grvRinnovi, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnLeft.ResumeLayout(False)
    Me.pnLeft.PerformLayout()
    CType(Me.edNnc_conto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ckNnc_tipocon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_opabit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ckNnc_fatratei.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_duranni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_newcontr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_ncontrpr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cbNnc_status.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cbNnc_durata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cbNnc_tpdetcan.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_codnntc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_coddest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.NtsTabPage4.ResumeLayout(False)
    CType(Me.pnTabpag4, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnTabpag4.ResumeLayout(False)
    Me.pnTabpag4.PerformLayout()
    CType(Me.pnAbiCab, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnAbiCab.ResumeLayout(False)
    Me.pnAbiCab.PerformLayout()
    CType(Me.edNnc_vprovv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.fmPa, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fmPa.ResumeLayout(False)
    Me.fmPa.PerformLayout()
    CType(Me.edNnc_riferimpa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_cig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_cup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_vprovv2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.fmFatturazSint, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fmFatturazSint.ResumeLayout(False)
    Me.fmFatturazSint.PerformLayout()
    CType(Me.edNnc_cartcanas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_commeca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_codcena.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_codiva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_controp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_contocontr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnc_note.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.NtsTabPage2.ResumeLayout(False)
    CType(Me.pnTabpag2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnTabpag2.ResumeLayout(False)
    CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnCorpo.ResumeLayout(False)
    CType(Me.grRighe, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnRinnovi, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnRinnovi.ResumeLayout(False)
    Me.pnRinnovi.PerformLayout()
    CType(Me.fmRinnovo, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fmRinnovo.ResumeLayout(False)
    Me.fmRinnovo.PerformLayout()
    CType(Me.edNnr_canonean.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_canoneac.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_datascad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_datadec.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cbNnr_periodfc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cbNnr_statusp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_codpaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cbNnr_tpdetcan.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.fmFatturato, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fmFatturato.ResumeLayout(False)
    Me.fmFatturato.PerformLayout()
    CType(Me.ckNnr_fatturato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_canonefat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_dtfcultf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_codcage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_codcage2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_note.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_pathfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_descanf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_provv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_provv2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_vprovv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.edNnr_vprovv2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnTop.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

#End Region

End Class
