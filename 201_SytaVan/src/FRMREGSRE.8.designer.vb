Partial Class FRMREGSRE
    Inherits SytaVan.FRM__CHIL
    Private Sub InitializeComponentPart9()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREGSRE))
        '
        'pnFunc
        '
        Me.pnFunc.Location = New System.Drawing.Point(0, 0)
        Me.pnFunc.Name = "pnFunc"
        Me.pnFunc.NTSActiveTrasparency = True
        Me.pnFunc.Size = New System.Drawing.Size(792, 68)
        Me.pnFunc.TabIndex = 13
        Me.pnFunc.Tag = "A"
        Me.pnFunc.Text = "Pulsanti in basso: se non vengono configurati appariranno i pulsanti standard"
        Me.pnFunc.Visible = False
        '
        'cmdFunc07
        '
        Me.cmdFunc07.AllowFocus = False
        Me.cmdFunc07.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdFunc07.Appearance.Options.UseTextOptions = True
        Me.cmdFunc07.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc07.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdFunc07.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc07.ImagePath = ""
        Me.cmdFunc07.ImageText = ""
        Me.cmdFunc07.Location = New System.Drawing.Point(473, 4)
        Me.cmdFunc07.Name = "cmdFunc07"
        Me.cmdFunc07.NTSContextMenu = Nothing
        Me.cmdFunc07.Size = New System.Drawing.Size(70, 60)
        Me.cmdFunc07.TabIndex = 3
        Me.cmdFunc07.TabStop = False
        Me.cmdFunc07.Tag = "G"
        Me.cmdFunc07.Visible = False
        '
        'cmdFunc06
        '
        Me.cmdFunc06.AllowFocus = False
        Me.cmdFunc06.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdFunc06.Appearance.Options.UseTextOptions = True
        Me.cmdFunc06.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc06.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdFunc06.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc06.ImagePath = ""
        Me.cmdFunc06.ImageText = ""
        Me.cmdFunc06.Location = New System.Drawing.Point(397, 4)
        Me.cmdFunc06.Name = "cmdFunc06"
        Me.cmdFunc06.NTSContextMenu = Nothing
        Me.cmdFunc06.Size = New System.Drawing.Size(70, 60)
        Me.cmdFunc06.TabIndex = 3
        Me.cmdFunc06.TabStop = False
        Me.cmdFunc06.Tag = "F"
        Me.cmdFunc06.Visible = False
        '
        'cmdFunc10
        '
        Me.cmdFunc10.AllowFocus = False
        Me.cmdFunc10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFunc10.Appearance.Options.UseTextOptions = True
        Me.cmdFunc10.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc10.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdFunc10.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc10.ImagePath = ""
        Me.cmdFunc10.ImageText = ""
        Me.cmdFunc10.Location = New System.Drawing.Point(715, 4)
        Me.cmdFunc10.Name = "cmdFunc10"
        Me.cmdFunc10.NTSContextMenu = Nothing
        Me.cmdFunc10.Size = New System.Drawing.Size(70, 60)
        Me.cmdFunc10.TabIndex = 3
        Me.cmdFunc10.TabStop = False
        Me.cmdFunc10.Tag = "J"
        Me.cmdFunc10.Visible = False
        '
        'cmdFunc05
        '
        Me.cmdFunc05.AllowFocus = False
        Me.cmdFunc05.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdFunc05.Appearance.Options.UseTextOptions = True
        Me.cmdFunc05.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc05.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdFunc05.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc05.ImagePath = ""
        Me.cmdFunc05.ImageText = ""
        Me.cmdFunc05.Location = New System.Drawing.Point(321, 4)
        Me.cmdFunc05.Name = "cmdFunc05"
        Me.cmdFunc05.NTSContextMenu = Nothing
        Me.cmdFunc05.Size = New System.Drawing.Size(70, 60)
        Me.cmdFunc05.TabIndex = 3
        Me.cmdFunc05.TabStop = False
        Me.cmdFunc05.Tag = "E"
        Me.cmdFunc05.Visible = False
        '
        'cmdFunc09
        '
        Me.cmdFunc09.AllowFocus = False
        Me.cmdFunc09.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFunc09.Appearance.Options.UseTextOptions = True
        Me.cmdFunc09.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc09.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdFunc09.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc09.ImagePath = ""
        Me.cmdFunc09.ImageText = ""
        Me.cmdFunc09.Location = New System.Drawing.Point(639, 4)
        Me.cmdFunc09.Name = "cmdFunc09"
        Me.cmdFunc09.NTSContextMenu = Nothing
        Me.cmdFunc09.Size = New System.Drawing.Size(70, 60)
        Me.cmdFunc09.TabIndex = 3
        Me.cmdFunc09.TabStop = False
        Me.cmdFunc09.Tag = "I"
        Me.cmdFunc09.Visible = False
        '
        'cmdFunc03
        '
        Me.cmdFunc03.AllowFocus = False
        Me.cmdFunc03.Appearance.Options.UseTextOptions = True
        Me.cmdFunc03.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc03.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdFunc03.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc03.ImagePath = ""
        Me.cmdFunc03.ImageText = ""
        Me.cmdFunc03.Location = New System.Drawing.Point(157, 4)
        Me.cmdFunc03.Name = "cmdFunc03"
        Me.cmdFunc03.NTSContextMenu = Nothing
        Me.cmdFunc03.Size = New System.Drawing.Size(70, 60)
        Me.cmdFunc03.TabIndex = 3
        Me.cmdFunc03.TabStop = False
        Me.cmdFunc03.Tag = "C"
        Me.cmdFunc03.Visible = False
        '
        'cmdFunc04
        '
        Me.cmdFunc04.AllowFocus = False
        Me.cmdFunc04.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdFunc04.Appearance.Options.UseTextOptions = True
        Me.cmdFunc04.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc04.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdFunc04.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc04.ImagePath = ""
        Me.cmdFunc04.ImageText = ""
        Me.cmdFunc04.Location = New System.Drawing.Point(245, 4)
        Me.cmdFunc04.Name = "cmdFunc04"
        Me.cmdFunc04.NTSContextMenu = Nothing
        Me.cmdFunc04.Size = New System.Drawing.Size(70, 60)
        Me.cmdFunc04.TabIndex = 3
        Me.cmdFunc04.TabStop = False
        Me.cmdFunc04.Tag = "D"
        Me.cmdFunc04.Visible = False
        '
        'cmdFunc08
        '
        Me.cmdFunc08.AllowFocus = False
        Me.cmdFunc08.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFunc08.Appearance.Options.UseTextOptions = True
        Me.cmdFunc08.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc08.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdFunc08.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc08.ImagePath = ""
        Me.cmdFunc08.ImageText = ""
        Me.cmdFunc08.Location = New System.Drawing.Point(563, 4)
        Me.cmdFunc08.Name = "cmdFunc08"
        Me.cmdFunc08.NTSContextMenu = Nothing
        Me.cmdFunc08.Size = New System.Drawing.Size(70, 60)
        Me.cmdFunc08.TabIndex = 3
        Me.cmdFunc08.TabStop = False
        Me.cmdFunc08.Tag = "H"
        Me.cmdFunc08.Visible = False
        '
        'cmdFunc02
        '
        Me.cmdFunc02.AllowFocus = False
        Me.cmdFunc02.Appearance.Options.UseTextOptions = True
        Me.cmdFunc02.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc02.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdFunc02.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc02.ImagePath = ""
        Me.cmdFunc02.ImageText = ""
        Me.cmdFunc02.Location = New System.Drawing.Point(81, 4)
        Me.cmdFunc02.Name = "cmdFunc02"
        Me.cmdFunc02.NTSContextMenu = Nothing
        Me.cmdFunc02.Size = New System.Drawing.Size(70, 60)
        Me.cmdFunc02.TabIndex = 3
        Me.cmdFunc02.TabStop = False
        Me.cmdFunc02.Tag = "B"
        Me.cmdFunc02.Visible = False
        '
        'cmdFunc01
        '
        Me.cmdFunc01.AllowFocus = False
        Me.cmdFunc01.Appearance.Options.UseTextOptions = True
        Me.cmdFunc01.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc01.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdFunc01.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdFunc01.ImagePath = ""
        Me.cmdFunc01.ImageText = ""
        Me.cmdFunc01.Location = New System.Drawing.Point(5, 4)
        Me.cmdFunc01.Name = "cmdFunc01"
        Me.cmdFunc01.NTSContextMenu = Nothing
        Me.cmdFunc01.Size = New System.Drawing.Size(70, 60)
        Me.cmdFunc01.TabIndex = 3
        Me.cmdFunc01.TabStop = False
        Me.cmdFunc01.Tag = "A"
        Me.cmdFunc01.Visible = False
        '
        'cmdApriCassetto
        '
        Me.cmdApriCassetto.AllowFocus = False
        Me.cmdApriCassetto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdApriCassetto.Appearance.Options.UseTextOptions = True
        Me.cmdApriCassetto.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdApriCassetto.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdApriCassetto.Image = CType(resources.GetObject("cmdApriCassetto.Image"), System.Drawing.Image)
        Me.cmdApriCassetto.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdApriCassetto.ImagePath = ""
        Me.cmdApriCassetto.ImageText = "Cassetto"
        Me.cmdApriCassetto.Location = New System.Drawing.Point(539, 3)
        Me.cmdApriCassetto.Name = "cmdApriCassetto"
        Me.cmdApriCassetto.NTSContextMenu = Nothing
        Me.cmdApriCassetto.Size = New System.Drawing.Size(70, 60)
        Me.cmdApriCassetto.TabIndex = 12
        Me.cmdApriCassetto.TabStop = False
        Me.cmdApriCassetto.Text = "Cassetto"
        '
        'cmdDettaglio
        '
        Me.cmdDettaglio.AllowFocus = False
        Me.cmdDettaglio.Appearance.Options.UseTextOptions = True
        Me.cmdDettaglio.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDettaglio.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdDettaglio.Image = CType(resources.GetObject("cmdDettaglio.Image"), System.Drawing.Image)
        Me.cmdDettaglio.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDettaglio.ImagePath = ""
        Me.cmdDettaglio.ImageText = "Dettaglio"
        Me.cmdDettaglio.Location = New System.Drawing.Point(80, 3)
        Me.cmdDettaglio.Name = "cmdDettaglio"
        Me.cmdDettaglio.NTSContextMenu = Nothing
        Me.cmdDettaglio.Size = New System.Drawing.Size(70, 60)
        Me.cmdDettaglio.TabIndex = 11
        Me.cmdDettaglio.TabStop = False
        Me.cmdDettaglio.Text = "Dettaglio"
        '
        'cmdTastiera
        '
        Me.cmdTastiera.AllowFocus = False
        Me.cmdTastiera.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdTastiera.Appearance.Options.UseTextOptions = True
        Me.cmdTastiera.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdTastiera.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdTastiera.Image = CType(resources.GetObject("cmdTastiera.Image"), System.Drawing.Image)
        Me.cmdTastiera.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdTastiera.ImagePath = ""
        Me.cmdTastiera.ImageText = "Tastiera"
        Me.cmdTastiera.Location = New System.Drawing.Point(461, 3)
        Me.cmdTastiera.Name = "cmdTastiera"
        Me.cmdTastiera.NTSContextMenu = Nothing
        Me.cmdTastiera.Size = New System.Drawing.Size(70, 60)
        Me.cmdTastiera.TabIndex = 10
        Me.cmdTastiera.TabStop = False
        Me.cmdTastiera.Text = "Tastiera"
        '
        'cmdReso
        '
        Me.cmdReso.AllowFocus = False
        Me.cmdReso.Appearance.Options.UseTextOptions = True
        Me.cmdReso.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdReso.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdReso.Image = CType(resources.GetObject("cmdReso.Image"), System.Drawing.Image)
        Me.cmdReso.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdReso.ImagePath = ""
        Me.cmdReso.ImageText = "Reso"
        Me.cmdReso.Location = New System.Drawing.Point(177, 3)
        Me.cmdReso.Name = "cmdReso"
        Me.cmdReso.NTSContextMenu = Nothing
        Me.cmdReso.Size = New System.Drawing.Size(70, 60)
        Me.cmdReso.TabIndex = 9
        Me.cmdReso.TabStop = False
        Me.cmdReso.Text = "Reso"
        '
        'cmdDx
        '
        Me.cmdDx.AllowFocus = False
        Me.cmdDx.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdDx.Image = CType(resources.GetObject("cmdDx.Image"), System.Drawing.Image)
        Me.cmdDx.ImagePath = ""
        Me.cmdDx.ImageText = ""
        Me.cmdDx.Location = New System.Drawing.Point(414, 33)
        Me.cmdDx.Name = "cmdDx"
        Me.cmdDx.NTSContextMenu = Nothing
        Me.cmdDx.Size = New System.Drawing.Size(44, 30)
        Me.cmdDx.TabIndex = 8
        Me.cmdDx.TabStop = False
        Me.cmdDx.Visible = False
        '
        'cmdGiu
        '
        Me.cmdGiu.AllowFocus = False
        Me.cmdGiu.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdGiu.Image = CType(resources.GetObject("cmdGiu.Image"), System.Drawing.Image)
        Me.cmdGiu.ImagePath = ""
        Me.cmdGiu.ImageText = ""
        Me.cmdGiu.Location = New System.Drawing.Point(371, 33)
        Me.cmdGiu.Name = "cmdGiu"
        Me.cmdGiu.NTSContextMenu = Nothing
        Me.cmdGiu.Size = New System.Drawing.Size(44, 30)
        Me.cmdGiu.TabIndex = 7
        Me.cmdGiu.TabStop = False
        Me.cmdGiu.Visible = False
        '
        'cmdSu
        '
        Me.cmdSu.AllowFocus = False
        Me.cmdSu.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSu.Image = CType(resources.GetObject("cmdSu.Image"), System.Drawing.Image)
        Me.cmdSu.ImagePath = ""
        Me.cmdSu.ImageText = ""
        Me.cmdSu.Location = New System.Drawing.Point(371, 3)
        Me.cmdSu.Name = "cmdSu"
        Me.cmdSu.NTSContextMenu = Nothing
        Me.cmdSu.Size = New System.Drawing.Size(44, 30)
        Me.cmdSu.TabIndex = 6
        Me.cmdSu.TabStop = False
        Me.cmdSu.Visible = False
        '
        'cmdSx
        '
        Me.cmdSx.AllowFocus = False
        Me.cmdSx.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSx.Image = CType(resources.GetObject("cmdSx.Image"), System.Drawing.Image)
        Me.cmdSx.ImagePath = ""
        Me.cmdSx.ImageText = ""
        Me.cmdSx.Location = New System.Drawing.Point(327, 33)
        Me.cmdSx.Name = "cmdSx"
        Me.cmdSx.NTSContextMenu = Nothing
        Me.cmdSx.Size = New System.Drawing.Size(44, 30)
        Me.cmdSx.TabIndex = 5
        Me.cmdSx.TabStop = False
        Me.cmdSx.Visible = False
        '
        'cmdSubtotale
        '
        Me.cmdSubtotale.AllowFocus = False
        Me.cmdSubtotale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSubtotale.Appearance.Options.UseTextOptions = True
        Me.cmdSubtotale.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSubtotale.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSubtotale.Image = CType(resources.GetObject("cmdSubtotale.Image"), System.Drawing.Image)
        Me.cmdSubtotale.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSubtotale.ImagePath = ""
        Me.cmdSubtotale.ImageText = "SubTotale"
        Me.cmdSubtotale.Location = New System.Drawing.Point(718, 3)
        Me.cmdSubtotale.Name = "cmdSubtotale"
        Me.cmdSubtotale.NTSContextMenu = Nothing
        Me.cmdSubtotale.Size = New System.Drawing.Size(70, 60)
        Me.cmdSubtotale.TabIndex = 4
        Me.cmdSubtotale.TabStop = False
        Me.cmdSubtotale.Text = "Subtotale"
        '
        'cmdDifetto
        '
        Me.cmdDifetto.AllowFocus = False
        Me.cmdDifetto.Appearance.Options.UseTextOptions = True
        Me.cmdDifetto.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDifetto.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdDifetto.Image = CType(resources.GetObject("cmdDifetto.Image"), System.Drawing.Image)
        Me.cmdDifetto.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDifetto.ImagePath = ""
        Me.cmdDifetto.ImageText = "Difettoso"
        Me.cmdDifetto.Location = New System.Drawing.Point(249, 3)
        Me.cmdDifetto.Name = "cmdDifetto"
        Me.cmdDifetto.NTSContextMenu = Nothing
        Me.cmdDifetto.Size = New System.Drawing.Size(70, 60)
        Me.cmdDifetto.TabIndex = 3
        Me.cmdDifetto.TabStop = False
        Me.cmdDifetto.Text = "Difettoso"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.AllowFocus = False
        Me.cmdAnnulla.Appearance.Options.UseTextOptions = True
        Me.cmdAnnulla.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdAnnulla.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdAnnulla.ImagePath = ""
        Me.cmdAnnulla.ImageText = "Cancella riga"
        Me.cmdAnnulla.Location = New System.Drawing.Point(9, 3)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(70, 60)
        Me.cmdAnnulla.TabIndex = 2
        Me.cmdAnnulla.TabStop = False
        Me.cmdAnnulla.Text = "Cancella riga"
        '
        'FRMREGSRE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnGrid)
        Me.Controls.Add(Me.pnInfo)
        Me.Controls.Add(Me.pnTool)
        Me.Controls.Add(Me.pnBottom)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMREGSRE"
        Me.Text = "GESTIONE PUNTI VENDITA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTool.ResumeLayout(False)
        CType(Me.pnInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInfo.ResumeLayout(False)
        CType(Me.pnClie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnClie.ResumeLayout(False)
        CType(Me.fmInfoAggiuntiveClie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmInfoAggiuntiveClie.ResumeLayout(False)
        CType(Me.pnInfoAggSpecifico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInfoAggSpecifico.ResumeLayout(False)
        Me.pnInfoAggSpecifico.PerformLayout()
        CType(Me.edNoteClie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_coddest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnInfoAggGenerico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInfoAggGenerico.ResumeLayout(False)
        Me.pnInfoAggGenerico.PerformLayout()
        CType(Me.edEt_ancodfis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_anprov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_ancitta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_ancap.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_anindir.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmClie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmClie.ResumeLayout(False)
        Me.fmClie.PerformLayout()
        CType(Me.pnClieGenericoInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnClieGenericoInfo.ResumeLayout(False)
        Me.pnClieGenericoInfo.PerformLayout()
        CType(Me.edEt_andescr1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_andescr2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_conto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTotali, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTotali.ResumeLayout(False)
        Me.pnTotali.PerformLayout()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        CType(Me.pnRighe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRighe.ResumeLayout(False)
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBar2.ResumeLayout(False)
        CType(Me.pnBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBar1.ResumeLayout(False)
        CType(Me.pnProgressivi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnProgressivi.ResumeLayout(False)
        Me.pnProgressivi.PerformLayout()
        CType(Me.edEsistenza.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edImpegnato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOrdinato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDisponib.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDispNetta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTastierino, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTastierino.ResumeLayout(False)
        CType(Me.pnDettaglioPromo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDettaglioPromo.ResumeLayout(False)
        CType(Me.fmDettaglio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDettaglio.ResumeLayout(False)
        CType(Me.pnPulsantiTastierino, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPulsantiTastierino.ResumeLayout(False)
        CType(Me.pnRegistratore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRegistratore.ResumeLayout(False)
        CType(Me.edInfoPromo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnArti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnArti.ResumeLayout(False)
        CType(Me.pnQtaScn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnQtaScn.ResumeLayout(False)
        Me.pnQtaScn.PerformLayout()
        CType(Me.pnInserimentoDati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInserimentoDati.ResumeLayout(False)
        CType(Me.pnInserimentoDatiFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInserimentoDatiFill.ResumeLayout(False)
        CType(Me.pnZoomGrafico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnZoomGrafico.ResumeLayout(False)
        CType(Me.pnArtico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnArtico.ResumeLayout(False)
        CType(Me.edCodart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAbbuono.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSconto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPrezzo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnInserimentoDatiRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInserimentoDatiRight.ResumeLayout(False)
        CType(Me.pnInserimentoDatiLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInserimentoDatiLeft.ResumeLayout(False)
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        CType(Me.pnFunc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFunc.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
