Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart13()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL_F))
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRegCassa), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaEtichetteRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaEtichetteFinale), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbConfRegCassa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaFileTerm), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvanuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRiapriDopoSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRighe, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNumerazioni), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbTabBolli), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaPdf, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbRegCassa
        '
        Me.tlbRegCassa.Caption = "Registratore di cassa"
        Me.tlbRegCassa.GlyphPath = ""
        Me.tlbRegCassa.Id = 74
        Me.tlbRegCassa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys))
        Me.tlbRegCassa.Name = "tlbRegCassa"
        Me.tlbRegCassa.NTSIsCheckBox = False
        Me.tlbRegCassa.Visible = True
        '
        'tlbStampaEtichetteRiga
        '
        Me.tlbStampaEtichetteRiga.Caption = "Stampa etichette per riga"
        Me.tlbStampaEtichetteRiga.GlyphPath = ""
        Me.tlbStampaEtichetteRiga.Id = 18
        Me.tlbStampaEtichetteRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys))
        Me.tlbStampaEtichetteRiga.Name = "tlbStampaEtichetteRiga"
        Me.tlbStampaEtichetteRiga.Visible = True
        '
        'tlbStampaEtichetteFinale
        '
        Me.tlbStampaEtichetteFinale.Caption = "Stampa etichette finale"
        Me.tlbStampaEtichetteFinale.GlyphPath = ""
        Me.tlbStampaEtichetteFinale.Id = 21
        Me.tlbStampaEtichetteFinale.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys))
        Me.tlbStampaEtichetteFinale.Name = "tlbStampaEtichetteFinale"
        Me.tlbStampaEtichetteFinale.NTSIsCheckBox = True
        Me.tlbStampaEtichetteFinale.Visible = True
        '
        'tlbConfRegCassa
        '
        Me.tlbConfRegCassa.Caption = "Configura Registratore di Cassa"
        Me.tlbConfRegCassa.GlyphPath = ""
        Me.tlbConfRegCassa.Id = 122
        Me.tlbConfRegCassa.Name = "tlbConfRegCassa"
        Me.tlbConfRegCassa.NTSIsCheckBox = False
        Me.tlbConfRegCassa.Visible = True
        '
        'tlbImpostaFileTerm
        '
        Me.tlbImpostaFileTerm.Caption = "Imposta file terminale"
        Me.tlbImpostaFileTerm.GlyphPath = ""
        Me.tlbImpostaFileTerm.Id = 34
        Me.tlbImpostaFileTerm.Name = "tlbImpostaFileTerm"
        Me.tlbImpostaFileTerm.NTSIsCheckBox = False
        Me.tlbImpostaFileTerm.Visible = True
        '
        'tlbSalvanuovo
        '
        Me.tlbSalvanuovo.Caption = "Dopo salva -> nuovo"
        Me.tlbSalvanuovo.GlyphPath = ""
        Me.tlbSalvanuovo.Id = 105
        Me.tlbSalvanuovo.Name = "tlbSalvanuovo"
        Me.tlbSalvanuovo.NTSIsCheckBox = True
        Me.tlbSalvanuovo.Visible = True
        '
        'tlbRiapriDopoSalva
        '
        Me.tlbRiapriDopoSalva.Caption = "Riapri doc. dopo salva"
        Me.tlbRiapriDopoSalva.GlyphPath = ""
        Me.tlbRiapriDopoSalva.Id = 106
        Me.tlbRiapriDopoSalva.Name = "tlbRiapriDopoSalva"
        Me.tlbRiapriDopoSalva.NTSIsCheckBox = True
        Me.tlbRiapriDopoSalva.Visible = True
        '
        'tlbOrdinaRighe
        '
        Me.tlbOrdinaRighe.Caption = "Ordina righe per ..."
        Me.tlbOrdinaRighe.GlyphPath = ""
        Me.tlbOrdinaRighe.Id = 98
        Me.tlbOrdinaRighe.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheCodiceArticolo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheDescrizione), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRiordinarighe, True)})
        Me.tlbOrdinaRighe.Name = "tlbOrdinaRighe"
        Me.tlbOrdinaRighe.Visible = True
        '
        'tlbOrdinaRigheRiga
        '
        Me.tlbOrdinaRigheRiga.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbOrdinaRigheRiga.Caption = "Riga"
        Me.tlbOrdinaRigheRiga.Down = True
        Me.tlbOrdinaRigheRiga.GlyphPath = ""
        Me.tlbOrdinaRigheRiga.Id = 99
        Me.tlbOrdinaRigheRiga.Name = "tlbOrdinaRigheRiga"
        Me.tlbOrdinaRigheRiga.Visible = True
        '
        'tlbOrdinaRigheCodiceArticolo
        '
        Me.tlbOrdinaRigheCodiceArticolo.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbOrdinaRigheCodiceArticolo.Caption = "Codice articolo"
        Me.tlbOrdinaRigheCodiceArticolo.GlyphPath = ""
        Me.tlbOrdinaRigheCodiceArticolo.Id = 100
        Me.tlbOrdinaRigheCodiceArticolo.Name = "tlbOrdinaRigheCodiceArticolo"
        Me.tlbOrdinaRigheCodiceArticolo.Visible = True
        '
        'tlbOrdinaRigheDescrizione
        '
        Me.tlbOrdinaRigheDescrizione.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbOrdinaRigheDescrizione.Caption = "Descrizione"
        Me.tlbOrdinaRigheDescrizione.GlyphPath = ""
        Me.tlbOrdinaRigheDescrizione.Id = 101
        Me.tlbOrdinaRigheDescrizione.Name = "tlbOrdinaRigheDescrizione"
        Me.tlbOrdinaRigheDescrizione.Visible = True
        '
        'tlbRiordinarighe
        '
        Me.tlbRiordinarighe.Caption = "Riordina righe"
        Me.tlbRiordinarighe.GlyphPath = ""
        Me.tlbRiordinarighe.Id = 111
        Me.tlbRiordinarighe.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys))
        Me.tlbRiordinarighe.Name = "tlbRiordinarighe"
        Me.tlbRiordinarighe.NTSIsCheckBox = False
        Me.tlbRiordinarighe.Visible = True
        '
        'tlbNumerazioni
        '
        Me.tlbNumerazioni.Caption = "Numerazioni"
        Me.tlbNumerazioni.GlyphPath = ""
        Me.tlbNumerazioni.Id = 40
        Me.tlbNumerazioni.Name = "tlbNumerazioni"
        Me.tlbNumerazioni.NTSIsCheckBox = False
        Me.tlbNumerazioni.Visible = True
        '
        'tlbTabBolli
        '
        Me.tlbTabBolli.Caption = "Tabella bolli"
        Me.tlbTabBolli.GlyphPath = ""
        Me.tlbTabBolli.Id = 41
        Me.tlbTabBolli.Name = "tlbTabBolli"
        Me.tlbTabBolli.NTSIsCheckBox = False
        Me.tlbTabBolli.Visible = True
        '
        'tlbStampaPdf
        '
        Me.tlbStampaPdf.Caption = "StampaPdf"
        Me.tlbStampaPdf.Glyph = CType(resources.GetObject("tlbStampaPdf.Glyph"), System.Drawing.Image)
        Me.tlbStampaPdf.GlyphPath = ""
        Me.tlbStampaPdf.Id = 12
        Me.tlbStampaPdf.Name = "tlbStampaPdf"
        Me.tlbStampaPdf.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta Stampante"
        Me.tlbImpostaStampante.GlyphPath = ""
        Me.tlbImpostaStampante.Id = 16
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.GlyphPath = ""
        Me.tlbStampa.Id = 9
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "StampaVideo"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.GlyphPath = ""
        Me.tlbStampaVideo.Id = 10
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 13
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 14
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'tlbApriDB
        '
        Me.tlbApriDB.Caption = "Apri distinta base collegata"
        Me.tlbApriDB.GlyphPath = ""
        Me.tlbApriDB.Id = 55
        Me.tlbApriDB.Name = "tlbApriDB"
        Me.tlbApriDB.NTSIsCheckBox = False
        Me.tlbApriDB.Visible = True
        '
        'tlbApriOrdineCollegato
        '
        Me.tlbApriOrdineCollegato.Caption = "Ordine collegato"
        Me.tlbApriOrdineCollegato.GlyphPath = ""
        Me.tlbApriOrdineCollegato.Id = 87
        Me.tlbApriOrdineCollegato.Name = "tlbApriOrdineCollegato"
        Me.tlbApriOrdineCollegato.NTSIsCheckBox = False
        Me.tlbApriOrdineCollegato.Visible = True
        '
        'tlbApriNotaCollegata
        '
        Me.tlbApriNotaCollegata.Caption = "Nota di prelievo collegata"
        Me.tlbApriNotaCollegata.GlyphPath = ""
        Me.tlbApriNotaCollegata.Id = 88
        Me.tlbApriNotaCollegata.Name = "tlbApriNotaCollegata"
        Me.tlbApriNotaCollegata.NTSIsCheckBox = False
        Me.tlbApriNotaCollegata.Visible = True
        '
        'tlbApriBollaCtoLavcollegata
        '
        Me.tlbApriBollaCtoLavcollegata.Caption = "Bolle c/to lavoro collegato"
        Me.tlbApriBollaCtoLavcollegata.GlyphPath = ""
        Me.tlbApriBollaCtoLavcollegata.Id = 89
        Me.tlbApriBollaCtoLavcollegata.Name = "tlbApriBollaCtoLavcollegata"
        Me.tlbApriBollaCtoLavcollegata.NTSIsCheckBox = False
        Me.tlbApriBollaCtoLavcollegata.Visible = True
        '
        'tlbApriCarProdCollegato
        '
        Me.tlbApriCarProdCollegato.Caption = "Carico prod. collegato (c.to lav. NO FASI)"
        Me.tlbApriCarProdCollegato.GlyphPath = ""
        Me.tlbApriCarProdCollegato.Id = 90
        Me.tlbApriCarProdCollegato.Name = "tlbApriCarProdCollegato"
        Me.tlbApriCarProdCollegato.NTSIsCheckBox = False
        Me.tlbApriCarProdCollegato.Visible = True
        '
        'tlbApriConfiguratore
        '
        Me.tlbApriConfiguratore.Caption = "Apri configuratore"
        Me.tlbApriConfiguratore.GlyphPath = ""
        Me.tlbApriConfiguratore.Id = 94
        Me.tlbApriConfiguratore.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F11)
        Me.tlbApriConfiguratore.Name = "tlbApriConfiguratore"
        Me.tlbApriConfiguratore.NTSIsCheckBox = False
        Me.tlbApriConfiguratore.Visible = True
        '
        'FRMVEBOLL_F
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(732, 741)
        Me.Controls.Add(Me.tsBoll)
        Me.Controls.Add(Me.pnTestataTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMVEBOLL_F"
        Me.NTSLastControlFocussed = Me.grRighe
        Me.Text = "GESTIONE DOCUMENTI DI MAGAZZINO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTestataTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTestataTop.ResumeLayout(False)
        Me.pnTestataTop.PerformLayout()
        CType(Me.cbTipoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnnoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edet_datdoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_coddest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_conto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        CType(Me.pnNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnNote.ResumeLayout(False)
        CType(Me.edEt_note.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.pnPage3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPage3.ResumeLayout(False)
        CType(Me.pnPiedeTrasporto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPiedeTrasporto.ResumeLayout(False)
        Me.pnPiedeTrasporto.PerformLayout()
        CType(Me.cbEt_intra.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codntra.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmProvvigioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmProvvigioni.ResumeLayout(False)
        Me.fmProvvigioni.PerformLayout()
        CType(Me.ckEt_flprov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totprov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impprov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_vettor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmPartita, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmPartita.ResumeLayout(False)
        Me.fmPartita.PerformLayout()
        CType(Me.edEt_datpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_numpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_alfpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_annpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmInizioTrasporto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmInizioTrasporto.ResumeLayout(False)
        Me.fmInizioTrasporto.PerformLayout()
        CType(Me.edEt_oriniz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_dtiniz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codcfam.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_caustra.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_aspetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codaspe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_coddest2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_porto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_vettor2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEt_acuradi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPiedeTotali, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPiedeTotali.ResumeLayout(False)
        Me.pnPiedeTotali.PerformLayout()
        CType(Me.ckEt_flscdb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_resto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_speacc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_pagato2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_speimb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotalev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_speinc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edResiduo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_pesonetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_bolli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edResiduov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_peso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotIvav.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_abbuono.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totcoll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totmerce.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_pagato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotImponibv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_abbuonov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotSpesev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totomag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotSpese.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totmercev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totdoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_pagatov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotImponib.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_bolliv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totomagv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_speaccv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totdocv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_speincv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotIva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_speimbv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.edOrdinato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edImpegnato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSconto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edUltCost.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPreList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDispNetta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDispon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        CType(Me.pnTestataDx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTestataDx.ResumeLayout(False)
        CType(Me.pnDatiTesta2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDatiTesta2.ResumeLayout(False)
        Me.pnDatiTesta2.PerformLayout()
        CType(Me.fmPa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmPa.ResumeLayout(False)
        Me.fmPa.PerformLayout()
        CType(Me.edEt_riferimpa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_cig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_cup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_valuta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.ckXx_przbol.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEt_scorpo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEt_flspinc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEt_flboll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEt_proforma.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codese.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_causale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_cambio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_controp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_magaz2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDatiTesta1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDatiTesta1.ResumeLayout(False)
        Me.pnDatiTesta1.PerformLayout()
        CType(Me.edEt_listino.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codpaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_scopag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datapag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_tipobf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_scont2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_riferim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_scont1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_magaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codagen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTestataSx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTestataSx.ResumeLayout(False)
        CType(Me.tsBoll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsBoll.ResumeLayout(False)
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
