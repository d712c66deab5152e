Imports SytaVan.CLN__STD
Imports SytaVan.BenericoConst

Partial Public Class FRMMGPEAC
    Inherits FRM__CHIL

#Region " Win Designer"

    Private Sub InitializeComponentPart5()
        '
        'lbTb_tipobfrko
        '
        Me.lbTb_tipobfrko.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tipobfrko.Location = New System.Drawing.Point(13, 110)
        Me.lbTb_tipobfrko.Name = "lbTb_tipobfrko"
        Me.lbTb_tipobfrko.NTSDbField = ""
        Me.lbTb_tipobfrko.Size = New System.Drawing.Size(214, 13)
        Me.lbTb_tipobfrko.TabIndex = 104
        Me.lbTb_tipobfrko.Text = "Tipo bolla/fattura per ORD. F./ORD. F. AP."
        Me.lbTb_tipobfrko.Tooltip = ""
        Me.lbTb_tipobfrko.UseMnemonic = False
        '
        'lbXx_tipobfrkt
        '
        Me.lbXx_tipobfrkt.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobfrkt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobfrkt.Location = New System.Drawing.Point(311, 81)
        Me.lbXx_tipobfrkt.Name = "lbXx_tipobfrkt"
        Me.lbXx_tipobfrkt.NTSDbField = ""
        Me.lbXx_tipobfrkt.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_tipobfrkt.TabIndex = 102
        Me.lbXx_tipobfrkt.Tooltip = ""
        Me.lbXx_tipobfrkt.UseMnemonic = False
        '
        'edTb_tipobfrkt
        '
        Me.edTb_tipobfrkt.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_tipobfrkt.Location = New System.Drawing.Point(236, 81)
        Me.edTb_tipobfrkt.Name = "edTb_tipobfrkt"
        Me.edTb_tipobfrkt.NTSDbField = ""
        Me.edTb_tipobfrkt.NTSFormat = "0"
        Me.edTb_tipobfrkt.NTSForzaVisZoom = False
        Me.edTb_tipobfrkt.NTSOldValue = ""
        Me.edTb_tipobfrkt.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_tipobfrkt.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_tipobfrkt.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_tipobfrkt.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_tipobfrkt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_tipobfrkt.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_tipobfrkt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_tipobfrkt.Properties.MaxLength = 65536
        Me.edTb_tipobfrkt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_tipobfrkt.Size = New System.Drawing.Size(69, 20)
        Me.edTb_tipobfrkt.TabIndex = 24
        '
        'lbTb_tipobfrkt
        '
        Me.lbTb_tipobfrkt.AutoSize = True
        Me.lbTb_tipobfrkt.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tipobfrkt.Location = New System.Drawing.Point(13, 84)
        Me.lbTb_tipobfrkt.Name = "lbTb_tipobfrkt"
        Me.lbTb_tipobfrkt.NTSDbField = ""
        Me.lbTb_tipobfrkt.Size = New System.Drawing.Size(207, 13)
        Me.lbTb_tipobfrkt.TabIndex = 101
        Me.lbTb_tipobfrkt.Text = "Tipo bolla/fattura per CARICHI DA PROD."
        Me.lbTb_tipobfrkt.Tooltip = ""
        Me.lbTb_tipobfrkt.UseMnemonic = False
        '
        'lbXx_tipobfrkm
        '
        Me.lbXx_tipobfrkm.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobfrkm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobfrkm.Location = New System.Drawing.Point(311, 55)
        Me.lbXx_tipobfrkm.Name = "lbXx_tipobfrkm"
        Me.lbXx_tipobfrkm.NTSDbField = ""
        Me.lbXx_tipobfrkm.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_tipobfrkm.TabIndex = 99
        Me.lbXx_tipobfrkm.Tooltip = ""
        Me.lbXx_tipobfrkm.UseMnemonic = False
        '
        'edTb_tipobfrkm
        '
        Me.edTb_tipobfrkm.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edTb_tipobfrkm.Location = New System.Drawing.Point(236, 55)
        Me.edTb_tipobfrkm.Name = "edTb_tipobfrkm"
        Me.edTb_tipobfrkm.NTSDbField = ""
        Me.edTb_tipobfrkm.NTSFormat = "0"
        Me.edTb_tipobfrkm.NTSForzaVisZoom = False
        Me.edTb_tipobfrkm.NTSOldValue = ""
        Me.edTb_tipobfrkm.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_tipobfrkm.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_tipobfrkm.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_tipobfrkm.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_tipobfrkm.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_tipobfrkm.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_tipobfrkm.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_tipobfrkm.Properties.MaxLength = 65536
        Me.edTb_tipobfrkm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_tipobfrkm.Size = New System.Drawing.Size(69, 20)
        Me.edTb_tipobfrkm.TabIndex = 23
        '
        'lbTb_tipobfrkm
        '
        Me.lbTb_tipobfrkm.AutoSize = True
        Me.lbTb_tipobfrkm.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tipobfrkm.Location = New System.Drawing.Point(13, 58)
        Me.lbTb_tipobfrkm.Name = "lbTb_tipobfrkm"
        Me.lbTb_tipobfrkm.NTSDbField = ""
        Me.lbTb_tipobfrkm.Size = New System.Drawing.Size(182, 13)
        Me.lbTb_tipobfrkm.TabIndex = 98
        Me.lbTb_tipobfrkm.Text = "Tipo bolla/fattura per DDT RICEVUTI"
        Me.lbTb_tipobfrkm.Tooltip = ""
        Me.lbTb_tipobfrkm.UseMnemonic = False
        '
        'lbXx_tipobfrkl
        '
        Me.lbXx_tipobfrkl.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobfrkl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobfrkl.Location = New System.Drawing.Point(311, 29)
        Me.lbXx_tipobfrkl.Name = "lbXx_tipobfrkl"
        Me.lbXx_tipobfrkl.NTSDbField = ""
        Me.lbXx_tipobfrkl.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_tipobfrkl.TabIndex = 96
        Me.lbXx_tipobfrkl.Tooltip = ""
        Me.lbXx_tipobfrkl.UseMnemonic = False
        '
        'edTb_tipobfrkl
        '
        Me.edTb_tipobfrkl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edTb_tipobfrkl.Location = New System.Drawing.Point(236, 29)
        Me.edTb_tipobfrkl.Name = "edTb_tipobfrkl"
        Me.edTb_tipobfrkl.NTSDbField = ""
        Me.edTb_tipobfrkl.NTSFormat = "0"
        Me.edTb_tipobfrkl.NTSForzaVisZoom = False
        Me.edTb_tipobfrkl.NTSOldValue = ""
        Me.edTb_tipobfrkl.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_tipobfrkl.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_tipobfrkl.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_tipobfrkl.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_tipobfrkl.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_tipobfrkl.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_tipobfrkl.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_tipobfrkl.Properties.MaxLength = 65536
        Me.edTb_tipobfrkl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_tipobfrkl.Size = New System.Drawing.Size(69, 20)
        Me.edTb_tipobfrkl.TabIndex = 22
        '
        'lbTb_tipobfrkl
        '
        Me.lbTb_tipobfrkl.AutoSize = True
        Me.lbTb_tipobfrkl.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tipobfrkl.Location = New System.Drawing.Point(13, 32)
        Me.lbTb_tipobfrkl.Name = "lbTb_tipobfrkl"
        Me.lbTb_tipobfrkl.NTSDbField = ""
        Me.lbTb_tipobfrkl.Size = New System.Drawing.Size(193, 13)
        Me.lbTb_tipobfrkl.TabIndex = 95
        Me.lbTb_tipobfrkl.Text = "Tipo bolla/fattura per FATT. IMM. RIC."
        Me.lbTb_tipobfrkl.Tooltip = ""
        Me.lbTb_tipobfrkl.UseMnemonic = False
        '
        'lbXx_tipobfrkj
        '
        Me.lbXx_tipobfrkj.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobfrkj.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobfrkj.Location = New System.Drawing.Point(311, 3)
        Me.lbXx_tipobfrkj.Name = "lbXx_tipobfrkj"
        Me.lbXx_tipobfrkj.NTSDbField = ""
        Me.lbXx_tipobfrkj.Size = New System.Drawing.Size(386, 20)
        Me.lbXx_tipobfrkj.TabIndex = 93
        Me.lbXx_tipobfrkj.Tooltip = ""
        Me.lbXx_tipobfrkj.UseMnemonic = False
        '
        'edTb_tipobfrkj
        '
        Me.edTb_tipobfrkj.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_tipobfrkj.Location = New System.Drawing.Point(236, 3)
        Me.edTb_tipobfrkj.Name = "edTb_tipobfrkj"
        Me.edTb_tipobfrkj.NTSDbField = ""
        Me.edTb_tipobfrkj.NTSFormat = "0"
        Me.edTb_tipobfrkj.NTSForzaVisZoom = False
        Me.edTb_tipobfrkj.NTSOldValue = ""
        Me.edTb_tipobfrkj.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_tipobfrkj.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_tipobfrkj.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_tipobfrkj.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_tipobfrkj.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_tipobfrkj.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_tipobfrkj.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_tipobfrkj.Properties.MaxLength = 65536
        Me.edTb_tipobfrkj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_tipobfrkj.Size = New System.Drawing.Size(69, 20)
        Me.edTb_tipobfrkj.TabIndex = 21
        '
        'lbTb_tipobfrkj
        '
        Me.lbTb_tipobfrkj.AutoSize = True
        Me.lbTb_tipobfrkj.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tipobfrkj.Location = New System.Drawing.Point(13, 6)
        Me.lbTb_tipobfrkj.Name = "lbTb_tipobfrkj"
        Me.lbTb_tipobfrkj.NTSDbField = ""
        Me.lbTb_tipobfrkj.Size = New System.Drawing.Size(226, 13)
        Me.lbTb_tipobfrkj.TabIndex = 92
        Me.lbTb_tipobfrkj.Text = "Tipo bolla/fattura per NOTE DI ACCRED. RIC."
        Me.lbTb_tipobfrkj.Tooltip = ""
        Me.lbTb_tipobfrkj.UseMnemonic = False
        '
        'tlbTipiBF
        '
        Me.tlbTipiBF.AccessibleName = ""
        Me.tlbTipiBF.Caption = "Tipi B/F per serie/tipo documento"
        Me.tlbTipiBF.Id = 6
        Me.tlbTipiBF.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys))
        Me.tlbTipiBF.Name = "tlbTipiBF"
        Me.tlbTipiBF.NTSIsCheckBox = False
        Me.tlbTipiBF.Visible = True
        '
        'FRMMGPEAC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(748, 437)
        Me.Controls.Add(Me.tabPeac)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = False
        Me.MaximizeBox = False
        Me.Name = "FRMMGPEAC"
        Me.Text = "PERSONALIZZAZIONE ACQUISTI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPeac, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPeac.ResumeLayout(False)
        Me.NtsTabPage1.ResumeLayout(False)
        CType(Me.pnPeac1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPeac1.ResumeLayout(False)
        Me.pnPeac1.PerformLayout()
        CType(Me.edTb_caurcfs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_adatfinivainc3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aivainc3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_adatfinivainc2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aivainc2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcarc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcfrc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcnextrc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcftextrc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aiva15.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcnacee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcftcee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_causcapro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aivainc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caustomac.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caupag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcna.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_caurcft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage2.ResumeLayout(False)
        CType(Me.pnPeac2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPeac2.ResumeLayout(False)
        Me.pnPeac2.PerformLayout()
        CType(Me.fmScorporo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmScorporo.ResumeLayout(False)
        Me.fmScorporo.PerformLayout()
        CType(Me.ckTb_ascorpo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_listcstd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_alistin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_ccdfconv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_ccdaconv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_acaumag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_amagazz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_acontro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_atipobf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage3.ResumeLayout(False)
        CType(Me.pnPeac3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPeac3.ResumeLayout(False)
        Me.pnPeac3.PerformLayout()
        CType(Me.edTb_acontimba.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconriac.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconriin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconribo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconomag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconabpa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconabat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconcas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_aconcauz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage4.ResumeLayout(False)
        CType(Me.pnPeac4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPeac4.ResumeLayout(False)
        Me.pnPeac4.PerformLayout()
        CType(Me.edTb_acontrimba.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_acontrriac.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_acontrriin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_acontrribo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_acontromag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_acontrabpa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_acontrabat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_acontrcas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_acontrcauz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage5.ResumeLayout(False)
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel1.ResumeLayout(False)
        Me.NtsPanel1.PerformLayout()
        CType(Me.edTb_tipobfrkh.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_tipobfrko.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_tipobfrkt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_tipobfrkm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_tipobfrkl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_tipobfrkj.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
