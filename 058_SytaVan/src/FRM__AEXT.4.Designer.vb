Partial Class FRM__AEXT
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart6()
        Me.edTb_helpcom3_A.NTSOldValue = ""
        Me.edTb_helpcom3_A.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_A.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_A.Properties.AutoHeight = False
        Me.edTb_helpcom3_A.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_A.Properties.MaxLength = 65536
        Me.edTb_helpcom3_A.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_A.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_A.TabIndex = 81
        Me.edTb_helpcom3_F.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_helpcom3_F.Location = New System.Drawing.Point(120, 149)
        Me.edTb_helpcom3_F.Name = "edTb_helpcom3_F"
        Me.edTb_helpcom3_F.NTSDbField = ""
        Me.edTb_helpcom3_F.NTSForzaVisZoom = False
        Me.edTb_helpcom3_F.NTSOldValue = ""
        Me.edTb_helpcom3_F.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_helpcom3_F.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_helpcom3_F.Properties.AutoHeight = False
        Me.edTb_helpcom3_F.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_helpcom3_F.Properties.MaxLength = 65536
        Me.edTb_helpcom3_F.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_helpcom3_F.Size = New System.Drawing.Size(200, 20)
        Me.edTb_helpcom3_F.TabIndex = 79
        Me.lbTipork.AutoSize = True
        Me.lbTipork.BackColor = System.Drawing.Color.Transparent
        Me.lbTipork.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbTipork.Location = New System.Drawing.Point(3, 2)
        Me.lbTipork.Name = "lbTipork"
        Me.lbTipork.NTSDbField = ""
        Me.lbTipork.Size = New System.Drawing.Size(42, 13)
        Me.lbTipork.TabIndex = 0
        Me.lbTipork.Text = "Clienti"
        Me.lbTipork.Tooltip = ""
        Me.lbTipork.UseMnemonic = False
        Me.pnAext.AllowDrop = True
        Me.pnAext.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAext.Appearance.Options.UseBackColor = True
        Me.pnAext.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAext.Controls.Add(Me.tabAext)
        Me.pnAext.Controls.Add(Me.pnInfo)
        Me.pnAext.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAext.Location = New System.Drawing.Point(0, 30)
        Me.pnAext.Name = "pnAext"
        Me.pnAext.NTSActiveTrasparency = True
        Me.pnAext.Size = New System.Drawing.Size(694, 402)
        Me.pnAext.TabIndex = 4
        Me.pnAext.Text = "NtsPanel1"
        Me.pnInfo.AllowDrop = True
        Me.pnInfo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInfo.Appearance.Options.UseBackColor = True
        Me.pnInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInfo.Controls.Add(Me.lbTipork)
        Me.pnInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnInfo.Location = New System.Drawing.Point(0, 0)
        Me.pnInfo.Name = "pnInfo"
        Me.pnInfo.NTSActiveTrasparency = True
        Me.pnInfo.Size = New System.Drawing.Size(694, 20)
        Me.pnInfo.TabIndex = 11
        Me.pnInfo.Text = "NtsPanel1"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(694, 432)
        Me.Controls.Add(Me.pnAext)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = False
        Me.MaximizeBox = False
        Me.Name = "FRM__AEXT"
        Me.Text = "DEFINIZIONE ESTENSIONI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAext1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAext1.ResumeLayout(False)
        Me.pnAext1.PerformLayout()
        CType(Me.mbTb_helptipo3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mbTb_helptipo2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mbTb_helptipo1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_tipo3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_tipo2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_tipo1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_destab1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabAext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAext.ResumeLayout(False)
        Me.NtsTabPage1.ResumeLayout(False)
        Me.NtsTabPage2.ResumeLayout(False)
        CType(Me.pnAext2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAext2.ResumeLayout(False)
        Me.pnAext2.PerformLayout()
        CType(Me.edTb_data3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_data5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_descr10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_data2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_descr5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_descr4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_descr8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_data4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_descr2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_data1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_descr9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_descr3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_descr7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_descr1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_descr6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_destab2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_desext3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_desext2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_desext1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage3.ResumeLayout(False)
        CType(Me.pnAext3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAext3.ResumeLayout(False)
        Me.pnAext3.PerformLayout()
        CType(Me.edTb_check10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_check5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_check4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_check8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_check2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_check9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_check3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_check7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_check1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_check6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_destab6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_num10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_num5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_num4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_num8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_num2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_num9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_memo2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_num3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_num7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_memo1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_num1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_num6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_destab3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_destab4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_destab5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage4.ResumeLayout(False)
        CType(Me.pnAext4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAext4.ResumeLayout(False)
        Me.pnAext4.PerformLayout()
        CType(Me.edTb_combo2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_combo1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom2_E.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom1_L.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom2_D.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom1_E.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom1_D.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom2_B.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom1_H.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom1_B.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom2_C.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom1_I.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom1_C.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom2_A.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom1_G.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom1_A.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom1_F.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabPage5.ResumeLayout(False)
        CType(Me.pnAext5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAext5.ResumeLayout(False)
        Me.pnAext5.PerformLayout()
        CType(Me.edTb_combo3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_V.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_Q.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_L.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_E.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_P.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_T.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_D.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_H.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_N.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_U.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_B.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_I.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_O.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_S.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_C.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_G.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_M.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_R.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_A.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_helpcom3_F.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAext.ResumeLayout(False)
        CType(Me.pnInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInfo.ResumeLayout(False)
        Me.pnInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
