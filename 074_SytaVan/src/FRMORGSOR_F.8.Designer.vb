Partial Class FRMORGSOR_F
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

    Private Sub InitializeComponentPart11()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMORGSOR_F))
        Me.tlbSelezDaTerm.NTSIsCheckBox = False
        Me.tlbSelezDaTerm.Visible = True
        Me.tlbDaLista.Caption = "Da lista selezionata"
        Me.tlbDaLista.GlyphPath = ""
        Me.tlbDaLista.Id = 88
        Me.tlbDaLista.Name = "tlbDaLista"
        Me.tlbDaLista.Visible = True
        Me.tlbImport.Caption = "Importa righe"
        Me.tlbImport.GlyphPath = ""
        Me.tlbImport.Id = 85
        Me.tlbImport.Name = "tlbImport"
        Me.tlbImport.Visible = True
        Me.tlbExport.Caption = "Esporta righe selezionate"
        Me.tlbExport.GlyphPath = ""
        Me.tlbExport.Id = 86
        Me.tlbExport.Name = "tlbExport"
        Me.tlbExport.Visible = True
        Me.tlbSelectDeselect.Caption = "Seleziona\deseleziona le righe da esportare"
        Me.tlbSelectDeselect.GlyphPath = ""
        Me.tlbSelectDeselect.Id = 87
        Me.tlbSelectDeselect.Name = "tlbSelectDeselect"
        Me.tlbSelectDeselect.Visible = True
        Me.tlbNoteRiga.Caption = "&Note Riga"
        Me.tlbNoteRiga.GlyphPath = ""
        Me.tlbNoteRiga.Id = 25
        Me.tlbNoteRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z)
        Me.tlbNoteRiga.Name = "tlbNoteRiga"
        Me.tlbNoteRiga.NTSIsCheckBox = False
        Me.tlbNoteRiga.Visible = True
        Me.tlbCopiaRiga.Caption = "Copia riga"
        Me.tlbCopiaRiga.GlyphPath = ""
        Me.tlbCopiaRiga.Id = 45
        Me.tlbCopiaRiga.Name = "tlbCopiaRiga"
        Me.tlbCopiaRiga.NTSIsCheckBox = False
        Me.tlbCopiaRiga.Visible = True
        Me.tlbIncollaRiga.Caption = "Incolla riga"
        Me.tlbIncollaRiga.GlyphPath = ""
        Me.tlbIncollaRiga.Id = 46
        Me.tlbIncollaRiga.Name = "tlbIncollaRiga"
        Me.tlbIncollaRiga.NTSIsCheckBox = False
        Me.tlbIncollaRiga.Visible = True
        Me.tlbInsRiga.Caption = "Inserisci riga"
        Me.tlbInsRiga.GlyphPath = ""
        Me.tlbInsRiga.Id = 65
        Me.tlbInsRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12)
        Me.tlbInsRiga.Name = "tlbInsRiga"
        Me.tlbInsRiga.NTSIsCheckBox = False
        Me.tlbInsRiga.Visible = True
        Me.tlbVisDettEvasione.Caption = "Visualizza dettaglio evasione"
        Me.tlbVisDettEvasione.GlyphPath = ""
        Me.tlbVisDettEvasione.Id = 68
        Me.tlbVisDettEvasione.Name = "tlbVisDettEvasione"
        Me.tlbVisDettEvasione.NTSIsCheckBox = False
        Me.tlbVisDettEvasione.Visible = True
        Me.tlbRicalcolaColliQta.Caption = "Ricalcola colli da quantità"
        Me.tlbRicalcolaColliQta.GlyphPath = ""
        Me.tlbRicalcolaColliQta.Id = 42
        Me.tlbRicalcolaColliQta.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbRicalcolaColliQta.Name = "tlbRicalcolaColliQta"
        Me.tlbRicalcolaColliQta.NTSIsCheckBox = False
        Me.tlbRicalcolaColliQta.Visible = True
        Me.tlbSalvaCondPart.Caption = "Salva condizioni particolari"
        Me.tlbSalvaCondPart.GlyphPath = ""
        Me.tlbSalvaCondPart.Id = 61
        Me.tlbSalvaCondPart.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6)
        Me.tlbSalvaCondPart.Name = "tlbSalvaCondPart"
        Me.tlbSalvaCondPart.NTSIsCheckBox = False
        Me.tlbSalvaCondPart.Visible = True
        Me.tlbCancRigheSel.Caption = "Cancella righe selezionate"
        Me.tlbCancRigheSel.GlyphPath = ""
        Me.tlbCancRigheSel.Id = 94
        Me.tlbCancRigheSel.Name = "tlbCancRigheSel"
        Me.tlbCancRigheSel.NTSIsCheckBox = False
        Me.tlbCancRigheSel.Visible = True
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 15
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaEtichetteRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaEtichetteFinale), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaFileTerm, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvanuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRiapriDopoSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRighe, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNumerazioni), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbTabBolli), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        Me.tlbStampaEtichetteRiga.Caption = "Stampa etichette per riga"
        Me.tlbStampaEtichetteRiga.GlyphPath = ""
        Me.tlbStampaEtichetteRiga.Id = 18
        Me.tlbStampaEtichetteRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E)
        Me.tlbStampaEtichetteRiga.Name = "tlbStampaEtichetteRiga"
        Me.tlbStampaEtichetteRiga.Visible = True
        Me.tlbStampaEtichetteFinale.Caption = "Stampa etichette finale"
        Me.tlbStampaEtichetteFinale.GlyphPath = ""
        Me.tlbStampaEtichetteFinale.Id = 21
        Me.tlbStampaEtichetteFinale.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F)
        Me.tlbStampaEtichetteFinale.Name = "tlbStampaEtichetteFinale"
        Me.tlbStampaEtichetteFinale.NTSIsCheckBox = True
        Me.tlbStampaEtichetteFinale.Visible = True
        Me.tlbImpostaFileTerm.Caption = "Imposta file terminale"
        Me.tlbImpostaFileTerm.GlyphPath = ""
        Me.tlbImpostaFileTerm.Id = 34
        Me.tlbImpostaFileTerm.Name = "tlbImpostaFileTerm"
        Me.tlbImpostaFileTerm.NTSIsCheckBox = False
        Me.tlbImpostaFileTerm.Visible = True
        Me.tlbSalvanuovo.Caption = "Dopo salva -> nuovo"
        Me.tlbSalvanuovo.GlyphPath = ""
        Me.tlbSalvanuovo.Id = 83
        Me.tlbSalvanuovo.Name = "tlbSalvanuovo"
        Me.tlbSalvanuovo.NTSIsCheckBox = True
        Me.tlbSalvanuovo.Visible = True
        Me.tlbRiapriDopoSalva.Caption = "Riapri doc. dopo salva"
        Me.tlbRiapriDopoSalva.GlyphPath = ""
        Me.tlbRiapriDopoSalva.Id = 84
        Me.tlbRiapriDopoSalva.Name = "tlbRiapriDopoSalva"
        Me.tlbRiapriDopoSalva.NTSIsCheckBox = True
        Me.tlbRiapriDopoSalva.Visible = True
        Me.tlbOrdinaRighe.Caption = "Ordina righe per ..."
        Me.tlbOrdinaRighe.GlyphPath = ""
        Me.tlbOrdinaRighe.Id = 76
        Me.tlbOrdinaRighe.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheCodiceArticolo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheDescrizione), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRiordinarighe, True)})
        Me.tlbOrdinaRighe.Name = "tlbOrdinaRighe"
        Me.tlbOrdinaRighe.Visible = True
        Me.tlbOrdinaRigheRiga.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbOrdinaRigheRiga.Caption = "Riga"
        Me.tlbOrdinaRigheRiga.Down = True
        Me.tlbOrdinaRigheRiga.GlyphPath = ""
        Me.tlbOrdinaRigheRiga.Id = 77
        Me.tlbOrdinaRigheRiga.Name = "tlbOrdinaRigheRiga"
        Me.tlbOrdinaRigheRiga.Visible = True
        Me.tlbOrdinaRigheCodiceArticolo.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbOrdinaRigheCodiceArticolo.Caption = "Codice articolo"
        Me.tlbOrdinaRigheCodiceArticolo.GlyphPath = ""
        Me.tlbOrdinaRigheCodiceArticolo.Id = 78
        Me.tlbOrdinaRigheCodiceArticolo.Name = "tlbOrdinaRigheCodiceArticolo"
        Me.tlbOrdinaRigheCodiceArticolo.Visible = True
        Me.tlbOrdinaRigheDescrizione.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbOrdinaRigheDescrizione.Caption = "Descrizione"
        Me.tlbOrdinaRigheDescrizione.GlyphPath = ""
        Me.tlbOrdinaRigheDescrizione.Id = 79
        Me.tlbOrdinaRigheDescrizione.Name = "tlbOrdinaRigheDescrizione"
        Me.tlbOrdinaRigheDescrizione.Visible = True
        Me.tlbRiordinarighe.Caption = "Riordina righe"
        Me.tlbRiordinarighe.GlyphPath = ""
        Me.tlbRiordinarighe.Id = 89
        Me.tlbRiordinarighe.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12)
        Me.tlbRiordinarighe.Name = "tlbRiordinarighe"
        Me.tlbRiordinarighe.NTSIsCheckBox = False
        Me.tlbRiordinarighe.Visible = True
        Me.tlbNumerazioni.Caption = "Numerazioni"
        Me.tlbNumerazioni.GlyphPath = ""
        Me.tlbNumerazioni.Id = 40
        Me.tlbNumerazioni.Name = "tlbNumerazioni"
        Me.tlbNumerazioni.NTSIsCheckBox = False
        Me.tlbNumerazioni.Visible = True
        Me.tlbTabBolli.Caption = "Tabella bolli"
        Me.tlbTabBolli.GlyphPath = ""
        Me.tlbTabBolli.Id = 41
        Me.tlbTabBolli.Name = "tlbTabBolli"
        Me.tlbTabBolli.NTSIsCheckBox = False
        Me.tlbTabBolli.Visible = True
        Me.tlbImpostaStampante.Caption = "Imposta Stampante"
        Me.tlbImpostaStampante.GlyphPath = ""
        Me.tlbImpostaStampante.Id = 16
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        Me.tlbStampaWord.Caption = "StampaWord"
        Me.tlbStampaWord.Glyph = CType(resources.GetObject("tlbStampaWord.Glyph"), System.Drawing.Image)
        Me.tlbStampaWord.GlyphPath = ""
        Me.tlbStampaWord.Id = 11
        Me.tlbStampaWord.Name = "tlbStampaWord"
        Me.tlbStampaWord.Visible = True
        Me.tlbStampaPdf.Caption = "StampaPdf"
        Me.tlbStampaPdf.Glyph = CType(resources.GetObject("tlbStampaPdf.Glyph"), System.Drawing.Image)
        Me.tlbStampaPdf.GlyphPath = ""
        Me.tlbStampaPdf.Id = 12
        Me.tlbStampaPdf.Name = "tlbStampaPdf"
        Me.tlbStampaPdf.Visible = True
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.GlyphPath = ""
        Me.tlbStampa.Id = 9
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        Me.tlbStampaVideo.Caption = "StampaVideo"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.GlyphPath = ""
        Me.tlbStampaVideo.Id = 10
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 13
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 14
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        Me.tlbApriConfiguratore.Caption = "Apri configuratore"
        Me.tlbApriConfiguratore.GlyphPath = ""
        Me.tlbApriConfiguratore.Id = 31
        Me.tlbApriConfiguratore.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F11)
        Me.tlbApriConfiguratore.Name = "tlbApriConfiguratore"
        Me.tlbApriConfiguratore.NTSIsCheckBox = False
        Me.tlbApriConfiguratore.Visible = True
        Me.tlbApriDB.Caption = "Distinta base collegata"
        Me.tlbApriDB.GlyphPath = ""
        Me.tlbApriDB.Id = 55
        Me.tlbApriDB.Name = "tlbApriDB"
        Me.tlbApriDB.NTSIsCheckBox = False
        Me.tlbApriDB.Visible = True
        Me.tlbApriOrdineCollegato.Caption = "Ordine aperto collegato"
        Me.tlbApriOrdineCollegato.GlyphPath = ""
        Me.tlbApriOrdineCollegato.Id = 73
        Me.tlbApriOrdineCollegato.Name = "tlbApriOrdineCollegato"
        Me.tlbApriOrdineCollegato.NTSIsCheckBox = False
        Me.tlbApriOrdineCollegato.Visible = True
        Me.tlbApriOffertaCollegata.Caption = "Offerta collegata"
        Me.tlbApriOffertaCollegata.GlyphPath = ""
        Me.tlbApriOffertaCollegata.Id = 74
        Me.tlbApriOffertaCollegata.Name = "tlbApriOffertaCollegata"
        Me.tlbApriOffertaCollegata.NTSIsCheckBox = False
        Me.tlbApriOffertaCollegata.Visible = True
        'FRMORGSOR_F
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(731, 475)
        Me.Controls.Add(Me.tsGsor)
        Me.Controls.Add(Me.pnTestataTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMORGSOR_F"
        Me.NTSLastControlFocussed = Me.grRighe
        Me.Text = "GESTIONE ORDINI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTestataTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTestataTop.ResumeLayout(False)
        Me.pnTestataTop.PerformLayout()
        CType(Me.edNumDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnnoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edet_datdoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_coddest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_conto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.pnPage4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPage4.ResumeLayout(False)
        CType(Me.edEt_note.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.pnPage3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPage3.ResumeLayout(False)
        CType(Me.pnPiedeTotali, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPiedeTotali.ResumeLayout(False)
        Me.pnPiedeTotali.PerformLayout()
        CType(Me.edEt_speaccv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotalev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_speacc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edResiduo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edResiduov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_speimb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_abbuono.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_speinc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_pagato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_bolli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_abbuonov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totomag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totmerce.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totmercev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totdoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_bolliv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_pagatov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_speincv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totomagv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_speimbv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totdocv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotIva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotImponib.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotIvav.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotImponibv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotSpese.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotSpesev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPiedeTrasporto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPiedeTrasporto.ResumeLayout(False)
        Me.pnPiedeTrasporto.PerformLayout()
        CType(Me.fmPa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmPa.ResumeLayout(False)
        Me.fmPa.PerformLayout()
        CType(Me.edEt_riferimpa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_cig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_cup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmProvvigioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmProvvigioni.ResumeLayout(False)
        Me.fmProvvigioni.PerformLayout()
        CType(Me.edEt_totprov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impprov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_vettor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_caustra.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_aspetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_pesonetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codaspe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_peso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totcoll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_coddest2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_porto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_vettor2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEt_acuradi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPiedeSx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPiedeSx.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGriglia.ResumeLayout(False)
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpo.ResumeLayout(False)
        Me.pnCorpo.PerformLayout()
        CType(Me.edSconto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edUltCost.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPreList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOrdinato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDispNetta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edImpegnato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDispon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        CType(Me.pnTestataDx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTestataDx.ResumeLayout(False)
        CType(Me.pnDatiTesta2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDatiTesta2.ResumeLayout(False)
        Me.pnDatiTesta2.PerformLayout()
        CType(Me.edEt_valuta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_cambio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_controp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codese.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmBanca, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmBanca.ResumeLayout(False)
        Me.fmBanca.PerformLayout()
        CType(Me.edEt_codbanc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_banc2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_banc1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_cab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_abi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmOpzioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmOpzioni.ResumeLayout(False)
        Me.fmOpzioni.PerformLayout()
        CType(Me.ckEt_scorpo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEt_flspinc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEt_flboll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datcons.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_magaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_magaz2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_scont2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_scont1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datapag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_scopag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_listino.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codpaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDatiTesta1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDatiTesta1.ResumeLayout(False)
        Me.pnDatiTesta1.PerformLayout()
        CType(Me.ckEt_flevas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEt_flstam.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_tipobf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEt_blocco.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_riferim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codagen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTestataSx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTestataSx.ResumeLayout(False)
        CType(Me.tsGsor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsGsor.ResumeLayout(False)
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
