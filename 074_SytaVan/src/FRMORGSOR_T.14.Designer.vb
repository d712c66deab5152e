Partial Public Class FRMORGSOR_T
    Inherits SytaVan.FRM__CHIL
    Private Sub InitializeComponentPart15()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMORGSOR_T))
        '
        'tlbZoom
        '
        tlbZoom.ItemShortcut = (New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5))
        tlbZoom.Name = "tlbZoom"
        tlbZoom.Visible = True
        '
        'tlbApriDocPrec
        '
        tlbApriDocPrec.Caption = "Passa a documento precedente"
        tlbApriDocPrec.Glyph = CType(resources.GetObject("tlbApriDocPrec.Glyph"), System.Drawing.Image)
        tlbApriDocPrec.GlyphPath = ""
        tlbApriDocPrec.Id = 92
        tlbApriDocPrec.Name = "tlbApriDocPrec"
        tlbApriDocPrec.Visible = True
        '
        'tlbApriDocSucc
        '
        tlbApriDocSucc.Caption = "Passa a documento successivo"
        tlbApriDocSucc.Glyph = CType(resources.GetObject("tlbApriDocSucc.Glyph"), System.Drawing.Image)
        tlbApriDocSucc.GlyphPath = ""
        tlbApriDocSucc.Id = 93
        tlbApriDocSucc.Name = "tlbApriDocSucc"
        tlbApriDocSucc.Visible = True
        '
        'tlbRecordCancella
        '
        tlbRecordCancella.Caption = "Cancella riga"
        tlbRecordCancella.Glyph = CType(resources.GetObject("tlbRecordCancella.Glyph"), System.Drawing.Image)
        tlbRecordCancella.GlyphPath = ""
        tlbRecordCancella.Id = 6
        tlbRecordCancella.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4)))
        tlbRecordCancella.Name = "tlbRecordCancella"
        tlbRecordCancella.Visible = True
        '
        'tlbRecordRipristina
        '
        tlbRecordRipristina.Caption = "Ripristina riga"
        tlbRecordRipristina.Glyph = CType(resources.GetObject("tlbRecordRipristina.Glyph"), System.Drawing.Image)
        tlbRecordRipristina.GlyphPath = ""
        tlbRecordRipristina.Id = 7
        tlbRecordRipristina.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8)))
        tlbRecordRipristina.Name = "tlbRecordRipristina"
        tlbRecordRipristina.Visible = True
        '
        'tlbSelOfferta
        '
        tlbSelOfferta.Caption = "Seleziona offerte"
        tlbSelOfferta.Glyph = CType(resources.GetObject("tlbSelOfferta.Glyph"), System.Drawing.Image)
        tlbSelOfferta.GlyphPath = ""
        tlbSelOfferta.Id = 30
        tlbSelOfferta.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or (System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4))))
        tlbSelOfferta.Name = "tlbSelOfferta"
        tlbSelOfferta.Visible = True
        '
        'tlbDettaglioTCO
        '
        tlbDettaglioTCO.Caption = "Dettaglio quantità 'Taglie e colori'"
        tlbDettaglioTCO.Glyph = CType(resources.GetObject("tlbDettaglioTCO.Glyph"), System.Drawing.Image)
        tlbDettaglioTCO.GlyphPath = ""
        tlbDettaglioTCO.Id = 28
        tlbDettaglioTCO.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q)))
        tlbDettaglioTCO.Name = "tlbDettaglioTCO"
        tlbDettaglioTCO.Visible = True
        '
        'tlbMnuFile
        '
        tlbMnuFile.Caption = "&Testata"
        tlbMnuFile.GlyphPath = ""
        tlbMnuFile.Id = 24
        tlbMnuFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(tlbNuovoOrdineDaPrec), New DevExpress.XtraBars.LinkPersistInfo(tlbDatiContabiliSintetici), New DevExpress.XtraBars.LinkPersistInfo(tlbModifNumOrd), New DevExpress.XtraBars.LinkPersistInfo(tlbRicalcPrzScnPro), New DevExpress.XtraBars.LinkPersistInfo(tlbZoomBanche, True), New DevExpress.XtraBars.LinkPersistInfo(tlbVisDettTCO), New DevExpress.XtraBars.LinkPersistInfo(tlbGenNumComm, True), New DevExpress.XtraBars.LinkPersistInfo(tlbApriChiamata, True), New DevExpress.XtraBars.LinkPersistInfo(tlbOggettiAssociati), New DevExpress.XtraBars.LinkPersistInfo(tlbNavigazDoc), New DevExpress.XtraBars.LinkPersistInfo(tlbSchedatrasporto, True), New DevExpress.XtraBars.LinkPersistInfo(tlbEmail), New DevExpress.XtraBars.LinkPersistInfo(tlbSkype)})
        tlbMnuFile.Name = "tlbMnuFile"
        tlbMnuFile.Visible = True
        '
        'tlbNuovoOrdineDaPrec
        '
        tlbNuovoOrdineDaPrec.Caption = "Nuovo Ordine da precedente"
        tlbNuovoOrdineDaPrec.GlyphPath = ""
        tlbNuovoOrdineDaPrec.Id = 17
        tlbNuovoOrdineDaPrec.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2)))
        tlbNuovoOrdineDaPrec.Name = "tlbNuovoOrdineDaPrec"
        tlbNuovoOrdineDaPrec.Visible = True
        '
        'tlbDatiContabiliSintetici
        '
        tlbDatiContabiliSintetici.Caption = "Dati contabili sintetici"
        tlbDatiContabiliSintetici.GlyphPath = ""
        tlbDatiContabiliSintetici.Id = 23
        tlbDatiContabiliSintetici.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D)))
        tlbDatiContabiliSintetici.Name = "tlbDatiContabiliSintetici"
        tlbDatiContabiliSintetici.Visible = True
        '
        'tlbModifNumOrd
        '
        tlbModifNumOrd.Caption = "Modifica numero ordine"
        tlbModifNumOrd.GlyphPath = ""
        tlbModifNumOrd.Id = 33
        tlbModifNumOrd.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M)))
        tlbModifNumOrd.Name = "tlbModifNumOrd"
        tlbModifNumOrd.NTSIsCheckBox = False
        tlbModifNumOrd.Visible = True
        '
        'tlbRicalcPrzScnPro
        '
        tlbRicalcPrzScnPro.Caption = "Ricalcola prezzi/sconti/provvigioni"
        tlbRicalcPrzScnPro.GlyphPath = ""
        tlbRicalcPrzScnPro.Id = 97
        tlbRicalcPrzScnPro.Name = "tlbRicalcPrzScnPro"
        tlbRicalcPrzScnPro.Visible = True
        '
        'tlbZoomBanche
        '
        tlbZoomBanche.Caption = "Zoom banche"
        tlbZoomBanche.GlyphPath = ""
        tlbZoomBanche.Id = 43
        tlbZoomBanche.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5)))
        tlbZoomBanche.Name = "tlbZoomBanche"
        tlbZoomBanche.NTSIsCheckBox = False
        tlbZoomBanche.Visible = True
        '
        'tlbVisDettTCO
        '
        tlbVisDettTCO.Caption = "Visualizza dettagli per taglia"
        tlbVisDettTCO.GlyphPath = ""
        tlbVisDettTCO.Id = 64
        tlbVisDettTCO.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T)))
        tlbVisDettTCO.Name = "tlbVisDettTCO"
        tlbVisDettTCO.NTSIsCheckBox = False
        tlbVisDettTCO.Visible = True
        '
        'tlbGenNumComm
        '
        tlbGenNumComm.Caption = "Genera numero di commessa"
        tlbGenNumComm.GlyphPath = ""
        tlbGenNumComm.Id = 59
        tlbGenNumComm.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6)))
        tlbGenNumComm.Name = "tlbGenNumComm"
        tlbGenNumComm.NTSIsCheckBox = False
        tlbGenNumComm.Visible = True
        '
        'tlbApriChiamata
        '
        tlbApriChiamata.Caption = "Apri chiamata"
        tlbApriChiamata.GlyphPath = ""
        tlbApriChiamata.Id = 35
        tlbApriChiamata.Name = "tlbApriChiamata"
        tlbApriChiamata.NTSIsCheckBox = False
        tlbApriChiamata.Visible = True
        '
        'tlbOggettiAssociati
        '
        tlbOggettiAssociati.Caption = "Oggetti associati"
        tlbOggettiAssociati.GlyphPath = ""
        tlbOggettiAssociati.Id = 36
        tlbOggettiAssociati.Name = "tlbOggettiAssociati"
        tlbOggettiAssociati.NTSIsCheckBox = False
        tlbOggettiAssociati.Visible = True
        '
        'tlbNavigazDoc
        '
        tlbNavigazDoc.Caption = "Navigazione documenti"
        tlbNavigazDoc.GlyphPath = ""
        tlbNavigazDoc.Id = 66
        tlbNavigazDoc.Name = "tlbNavigazDoc"
        tlbNavigazDoc.NTSIsCheckBox = False
        tlbNavigazDoc.Visible = True
        '
        'tlbSchedatrasporto
        '
        tlbSchedatrasporto.Caption = "Scheda di trasporto"
        tlbSchedatrasporto.GlyphPath = ""
        tlbSchedatrasporto.Id = 75
        tlbSchedatrasporto.Name = "tlbSchedatrasporto"
        tlbSchedatrasporto.NTSIsCheckBox = False
        tlbSchedatrasporto.Visible = True
        '
        'tlbEmail
        '
        tlbEmail.Caption = "Visualizza e-mail scambiate"
        tlbEmail.GlyphPath = ""
        tlbEmail.Id = 81
        tlbEmail.Name = "tlbEmail"
        tlbEmail.Visible = True
        '
        'tlbSkype
        '
        tlbSkype.Caption = "Chiama con Skype"
        tlbSkype.GlyphPath = ""
        tlbSkype.Id = 95
        tlbSkype.Name = "tlbSkype"
        tlbSkype.Visible = True
        '
        'tlbMnuRecord
        '
        tlbMnuRecord.Caption = "&Menu Riga"
        tlbMnuRecord.GlyphPath = ""
        tlbMnuRecord.Id = 8
        tlbMnuRecord.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(tlbPrecMov), New DevExpress.XtraBars.LinkPersistInfo(tlbPrecOrd), New DevExpress.XtraBars.LinkPersistInfo(tlbImpCollegati, True), New DevExpress.XtraBars.LinkPersistInfo(tlbLavCollegate), New DevExpress.XtraBars.LinkPersistInfo(tlbSeleziona, True), New DevExpress.XtraBars.LinkPersistInfo(tlbApriDocCollegati), New DevExpress.XtraBars.LinkPersistInfo(tlbNoteRiga, True), New DevExpress.XtraBars.LinkPersistInfo(tlbZoomRigheOff), New DevExpress.XtraBars.LinkPersistInfo(tlbCopiaRiga), New DevExpress.XtraBars.LinkPersistInfo(tlbIncollaRiga), New DevExpress.XtraBars.LinkPersistInfo(tlbInsRiga), New DevExpress.XtraBars.LinkPersistInfo(tlbDettQtaDate, True), New DevExpress.XtraBars.LinkPersistInfo(tlbVisDispComm), New DevExpress.XtraBars.LinkPersistInfo(tlbVisDispVariante), New DevExpress.XtraBars.LinkPersistInfo(tlbVisDettEvasione), New DevExpress.XtraBars.LinkPersistInfo(tlbNavigazMrp), New DevExpress.XtraBars.LinkPersistInfo(tlbRicalcolaColliQta, True), New DevExpress.XtraBars.LinkPersistInfo(tlbRicalcolaListini), New DevExpress.XtraBars.LinkPersistInfo(tlbSalvaCondPart), New DevExpress.XtraBars.LinkPersistInfo(tlbCancRigheSel)})
        tlbMnuRecord.Name = "tlbMnuRecord"
        tlbMnuRecord.Visible = True
        '
        'tlbPrecMov
        '
        tlbPrecMov.Caption = "Mostra precedenti movimenti"
        tlbPrecMov.GlyphPath = ""
        tlbPrecMov.Id = 57
        tlbPrecMov.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5)))
        tlbPrecMov.Name = "tlbPrecMov"
        tlbPrecMov.NTSIsCheckBox = False
        tlbPrecMov.Visible = True
        '
        'tlbPrecOrd
        '
        tlbPrecOrd.Caption = "Mostra precedenti ordini"
        tlbPrecOrd.GlyphPath = ""
        tlbPrecOrd.Id = 58
        tlbPrecOrd.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4)))
        tlbPrecOrd.Name = "tlbPrecOrd"
        tlbPrecOrd.NTSIsCheckBox = False
        tlbPrecOrd.Visible = True
        '
        'tlbImpCollegati
        '
        tlbImpCollegati.Caption = "Impegni collegati"
        tlbImpCollegati.GlyphPath = ""
        tlbImpCollegati.Id = 53
        tlbImpCollegati.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8)))
        tlbImpCollegati.Name = "tlbImpCollegati"
        tlbImpCollegati.NTSIsCheckBox = False
        tlbImpCollegati.Visible = True
        '
        'tlbLavCollegate
        '
        tlbLavCollegate.Caption = "Lavorazioni collegate"
        tlbLavCollegate.GlyphPath = ""
        tlbLavCollegate.Id = 54
        tlbLavCollegate.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9)))
        tlbLavCollegate.Name = "tlbLavCollegate"
        tlbLavCollegate.NTSIsCheckBox = False
        tlbLavCollegate.Visible = True
        '
        'tlbSeleziona
        '
        tlbSeleziona.Caption = "SELEZIONA"
        tlbSeleziona.GlyphPath = ""
        tlbSeleziona.Id = 47
        tlbSeleziona.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(tlbSelOFA), New DevExpress.XtraBars.LinkPersistInfo(tlbSelezDaTerm), New DevExpress.XtraBars.LinkPersistInfo(tlbDaLista), New DevExpress.XtraBars.LinkPersistInfo(tlbInsRigheDaFigliDB), New DevExpress.XtraBars.LinkPersistInfo(tlbImport), New DevExpress.XtraBars.LinkPersistInfo(tlbExport), New DevExpress.XtraBars.LinkPersistInfo(tlbSelectDeselect), New DevExpress.XtraBars.LinkPersistInfo(tlbSelezArtAcc, True), New DevExpress.XtraBars.LinkPersistInfo(tlbSelezArtSucc), New DevExpress.XtraBars.LinkPersistInfo(tlbSelezLottoUbicaz, True)})
        tlbSeleziona.Name = "tlbSeleziona"
        tlbSeleziona.Visible = True
        '
        'tlbSelOFA
        '
        tlbSelOFA.Caption = "Seleziona righe d'ordine aperto"
        tlbSelOFA.GlyphPath = ""
        tlbSelOFA.Id = 29
        tlbSelOFA.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or (System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F3))))
        tlbSelOFA.Name = "tlbSelOFA"
        tlbSelOFA.Visible = True
        '
        'tlbSelezDaTerm
        '
        tlbSelezDaTerm.Caption = "Da terminale"
        tlbSelezDaTerm.GlyphPath = ""
        tlbSelezDaTerm.Id = 50
        tlbSelezDaTerm.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K)))
        tlbSelezDaTerm.Name = "tlbSelezDaTerm"
        tlbSelezDaTerm.NTSIsCheckBox = False
        tlbSelezDaTerm.Visible = True
        '
        'tlbDaLista
        '
        tlbDaLista.Caption = "Da lista selezionata"
        tlbDaLista.GlyphPath = ""
        tlbDaLista.Id = 88
        tlbDaLista.Name = "tlbDaLista"
        tlbDaLista.Visible = True
        '
        'tlbInsRigheDaFigliDB
        '
        tlbInsRigheDaFigliDB.Caption = "Inserisci righe da figli di DB"
        tlbInsRigheDaFigliDB.GlyphPath = ""
        tlbInsRigheDaFigliDB.Id = 91
        tlbInsRigheDaFigliDB.Name = "tlbInsRigheDaFigliDB"
        tlbInsRigheDaFigliDB.NTSIsCheckBox = False
        tlbInsRigheDaFigliDB.Visible = True
        '
        'tlbImport
        '
        tlbImport.Caption = "Importa righe"
        tlbImport.GlyphPath = ""
        tlbImport.Id = 85
        tlbImport.Name = "tlbImport"
        tlbImport.Visible = True
        '
        'tlbExport
        '
        tlbExport.Caption = "Esporta righe selezionate"
        tlbExport.GlyphPath = ""
        tlbExport.Id = 86
        tlbExport.Name = "tlbExport"
        tlbExport.Visible = True
        '
        'tlbSelectDeselect
        '
        tlbSelectDeselect.Caption = "Seleziona\deseleziona le righe da esportare"
        tlbSelectDeselect.GlyphPath = ""
        tlbSelectDeselect.Id = 87
        tlbSelectDeselect.Name = "tlbSelectDeselect"
        tlbSelectDeselect.Visible = True
        '
        'tlbSelezArtAcc
        '
        tlbSelezArtAcc.Caption = "Articolo accessorio"
        tlbSelezArtAcc.GlyphPath = ""
        tlbSelezArtAcc.Id = 51
        tlbSelezArtAcc.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or (System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8))))
        tlbSelezArtAcc.Name = "tlbSelezArtAcc"
        tlbSelezArtAcc.NTSIsCheckBox = False
        tlbSelezArtAcc.Visible = True
        '
        'tlbSelezArtSucc
        '
        tlbSelezArtSucc.Caption = "Articolo succedaneo"
        tlbSelezArtSucc.GlyphPath = ""
        tlbSelezArtSucc.Id = 52
        tlbSelezArtSucc.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or (System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9))))
        tlbSelezArtSucc.Name = "tlbSelezArtSucc"
        tlbSelezArtSucc.NTSIsCheckBox = False
        tlbSelezArtSucc.Visible = True
        '
        'tlbSelezLottoUbicaz
        '
        tlbSelezLottoUbicaz.Caption = "Lotti / ubicazioni aperti"
        tlbSelezLottoUbicaz.GlyphPath = ""
        tlbSelezLottoUbicaz.Id = 26
        tlbSelezLottoUbicaz.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7)))
        tlbSelezLottoUbicaz.Name = "tlbSelezLottoUbicaz"
        tlbSelezLottoUbicaz.NTSIsCheckBox = False
        tlbSelezLottoUbicaz.Visible = True
        '
        'tlbApriDocCollegati
        '
        tlbApriDocCollegati.Caption = "APRI"
        tlbApriDocCollegati.GlyphPath = ""
        tlbApriDocCollegati.Id = 72
        tlbApriDocCollegati.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(tlbApriOrdineCollegato), New DevExpress.XtraBars.LinkPersistInfo(tlbApriOffertaCollegata), New DevExpress.XtraBars.LinkPersistInfo(tlbApriDB, True), New DevExpress.XtraBars.LinkPersistInfo(tlbApriConfiguratore)})
        tlbApriDocCollegati.Name = "tlbApriDocCollegati"
        tlbApriDocCollegati.Visible = True
        '
        'tlbApriOrdineCollegato
        '
        tlbApriOrdineCollegato.Caption = "Ordine aperto collegato"
        tlbApriOrdineCollegato.GlyphPath = ""
        tlbApriOrdineCollegato.Id = 73
        tlbApriOrdineCollegato.Name = "tlbApriOrdineCollegato"
        tlbApriOrdineCollegato.NTSIsCheckBox = False
        tlbApriOrdineCollegato.Visible = True
        '
        'tlbApriOffertaCollegata
        '
        tlbApriOffertaCollegata.Caption = "Offerta collegata"
        tlbApriOffertaCollegata.GlyphPath = ""
        tlbApriOffertaCollegata.Id = 74
        tlbApriOffertaCollegata.Name = "tlbApriOffertaCollegata"
        tlbApriOffertaCollegata.NTSIsCheckBox = False
        tlbApriOffertaCollegata.Visible = True
        '
        'tlbApriDB
        '
        tlbApriDB.Caption = "Distinta base collegata"
        tlbApriDB.GlyphPath = ""
        tlbApriDB.Id = 55
        tlbApriDB.Name = "tlbApriDB"
        tlbApriDB.NTSIsCheckBox = False
        tlbApriDB.Visible = True
        '
        'tlbApriConfiguratore
        '
        tlbApriConfiguratore.Caption = "Apri configuratore"
        tlbApriConfiguratore.GlyphPath = ""
        tlbApriConfiguratore.Id = 31
        tlbApriConfiguratore.ItemShortcut = (New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F11))
        tlbApriConfiguratore.Name = "tlbApriConfiguratore"
        tlbApriConfiguratore.NTSIsCheckBox = False
        tlbApriConfiguratore.Visible = True
        '
        'tlbNoteRiga
        '
        tlbNoteRiga.Caption = "&Note Riga"
        tlbNoteRiga.GlyphPath = ""
        tlbNoteRiga.Id = 25
        tlbNoteRiga.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z)))
        tlbNoteRiga.Name = "tlbNoteRiga"
        tlbNoteRiga.NTSIsCheckBox = False
        tlbNoteRiga.Visible = True
        '
        'tlbZoomRigheOff
        '
        tlbZoomRigheOff.Caption = "Zoom righe di offerte per articolo"
        tlbZoomRigheOff.GlyphPath = ""
        tlbZoomRigheOff.Id = 44
        tlbZoomRigheOff.Name = "tlbZoomRigheOff"
        tlbZoomRigheOff.NTSIsCheckBox = False
        tlbZoomRigheOff.Visible = True
        '
        'tlbCopiaRiga
        '
        tlbCopiaRiga.Caption = "Copia riga"
        tlbCopiaRiga.GlyphPath = ""
        tlbCopiaRiga.Id = 45
        tlbCopiaRiga.Name = "tlbCopiaRiga"
        tlbCopiaRiga.NTSIsCheckBox = False
        tlbCopiaRiga.Visible = True
        '
        'tlbIncollaRiga
        '
        tlbIncollaRiga.Caption = "Incolla riga"
        tlbIncollaRiga.GlyphPath = ""
        tlbIncollaRiga.Id = 46
        tlbIncollaRiga.Name = "tlbIncollaRiga"
        tlbIncollaRiga.NTSIsCheckBox = False
        tlbIncollaRiga.Visible = True
        '
        'tlbInsRiga
        '
        tlbInsRiga.Caption = "Inserisci riga"
        tlbInsRiga.GlyphPath = ""
        tlbInsRiga.Id = 65
        tlbInsRiga.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12)))
        tlbInsRiga.Name = "tlbInsRiga"
        tlbInsRiga.NTSIsCheckBox = False
        tlbInsRiga.Visible = True
        '
        'tlbDettQtaDate
        '
        tlbDettQtaDate.Caption = "Dettaglio quantità/date"
        tlbDettQtaDate.GlyphPath = ""
        tlbDettQtaDate.Id = 56
        tlbDettQtaDate.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X)))
        tlbDettQtaDate.Name = "tlbDettQtaDate"
        tlbDettQtaDate.NTSIsCheckBox = False
        tlbDettQtaDate.Visible = True
        '
        'tlbVisDispComm
        '
        tlbVisDispComm.Caption = "Visualizza disponibilità commessa"
        tlbVisDispComm.GlyphPath = ""
        tlbVisDispComm.Id = 62
        tlbVisDispComm.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O)))
        tlbVisDispComm.Name = "tlbVisDispComm"
        tlbVisDispComm.NTSIsCheckBox = False
        tlbVisDispComm.Visible = True
        '
        'tlbVisDispVariante
        '
        tlbVisDispVariante.Caption = "Visualizza disponibilità variante/art. TCO"
        tlbVisDispVariante.GlyphPath = ""
        tlbVisDispVariante.Id = 63
        tlbVisDispVariante.Name = "tlbVisDispVariante"
        tlbVisDispVariante.NTSIsCheckBox = False
        tlbVisDispVariante.Visible = True
        '
        'tlbVisDettEvasione
        '
        tlbVisDettEvasione.Caption = "Visualizza dettaglio evasione"
        tlbVisDettEvasione.GlyphPath = ""
        tlbVisDettEvasione.Id = 68
        tlbVisDettEvasione.Name = "tlbVisDettEvasione"
        tlbVisDettEvasione.NTSIsCheckBox = False
        tlbVisDettEvasione.Visible = True
        '
        'tlbNavigazMrp
        '
        tlbNavigazMrp.Caption = "Navigazione MRP"
        tlbNavigazMrp.GlyphPath = ""
        tlbNavigazMrp.Id = 37
        tlbNavigazMrp.Name = "tlbNavigazMrp"
        tlbNavigazMrp.NTSIsCheckBox = False
        tlbNavigazMrp.Visible = True
        '
        'tlbRicalcolaColliQta
        '
        tlbRicalcolaColliQta.Caption = "Ricalcola colli da quantità"
        tlbRicalcolaColliQta.GlyphPath = ""
        tlbRicalcolaColliQta.Id = 42
        tlbRicalcolaColliQta.ItemShortcut = (New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7))
        tlbRicalcolaColliQta.Name = "tlbRicalcolaColliQta"
        tlbRicalcolaColliQta.NTSIsCheckBox = False
        tlbRicalcolaColliQta.Visible = True
        '
        'tlbRicalcolaListini
        '
        tlbRicalcolaListini.Caption = "Ricalcola listini"
        tlbRicalcolaListini.GlyphPath = ""
        tlbRicalcolaListini.Id = 60
        tlbRicalcolaListini.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12)))
        tlbRicalcolaListini.Name = "tlbRicalcolaListini"
        tlbRicalcolaListini.NTSIsCheckBox = False
        tlbRicalcolaListini.Visible = True
        '
        'tlbSalvaCondPart
        '
        tlbSalvaCondPart.Caption = "Salva condizioni particolari"
        tlbSalvaCondPart.GlyphPath = ""
        tlbSalvaCondPart.Id = 61
        tlbSalvaCondPart.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6)))
        tlbSalvaCondPart.Name = "tlbSalvaCondPart"
        tlbSalvaCondPart.NTSIsCheckBox = False
        tlbSalvaCondPart.Visible = True
        '
        'tlbCancRigheSel
        '
        tlbCancRigheSel.Caption = "Cancella righe selezionate"
        tlbCancRigheSel.GlyphPath = ""
        tlbCancRigheSel.Id = 94
        tlbCancRigheSel.Name = "tlbCancRigheSel"
        tlbCancRigheSel.NTSIsCheckBox = False
        tlbCancRigheSel.Visible = True
        '
        'tlbStrumenti
        '
        tlbStrumenti.Caption = "Strumenti"
        tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        tlbStrumenti.GlyphPath = ""
        tlbStrumenti.Id = 15
        tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(tlbCambioDitta, True), New DevExpress.XtraBars.LinkPersistInfo(tlbStampaEtichetteRiga), New DevExpress.XtraBars.LinkPersistInfo(tlbStampaEtichetteFinale), New DevExpress.XtraBars.LinkPersistInfo(tlbImpostaFileTerm, True), New DevExpress.XtraBars.LinkPersistInfo(tlbRicaricaGreg), New DevExpress.XtraBars.LinkPersistInfo(tlbSalvanuovo), New DevExpress.XtraBars.LinkPersistInfo(tlbRiapriDopoSalva), New DevExpress.XtraBars.LinkPersistInfo(tlbOrdinaRighe, True), New DevExpress.XtraBars.LinkPersistInfo(tlbPersVend, True), New DevExpress.XtraBars.LinkPersistInfo(tlbPersAcq), New DevExpress.XtraBars.LinkPersistInfo(tlbNumerazioni), New DevExpress.XtraBars.LinkPersistInfo(tlbTabBolli), New DevExpress.XtraBars.LinkPersistInfo(tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(tlbImpostaStampante)})
        tlbStrumenti.Name = "tlbStrumenti"
        tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        tlbStrumenti.Visible = True
        '
        'tlbCambioDitta
        '
        tlbCambioDitta.Caption = "Cambio ditta"
        tlbCambioDitta.GlyphPath = ""
        tlbCambioDitta.Id = 82
        tlbCambioDitta.Name = "tlbCambioDitta"
        tlbCambioDitta.NTSIsCheckBox = False
        tlbCambioDitta.Visible = True
        '
        'tlbStampaEtichetteRiga
        '
        tlbStampaEtichetteRiga.Caption = "Stampa etichette per riga"
        tlbStampaEtichetteRiga.GlyphPath = ""
        tlbStampaEtichetteRiga.Id = 18
        tlbStampaEtichetteRiga.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E)))
        tlbStampaEtichetteRiga.Name = "tlbStampaEtichetteRiga"
        tlbStampaEtichetteRiga.Visible = True
        '
        'tlbStampaEtichetteFinale
        '
        tlbStampaEtichetteFinale.Caption = "Stampa etichette finale"
        tlbStampaEtichetteFinale.GlyphPath = ""
        tlbStampaEtichetteFinale.Id = 21
        tlbStampaEtichetteFinale.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F)))
        tlbStampaEtichetteFinale.Name = "tlbStampaEtichetteFinale"
        tlbStampaEtichetteFinale.NTSIsCheckBox = True
        tlbStampaEtichetteFinale.Visible = True
        '
        'tlbImpostaFileTerm
        '
        tlbImpostaFileTerm.Caption = "Imposta file terminale"
        tlbImpostaFileTerm.GlyphPath = ""
        tlbImpostaFileTerm.Id = 34
        tlbImpostaFileTerm.Name = "tlbImpostaFileTerm"
        tlbImpostaFileTerm.NTSIsCheckBox = False
        tlbImpostaFileTerm.Visible = True
        '
        'tlbRicaricaGreg
        '
        tlbRicaricaGreg.Caption = "Ricarica configurazioni"
        tlbRicaricaGreg.GlyphPath = ""
        tlbRicaricaGreg.Id = 32
        tlbRicaricaGreg.Name = "tlbRicaricaGreg"
        tlbRicaricaGreg.NTSIsCheckBox = False
        tlbRicaricaGreg.Visible = True
        '
        'tlbSalvanuovo
        '
        tlbSalvanuovo.Caption = "Dopo salva -> nuovo"
        tlbSalvanuovo.GlyphPath = ""
        tlbSalvanuovo.Id = 83
        tlbSalvanuovo.Name = "tlbSalvanuovo"
        tlbSalvanuovo.NTSIsCheckBox = True
        tlbSalvanuovo.Visible = True
        '
        'tlbRiapriDopoSalva
        '
        tlbRiapriDopoSalva.Caption = "Riapri doc. dopo salva"
        tlbRiapriDopoSalva.GlyphPath = ""
        tlbRiapriDopoSalva.Id = 84
        tlbRiapriDopoSalva.Name = "tlbRiapriDopoSalva"
        tlbRiapriDopoSalva.NTSIsCheckBox = True
        tlbRiapriDopoSalva.Visible = True
        '
        'tlbOrdinaRighe
        '
        tlbOrdinaRighe.Caption = "Ordina righe per ..."
        tlbOrdinaRighe.GlyphPath = ""
        tlbOrdinaRighe.Id = 76
        tlbOrdinaRighe.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(tlbOrdinaRigheRiga), New DevExpress.XtraBars.LinkPersistInfo(tlbOrdinaRigheCodiceArticolo), New DevExpress.XtraBars.LinkPersistInfo(tlbOrdinaRigheDescrizione), New DevExpress.XtraBars.LinkPersistInfo(tlbOrdinaRigheCommessa), New DevExpress.XtraBars.LinkPersistInfo(tlbRiordinarighe, True)})
        tlbOrdinaRighe.Name = "tlbOrdinaRighe"
        tlbOrdinaRighe.Visible = True
        '
        'tlbOrdinaRigheRiga
        '
        tlbOrdinaRigheRiga.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        tlbOrdinaRigheRiga.Caption = "Riga"
        tlbOrdinaRigheRiga.Down = True
        tlbOrdinaRigheRiga.GlyphPath = ""
        tlbOrdinaRigheRiga.Id = 77
        tlbOrdinaRigheRiga.Name = "tlbOrdinaRigheRiga"
        tlbOrdinaRigheRiga.Visible = True
        '
        'tlbOrdinaRigheCodiceArticolo
        '
        tlbOrdinaRigheCodiceArticolo.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        tlbOrdinaRigheCodiceArticolo.Caption = "Codice articolo"
        tlbOrdinaRigheCodiceArticolo.GlyphPath = ""
        tlbOrdinaRigheCodiceArticolo.Id = 78
        tlbOrdinaRigheCodiceArticolo.Name = "tlbOrdinaRigheCodiceArticolo"
        tlbOrdinaRigheCodiceArticolo.Visible = True
        '
        'tlbOrdinaRigheDescrizione
        '
        tlbOrdinaRigheDescrizione.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        tlbOrdinaRigheDescrizione.Caption = "Descrizione"
        tlbOrdinaRigheDescrizione.GlyphPath = ""
        tlbOrdinaRigheDescrizione.Id = 79
        tlbOrdinaRigheDescrizione.Name = "tlbOrdinaRigheDescrizione"
        tlbOrdinaRigheDescrizione.Visible = True
        '
        'tlbOrdinaRigheCommessa
        '
        tlbOrdinaRigheCommessa.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        tlbOrdinaRigheCommessa.Caption = "Commessa"
        tlbOrdinaRigheCommessa.GlyphPath = ""
        tlbOrdinaRigheCommessa.Id = 80
        tlbOrdinaRigheCommessa.Name = "tlbOrdinaRigheCommessa"
        tlbOrdinaRigheCommessa.Visible = True
        '
        'tlbRiordinarighe
        '
        tlbRiordinarighe.Caption = "Riordina righe"
        tlbRiordinarighe.GlyphPath = ""
        tlbRiordinarighe.Id = 89
        tlbRiordinarighe.ItemShortcut = (New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or (System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12))))
        tlbRiordinarighe.Name = "tlbRiordinarighe"
        tlbRiordinarighe.NTSIsCheckBox = False
        tlbRiordinarighe.Visible = True
        '
        'tlbPersVend
        '
        tlbPersVend.Caption = "Personalizzaz. vendite"
        tlbPersVend.GlyphPath = ""
        tlbPersVend.Id = 38
        tlbPersVend.Name = "tlbPersVend"
        tlbPersVend.NTSIsCheckBox = False
        tlbPersVend.Visible = True
        '
        'tlbPersAcq
        '
        tlbPersAcq.Caption = "Personalizzaz. acquisti"
        tlbPersAcq.GlyphPath = ""
        tlbPersAcq.Id = 39
        tlbPersAcq.Name = "tlbPersAcq"
        tlbPersAcq.NTSIsCheckBox = False
        tlbPersAcq.Visible = True
        '
        'tlbNumerazioni
        '
        tlbNumerazioni.Caption = "Numerazioni"
        tlbNumerazioni.GlyphPath = ""
        tlbNumerazioni.Id = 40
        tlbNumerazioni.Name = "tlbNumerazioni"
        tlbNumerazioni.NTSIsCheckBox = False
        tlbNumerazioni.Visible = True
        '
        'tlbTabBolli
        '
        tlbTabBolli.Caption = "Tabella bolli"
        tlbTabBolli.GlyphPath = ""
        tlbTabBolli.Id = 41
        tlbTabBolli.Name = "tlbTabBolli"
        tlbTabBolli.NTSIsCheckBox = False
        tlbTabBolli.Visible = True
        '
        'tlbStampa
        '
        tlbStampa.Caption = "Stampa"
        tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        tlbStampa.GlyphPath = ""
        tlbStampa.Id = 9
        tlbStampa.ItemShortcut = (New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6))
        tlbStampa.Name = "tlbStampa"
        tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        tlbStampaVideo.Caption = "StampaVideo"
        tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        tlbStampaVideo.GlyphPath = ""
        tlbStampaVideo.Id = 10
        tlbStampaVideo.ItemShortcut = (New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12))
        tlbStampaVideo.Name = "tlbStampaVideo"
        tlbStampaVideo.Visible = True
        '
        'tlbImpostaStampante
        '
        tlbImpostaStampante.Caption = "Imposta Stampante"
        tlbImpostaStampante.GlyphPath = ""
        tlbImpostaStampante.Id = 16
        tlbImpostaStampante.Name = "tlbImpostaStampante"
        tlbImpostaStampante.Visible = True
        '
        'tlbStampaWord
        '
        tlbStampaWord.Caption = "StampaWord"
        tlbStampaWord.Glyph = CType(resources.GetObject("tlbStampaWord.Glyph"), System.Drawing.Image)
        tlbStampaWord.GlyphPath = ""
        tlbStampaWord.Id = 11
        tlbStampaWord.Name = "tlbStampaWord"
        tlbStampaWord.Visible = True
        '
        'tlbStampaPdf
        '
        tlbStampaPdf.Caption = "StampaPdf"
        tlbStampaPdf.Glyph = CType(resources.GetObject("tlbStampaPdf.Glyph"), System.Drawing.Image)
        tlbStampaPdf.GlyphPath = ""
        tlbStampaPdf.Id = 12
        tlbStampaPdf.Name = "tlbStampaPdf"
        tlbStampaPdf.Visible = True
        '
        'tlbGuida
        '
        tlbGuida.Caption = "Guida"
        tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        tlbGuida.GlyphPath = ""
        tlbGuida.Id = 13
        tlbGuida.Name = "tlbGuida"
        tlbGuida.Visible = True
        '
        'tlbEsci
        '
        tlbEsci.Caption = "Esci"
        tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        tlbEsci.GlyphPath = ""
        tlbEsci.Id = 14
        tlbEsci.Name = "tlbEsci"
        tlbEsci.Visible = True
        '
        'FRMORGSOR_T
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(731, 475)
        Me.Controls.Add(tsGsor)
        Me.Controls.Add(pnTestataTop)
        Me.Controls.Add(barDockControlLeft)
        Me.Controls.Add(barDockControlRight)
        Me.Controls.Add(barDockControlBottom)
        Me.Controls.Add(barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMORGSOR_T"
        Me.NTSLastControlFocussed = grRighe
        Me.Text = "GESTIONE ORDINI"
        CType(dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(pnTestataTop, System.ComponentModel.ISupportInitialize).EndInit()
        pnTestataTop.ResumeLayout(False)
        pnTestataTop.PerformLayout()
        CType(edNumDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edAnnoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cbTipoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edet_datdoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_coddest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_conto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        TabPage4.ResumeLayout(False)
        CType(pnPage4, System.ComponentModel.ISupportInitialize).EndInit()
        pnPage4.ResumeLayout(False)
        CType(edEt_note.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(pnPage3, System.ComponentModel.ISupportInitialize).EndInit()
        pnPage3.ResumeLayout(False)
        CType(pnPiedeTotali, System.ComponentModel.ISupportInitialize).EndInit()
        pnPiedeTotali.ResumeLayout(False)
        Me.pnPiedeTotali.PerformLayout()
        CType(edEt_speaccv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edTotalev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edTotale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_speacc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edResiduo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edResiduov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_speimb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_abbuono.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_speinc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_pagato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_bolli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_abbuonov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_totomag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_totmerce.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_totmercev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_totdoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_bolliv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_pagatov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_speincv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_totomagv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_speimbv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_totdocv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edTotIva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edTotImponib.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edTotIvav.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edTotImponibv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edTotSpese.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edTotSpesev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(pnPiedeAltro, System.ComponentModel.ISupportInitialize).EndInit()
        pnPiedeAltro.ResumeLayout(False)
        Me.pnPiedeAltro.PerformLayout()
        CType(fmPartita, System.ComponentModel.ISupportInitialize).EndInit()
        fmPartita.ResumeLayout(False)
        Me.fmPartita.PerformLayout()
        CType(edEt_datpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_numpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_alfpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_annpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(fmTco, System.ComponentModel.ISupportInitialize).EndInit()
        fmTco.ResumeLayout(False)
        Me.fmTco.PerformLayout()
        CType(edEt_annotco.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(edEt_codstag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(fmProvvigioni, System.ComponentModel.ISupportInitialize).EndInit()
        fmProvvigioni.ResumeLayout(False)
    End Sub
End Class
