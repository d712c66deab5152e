Partial Class FRMORGSOR
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart15()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMORGSOR))
        '
        'tlbOggettiAssociati
        '
        Me.tlbOggettiAssociati.GlyphPath = ""
        Me.tlbOggettiAssociati.Id = 36
        Me.tlbOggettiAssociati.Name = "tlbOggettiAssociati"
        Me.tlbOggettiAssociati.NTSIsCheckBox = False
        Me.tlbOggettiAssociati.Visible = True
        '
        'tlbNavigazDoc
        '
        Me.tlbNavigazDoc.Caption = "Navigazione documenti"
        Me.tlbNavigazDoc.GlyphPath = ""
        Me.tlbNavigazDoc.Id = 66
        Me.tlbNavigazDoc.Name = "tlbNavigazDoc"
        Me.tlbNavigazDoc.NTSIsCheckBox = False
        Me.tlbNavigazDoc.Visible = True
        '
        'tlbSchedatrasporto
        '
        Me.tlbSchedatrasporto.Caption = "Scheda di trasporto"
        Me.tlbSchedatrasporto.GlyphPath = ""
        Me.tlbSchedatrasporto.Id = 75
        Me.tlbSchedatrasporto.Name = "tlbSchedatrasporto"
        Me.tlbSchedatrasporto.NTSIsCheckBox = False
        Me.tlbSchedatrasporto.Visible = True
        '
        'tlbEmail
        '
        Me.tlbEmail.Caption = "Visualizza e-mail scambiate"
        Me.tlbEmail.GlyphPath = ""
        Me.tlbEmail.Id = 81
        Me.tlbEmail.Name = "tlbEmail"
        Me.tlbEmail.Visible = True
        '
        'tlbSkype
        '
        Me.tlbSkype.Caption = "Chiama con Skype"
        Me.tlbSkype.GlyphPath = ""
        Me.tlbSkype.Id = 95
        Me.tlbSkype.Name = "tlbSkype"
        Me.tlbSkype.Visible = True
        '
        'tlbMnuRecord
        '
        Me.tlbMnuRecord.Caption = "&Menu Riga"
        Me.tlbMnuRecord.GlyphPath = ""
        Me.tlbMnuRecord.Id = 8
        Me.tlbMnuRecord.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecMov), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecOrd), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpCollegati, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbLavCollegate), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSeleziona, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDocCollegati), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNoteRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoomRigheOff), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCopiaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIncollaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInsRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDettQtaDate, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisDispComm), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisDispVariante), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisDettEvasione), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNavigazMrp), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicalcolaColliQta, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicalcolaListini), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvaCondPart), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancRigheSel), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOggettiAssociatiRiga, True)})
        Me.tlbMnuRecord.Name = "tlbMnuRecord"
        Me.tlbMnuRecord.Visible = True
        '
        'tlbPrecMov
        '
        Me.tlbPrecMov.Caption = "Mostra precedenti movimenti"
        Me.tlbPrecMov.GlyphPath = ""
        Me.tlbPrecMov.Id = 57
        Me.tlbPrecMov.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys))
        Me.tlbPrecMov.Name = "tlbPrecMov"
        Me.tlbPrecMov.NTSIsCheckBox = False
        Me.tlbPrecMov.Visible = True
        '
        'tlbPrecOrd
        '
        Me.tlbPrecOrd.Caption = "Mostra precedenti ordini"
        Me.tlbPrecOrd.GlyphPath = ""
        Me.tlbPrecOrd.Id = 58
        Me.tlbPrecOrd.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
        Me.tlbPrecOrd.Name = "tlbPrecOrd"
        Me.tlbPrecOrd.NTSIsCheckBox = False
        Me.tlbPrecOrd.Visible = True
        '
        'tlbImpCollegati
        '
        Me.tlbImpCollegati.Caption = "Impegni collegati"
        Me.tlbImpCollegati.GlyphPath = ""
        Me.tlbImpCollegati.Id = 53
        Me.tlbImpCollegati.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys))
        Me.tlbImpCollegati.Name = "tlbImpCollegati"
        Me.tlbImpCollegati.NTSIsCheckBox = False
        Me.tlbImpCollegati.Visible = True
        '
        'tlbLavCollegate
        '
        Me.tlbLavCollegate.Caption = "Lavorazioni collegate"
        Me.tlbLavCollegate.GlyphPath = ""
        Me.tlbLavCollegate.Id = 54
        Me.tlbLavCollegate.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys))
        Me.tlbLavCollegate.Name = "tlbLavCollegate"
        Me.tlbLavCollegate.NTSIsCheckBox = False
        Me.tlbLavCollegate.Visible = True
        '
        'tlbSeleziona
        '
        Me.tlbSeleziona.Caption = "SELEZIONA"
        Me.tlbSeleziona.GlyphPath = ""
        Me.tlbSeleziona.Id = 47
        Me.tlbSeleziona.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezDaTerm), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDaLista), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInsRigheDaFigliDB), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImport), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbExport), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelectDeselect), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezArtAcc, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezArtSucc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezLottoUbicaz, True)})
        Me.tlbSeleziona.Name = "tlbSeleziona"
        Me.tlbSeleziona.Visible = True
        '
        'tlbSelezDaTerm
        '
        Me.tlbSelezDaTerm.Caption = "Da terminale"
        Me.tlbSelezDaTerm.GlyphPath = ""
        Me.tlbSelezDaTerm.Id = 50
        Me.tlbSelezDaTerm.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys))
        Me.tlbSelezDaTerm.Name = "tlbSelezDaTerm"
        Me.tlbSelezDaTerm.NTSIsCheckBox = False
        Me.tlbSelezDaTerm.Visible = True
        '
        'tlbDaLista
        '
        Me.tlbDaLista.Caption = "Da lista selezionata"
        Me.tlbDaLista.GlyphPath = ""
        Me.tlbDaLista.Id = 88
        Me.tlbDaLista.Name = "tlbDaLista"
        Me.tlbDaLista.Visible = True
        '
        'tlbInsRigheDaFigliDB
        '
        Me.tlbInsRigheDaFigliDB.Caption = "Inserisci righe da figli di DB"
        Me.tlbInsRigheDaFigliDB.GlyphPath = ""
        Me.tlbInsRigheDaFigliDB.Id = 91
        Me.tlbInsRigheDaFigliDB.Name = "tlbInsRigheDaFigliDB"
        Me.tlbInsRigheDaFigliDB.NTSIsCheckBox = False
        Me.tlbInsRigheDaFigliDB.Visible = True
        '
        'tlbImport
        '
        Me.tlbImport.Caption = "Importa righe"
        Me.tlbImport.GlyphPath = ""
        Me.tlbImport.Id = 85
        Me.tlbImport.Name = "tlbImport"
        Me.tlbImport.Visible = True
        '
        'tlbExport
        '
        Me.tlbExport.Caption = "Esporta righe selezionate"
        Me.tlbExport.GlyphPath = ""
        Me.tlbExport.Id = 86
        Me.tlbExport.Name = "tlbExport"
        Me.tlbExport.Visible = True
        '
        'tlbSelectDeselect
        '
        Me.tlbSelectDeselect.Caption = "Seleziona\deseleziona le righe da esportare"
        Me.tlbSelectDeselect.GlyphPath = ""
        Me.tlbSelectDeselect.Id = 87
        Me.tlbSelectDeselect.Name = "tlbSelectDeselect"
        Me.tlbSelectDeselect.Visible = True
        '
        'tlbSelezArtAcc
        '
        Me.tlbSelezArtAcc.Caption = "Articolo accessorio"
        Me.tlbSelezArtAcc.GlyphPath = ""
        Me.tlbSelezArtAcc.Id = 51
        Me.tlbSelezArtAcc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys))
        Me.tlbSelezArtAcc.Name = "tlbSelezArtAcc"
        Me.tlbSelezArtAcc.NTSIsCheckBox = False
        Me.tlbSelezArtAcc.Visible = True
        '
        'tlbSelezArtSucc
        '
        Me.tlbSelezArtSucc.Caption = "Articolo succedaneo"
        Me.tlbSelezArtSucc.GlyphPath = ""
        Me.tlbSelezArtSucc.Id = 52
        Me.tlbSelezArtSucc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys))
        Me.tlbSelezArtSucc.Name = "tlbSelezArtSucc"
        Me.tlbSelezArtSucc.NTSIsCheckBox = False
        Me.tlbSelezArtSucc.Visible = True
        '
        'tlbSelezLottoUbicaz
        '
        Me.tlbSelezLottoUbicaz.Caption = "Lotti / ubicazioni aperti"
        Me.tlbSelezLottoUbicaz.GlyphPath = ""
        Me.tlbSelezLottoUbicaz.Id = 26
        Me.tlbSelezLottoUbicaz.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys))
        Me.tlbSelezLottoUbicaz.Name = "tlbSelezLottoUbicaz"
        Me.tlbSelezLottoUbicaz.NTSIsCheckBox = False
        Me.tlbSelezLottoUbicaz.Visible = True
        '
        'tlbApriDocCollegati
        '
        Me.tlbApriDocCollegati.Caption = "APRI"
        Me.tlbApriDocCollegati.GlyphPath = ""
        Me.tlbApriDocCollegati.Id = 72
        Me.tlbApriDocCollegati.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriOrdineCollegato), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriOffertaCollegata), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDB, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriConfiguratore)})
        Me.tlbApriDocCollegati.Name = "tlbApriDocCollegati"
        Me.tlbApriDocCollegati.Visible = True
        '
        'tlbApriOrdineCollegato
        '
        Me.tlbApriOrdineCollegato.Caption = "Ordine aperto collegato"
        Me.tlbApriOrdineCollegato.GlyphPath = ""
        Me.tlbApriOrdineCollegato.Id = 73
        Me.tlbApriOrdineCollegato.Name = "tlbApriOrdineCollegato"
        Me.tlbApriOrdineCollegato.NTSIsCheckBox = False
        Me.tlbApriOrdineCollegato.Visible = True
        '
        'tlbApriOffertaCollegata
        '
        Me.tlbApriOffertaCollegata.Caption = "Offerta collegata"
        Me.tlbApriOffertaCollegata.GlyphPath = ""
        Me.tlbApriOffertaCollegata.Id = 74
        Me.tlbApriOffertaCollegata.Name = "tlbApriOffertaCollegata"
        Me.tlbApriOffertaCollegata.NTSIsCheckBox = False
        Me.tlbApriOffertaCollegata.Visible = True
        '
        'tlbApriDB
        '
        Me.tlbApriDB.Caption = "Distinta base collegata"
        Me.tlbApriDB.GlyphPath = ""
        Me.tlbApriDB.Id = 55
        Me.tlbApriDB.Name = "tlbApriDB"
        Me.tlbApriDB.NTSIsCheckBox = False
        Me.tlbApriDB.Visible = True
        '
        'tlbApriConfiguratore
        '
        Me.tlbApriConfiguratore.Caption = "Apri configuratore"
        Me.tlbApriConfiguratore.GlyphPath = ""
        Me.tlbApriConfiguratore.Id = 31
        Me.tlbApriConfiguratore.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F11)
        Me.tlbApriConfiguratore.Name = "tlbApriConfiguratore"
        Me.tlbApriConfiguratore.NTSIsCheckBox = False
        Me.tlbApriConfiguratore.Visible = True
        '
        'tlbNoteRiga
        '
        Me.tlbNoteRiga.Caption = "&Note Riga"
        Me.tlbNoteRiga.GlyphPath = ""
        Me.tlbNoteRiga.Id = 25
        Me.tlbNoteRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys))
        Me.tlbNoteRiga.Name = "tlbNoteRiga"
        Me.tlbNoteRiga.NTSIsCheckBox = False
        Me.tlbNoteRiga.Visible = True
        '
        'tlbZoomRigheOff
        '
        Me.tlbZoomRigheOff.Caption = "Zoom righe di offerte per articolo"
        Me.tlbZoomRigheOff.GlyphPath = ""
        Me.tlbZoomRigheOff.Id = 44
        Me.tlbZoomRigheOff.Name = "tlbZoomRigheOff"
        Me.tlbZoomRigheOff.NTSIsCheckBox = False
        Me.tlbZoomRigheOff.Visible = True
        '
        'tlbCopiaRiga
        '
        Me.tlbCopiaRiga.Caption = "Copia riga"
        Me.tlbCopiaRiga.GlyphPath = ""
        Me.tlbCopiaRiga.Id = 45
        Me.tlbCopiaRiga.Name = "tlbCopiaRiga"
        Me.tlbCopiaRiga.NTSIsCheckBox = False
        Me.tlbCopiaRiga.Visible = True
        '
        'tlbIncollaRiga
        '
        Me.tlbIncollaRiga.Caption = "Incolla riga"
        Me.tlbIncollaRiga.GlyphPath = ""
        Me.tlbIncollaRiga.Id = 46
        Me.tlbIncollaRiga.Name = "tlbIncollaRiga"
        Me.tlbIncollaRiga.NTSIsCheckBox = False
        Me.tlbIncollaRiga.Visible = True
        '
        'tlbInsRiga
        '
        Me.tlbInsRiga.Caption = "Inserisci riga"
        Me.tlbInsRiga.GlyphPath = ""
        Me.tlbInsRiga.Id = 65
        Me.tlbInsRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys))
        Me.tlbInsRiga.Name = "tlbInsRiga"
        Me.tlbInsRiga.NTSIsCheckBox = False
        Me.tlbInsRiga.Visible = True
        '
        'tlbDettQtaDate
        '
        Me.tlbDettQtaDate.Caption = "Dettaglio quantità/date"
        Me.tlbDettQtaDate.GlyphPath = ""
        Me.tlbDettQtaDate.Id = 56
        Me.tlbDettQtaDate.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys))
        Me.tlbDettQtaDate.Name = "tlbDettQtaDate"
        Me.tlbDettQtaDate.NTSIsCheckBox = False
        Me.tlbDettQtaDate.Visible = True
        '
        'tlbVisDispComm
        '
        Me.tlbVisDispComm.Caption = "Visualizza disponibilità commessa"
        Me.tlbVisDispComm.GlyphPath = ""
        Me.tlbVisDispComm.Id = 62
        Me.tlbVisDispComm.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys))
        Me.tlbVisDispComm.Name = "tlbVisDispComm"
        Me.tlbVisDispComm.NTSIsCheckBox = False
        Me.tlbVisDispComm.Visible = True
        '
        'tlbVisDispVariante
        '
        Me.tlbVisDispVariante.Caption = "Visualizza disponibilità variante/art. TCO"
        Me.tlbVisDispVariante.GlyphPath = ""
        Me.tlbVisDispVariante.Id = 63
        Me.tlbVisDispVariante.Name = "tlbVisDispVariante"
        Me.tlbVisDispVariante.NTSIsCheckBox = False
        Me.tlbVisDispVariante.Visible = True
        '
        'tlbVisDettEvasione
        '
        Me.tlbVisDettEvasione.Caption = "Visualizza dettaglio evasione"
        Me.tlbVisDettEvasione.GlyphPath = ""
        Me.tlbVisDettEvasione.Id = 68
        Me.tlbVisDettEvasione.Name = "tlbVisDettEvasione"
        Me.tlbVisDettEvasione.NTSIsCheckBox = False
        Me.tlbVisDettEvasione.Visible = True
        '
        'tlbNavigazMrp
        '
        Me.tlbNavigazMrp.Caption = "Navigazione MRP"
        Me.tlbNavigazMrp.GlyphPath = ""
        Me.tlbNavigazMrp.Id = 37
        Me.tlbNavigazMrp.Name = "tlbNavigazMrp"
        Me.tlbNavigazMrp.NTSIsCheckBox = False
        Me.tlbNavigazMrp.Visible = True
        '
        'tlbRicalcolaColliQta
        '
        Me.tlbRicalcolaColliQta.Caption = "Ricalcola colli da quantità"
        Me.tlbRicalcolaColliQta.GlyphPath = ""
        Me.tlbRicalcolaColliQta.Id = 42
        Me.tlbRicalcolaColliQta.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbRicalcolaColliQta.Name = "tlbRicalcolaColliQta"
        Me.tlbRicalcolaColliQta.NTSIsCheckBox = False
        Me.tlbRicalcolaColliQta.Visible = True
        '
        'tlbRicalcolaListini
        '
        Me.tlbRicalcolaListini.Caption = "Ricalcola listini"
        Me.tlbRicalcolaListini.GlyphPath = ""
        Me.tlbRicalcolaListini.Id = 60
        Me.tlbRicalcolaListini.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys))
        Me.tlbRicalcolaListini.Name = "tlbRicalcolaListini"
        Me.tlbRicalcolaListini.NTSIsCheckBox = False
        Me.tlbRicalcolaListini.Visible = True
        '
        'tlbSalvaCondPart
        '
        Me.tlbSalvaCondPart.Caption = "Salva condizioni particolari"
        Me.tlbSalvaCondPart.GlyphPath = ""
        Me.tlbSalvaCondPart.Id = 61
        Me.tlbSalvaCondPart.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys))
        Me.tlbSalvaCondPart.Name = "tlbSalvaCondPart"
        Me.tlbSalvaCondPart.NTSIsCheckBox = False
        Me.tlbSalvaCondPart.Visible = True
        '
        'tlbCancRigheSel
        '
        Me.tlbCancRigheSel.Caption = "Cancella righe selezionate"
        Me.tlbCancRigheSel.GlyphPath = ""
        Me.tlbCancRigheSel.Id = 94
        Me.tlbCancRigheSel.Name = "tlbCancRigheSel"
        Me.tlbCancRigheSel.NTSIsCheckBox = False
        Me.tlbCancRigheSel.Visible = True
        '
        'tlbOggettiAssociatiRiga
        '
        Me.tlbOggettiAssociatiRiga.Caption = "Oggetti associati di riga"
        Me.tlbOggettiAssociatiRiga.GlyphPath = ""
        Me.tlbOggettiAssociatiRiga.Id = 97
        Me.tlbOggettiAssociatiRiga.Name = "tlbOggettiAssociatiRiga"
        Me.tlbOggettiAssociatiRiga.NTSIsCheckBox = False
        Me.tlbOggettiAssociatiRiga.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 15
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCambioDitta, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaEtichetteRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaEtichetteFinale), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaFileTerm, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicaricaGreg), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvanuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRiapriDopoSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRighe, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPersVend, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPersAcq), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNumerazioni), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbTabBolli), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbCambioDitta
        '
        Me.tlbCambioDitta.Caption = "Cambio ditta"
        Me.tlbCambioDitta.GlyphPath = ""
        Me.tlbCambioDitta.Id = 82
        Me.tlbCambioDitta.Name = "tlbCambioDitta"
        Me.tlbCambioDitta.NTSIsCheckBox = False
        Me.tlbCambioDitta.Visible = True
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
        'tlbImpostaFileTerm
        '
        Me.tlbImpostaFileTerm.Caption = "Imposta file terminale"
        Me.tlbImpostaFileTerm.GlyphPath = ""
        Me.tlbImpostaFileTerm.Id = 34
        Me.tlbImpostaFileTerm.Name = "tlbImpostaFileTerm"
        Me.tlbImpostaFileTerm.NTSIsCheckBox = False
        Me.tlbImpostaFileTerm.Visible = True
        '
        'tlbRicaricaGreg
        '
        Me.tlbRicaricaGreg.Caption = "Ricarica configurazioni"
        Me.tlbRicaricaGreg.GlyphPath = ""
        Me.tlbRicaricaGreg.Id = 32
        Me.tlbRicaricaGreg.Name = "tlbRicaricaGreg"
        Me.tlbRicaricaGreg.NTSIsCheckBox = False
        Me.tlbRicaricaGreg.Visible = True
        '
        'tlbSalvanuovo
        '
        Me.tlbSalvanuovo.Caption = "Dopo salva -> nuovo"
        Me.tlbSalvanuovo.GlyphPath = ""
        Me.tlbSalvanuovo.Id = 83
        Me.tlbSalvanuovo.Name = "tlbSalvanuovo"
        Me.tlbSalvanuovo.NTSIsCheckBox = True
        Me.tlbSalvanuovo.Visible = True
        '
        'tlbRiapriDopoSalva
        '
        Me.tlbRiapriDopoSalva.Caption = "Riapri doc. dopo salva"
        Me.tlbRiapriDopoSalva.GlyphPath = ""
        Me.tlbRiapriDopoSalva.Id = 84
        Me.tlbRiapriDopoSalva.Name = "tlbRiapriDopoSalva"
        Me.tlbRiapriDopoSalva.NTSIsCheckBox = True
        Me.tlbRiapriDopoSalva.Visible = True
        '
        'tlbOrdinaRighe
        '
        Me.tlbOrdinaRighe.Caption = "Ordina righe per ..."
        Me.tlbOrdinaRighe.GlyphPath = ""
        Me.tlbOrdinaRighe.Id = 76
        Me.tlbOrdinaRighe.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheCodiceArticolo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheDescrizione), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheCommessa), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRiordinarighe, True)})
        Me.tlbOrdinaRighe.Name = "tlbOrdinaRighe"
        Me.tlbOrdinaRighe.Visible = True
        '
        'tlbOrdinaRigheRiga
        '
        Me.tlbOrdinaRigheRiga.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbOrdinaRigheRiga.Caption = "Riga"
        Me.tlbOrdinaRigheRiga.Down = True
        Me.tlbOrdinaRigheRiga.GlyphPath = ""
        Me.tlbOrdinaRigheRiga.Id = 77
        Me.tlbOrdinaRigheRiga.Name = "tlbOrdinaRigheRiga"
        Me.tlbOrdinaRigheRiga.Visible = True
        '
        'tlbOrdinaRigheCodiceArticolo
        '
        Me.tlbOrdinaRigheCodiceArticolo.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbOrdinaRigheCodiceArticolo.Caption = "Codice articolo"
        Me.tlbOrdinaRigheCodiceArticolo.GlyphPath = ""
        Me.tlbOrdinaRigheCodiceArticolo.Id = 78
        Me.tlbOrdinaRigheCodiceArticolo.Name = "tlbOrdinaRigheCodiceArticolo"
        Me.tlbOrdinaRigheCodiceArticolo.Visible = True
        '
        'tlbOrdinaRigheDescrizione
        '
        Me.tlbOrdinaRigheDescrizione.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbOrdinaRigheDescrizione.Caption = "Descrizione"
        Me.tlbOrdinaRigheDescrizione.GlyphPath = ""
        Me.tlbOrdinaRigheDescrizione.Id = 79
        Me.tlbOrdinaRigheDescrizione.Name = "tlbOrdinaRigheDescrizione"
        Me.tlbOrdinaRigheDescrizione.Visible = True
        '
        'tlbOrdinaRigheCommessa
        '
        Me.tlbOrdinaRigheCommessa.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbOrdinaRigheCommessa.Caption = "Commessa"
        Me.tlbOrdinaRigheCommessa.GlyphPath = ""
        Me.tlbOrdinaRigheCommessa.Id = 80
        Me.tlbOrdinaRigheCommessa.Name = "tlbOrdinaRigheCommessa"
        Me.tlbOrdinaRigheCommessa.Visible = True
        '
        'tlbRiordinarighe
        '
        Me.tlbRiordinarighe.Caption = "Riordina righe"
        Me.tlbRiordinarighe.GlyphPath = ""
        Me.tlbRiordinarighe.Id = 89
        Me.tlbRiordinarighe.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys))
        Me.tlbRiordinarighe.Name = "tlbRiordinarighe"
        Me.tlbRiordinarighe.NTSIsCheckBox = False
        Me.tlbRiordinarighe.Visible = True
        '
        'tlbPersVend
        '
        Me.tlbPersVend.Caption = "Personalizzaz. vendite"
        Me.tlbPersVend.GlyphPath = ""
        Me.tlbPersVend.Id = 38
        Me.tlbPersVend.Name = "tlbPersVend"
        Me.tlbPersVend.NTSIsCheckBox = False
        Me.tlbPersVend.Visible = True
        '
        'tlbPersAcq
        '
        Me.tlbPersAcq.Caption = "Personalizzaz. acquisti"
        Me.tlbPersAcq.GlyphPath = ""
        Me.tlbPersAcq.Id = 39
        Me.tlbPersAcq.Name = "tlbPersAcq"
        Me.tlbPersAcq.NTSIsCheckBox = False
        Me.tlbPersAcq.Visible = True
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
        'tlbStampaWord
        '
        Me.tlbStampaWord.Caption = "StampaWord"
        Me.tlbStampaWord.Glyph = CType(resources.GetObject("tlbStampaWord.Glyph"), System.Drawing.Image)
        Me.tlbStampaWord.GlyphPath = ""
        Me.tlbStampaWord.Id = 11
        Me.tlbStampaWord.Name = "tlbStampaWord"
        Me.tlbStampaWord.Visible = True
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
        'FRMORGSOR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(747, 513)
        Me.Controls.Add(Me.tsGsor)
        Me.Controls.Add(Me.pnTestataTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMORGSOR"
        Me.NTSLastControlFocussed = Me.grRighe
        Me.Text = "GESTIONE ORDINI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTestataTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTestataTop.ResumeLayout(False)
        CType(Me.pnTestataClforn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTestataClforn.ResumeLayout(False)
        Me.pnTestataClforn.PerformLayout()
        CType(Me.ckLayout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edet_datdoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_coddest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_conto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmDocumento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDocumento.ResumeLayout(False)
        CType(Me.edAnnoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.pnPage4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPage4.ResumeLayout(False)
        CType(Me.edEt_note.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnNoteVarie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnNoteVarie.ResumeLayout(False)
        CType(Me.fmPa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmPa.ResumeLayout(False)
        Me.fmPa.PerformLayout()
        CType(Me.edEt_riferimpa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_cig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_cup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.pnPage3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPage3.ResumeLayout(False)
        Me.pnPage3.PerformLayout()
        CType(Me.edEt_codcfam.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmTco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTco.ResumeLayout(False)
        Me.fmTco.PerformLayout()
        CType(Me.edEt_annotco.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codstag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmProvvigioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmProvvigioni.ResumeLayout(False)
        Me.fmProvvigioni.PerformLayout()
        CType(Me.edEt_codagen2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totprov2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totprov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impprov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmPartita, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmPartita.ResumeLayout(False)
        Me.fmPartita.PerformLayout()
        CType(Me.edEt_datpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_numpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_alfpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_annpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmTrasporto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTrasporto.ResumeLayout(False)
        Me.fmTrasporto.PerformLayout()
        CType(Me.edEt_aspetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_pesonetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_peso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_totcoll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_porto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEt_acuradi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_vettor2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_coddest2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codaspe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_caustra.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmSpese, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmSpese.ResumeLayout(False)
        Me.fmSpese.PerformLayout()

    End Sub

End Class
