Partial Class FRMVEBOLL_T
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart19()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL_T))
        '
        'tlbGenNumComm
        '
        Me.tlbGenNumComm.Caption = "Genera numero di commessa"
        Me.tlbGenNumComm.GlyphPath = ""
        Me.tlbGenNumComm.Id = 59
        Me.tlbGenNumComm.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6)
        Me.tlbGenNumComm.Name = "tlbGenNumComm"
        Me.tlbGenNumComm.NTSIsCheckBox = False
        Me.tlbGenNumComm.Visible = True
        '
        'tlbOggettiAssociati
        '
        Me.tlbOggettiAssociati.Caption = "Oggetti associati"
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
        Me.tlbSchedatrasporto.Id = 97
        Me.tlbSchedatrasporto.Name = "tlbSchedatrasporto"
        Me.tlbSchedatrasporto.NTSIsCheckBox = False
        Me.tlbSchedatrasporto.Visible = True
        '
        'tlbEmail
        '
        Me.tlbEmail.Caption = "Visualizza e-mail scambiate"
        Me.tlbEmail.GlyphPath = ""
        Me.tlbEmail.Id = 103
        Me.tlbEmail.Name = "tlbEmail"
        Me.tlbEmail.Visible = True
        '
        'tlbSkype
        '
        Me.tlbSkype.Caption = "Chiama con Skype"
        Me.tlbSkype.GlyphPath = ""
        Me.tlbSkype.Id = 122
        Me.tlbSkype.Name = "tlbSkype"
        Me.tlbSkype.Visible = True
        '
        'tlbMnuRecord
        '
        Me.tlbMnuRecord.Caption = "&Menu Riga"
        Me.tlbMnuRecord.GlyphPath = ""
        Me.tlbMnuRecord.Id = 8
        Me.tlbMnuRecord.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecMov), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbScarCollegati, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbLavCollegate), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSeleziona, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDocCollegati), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNoteRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCopiaRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIncollaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInsRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisDispComm, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisDispVariante), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisualDettaglioEvasione), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDetMatricole, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDettConai), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicalcolaColliQta, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicalcolaListini), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvaCondPart), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCollaudi, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancRigheSel)})
        Me.tlbMnuRecord.Name = "tlbMnuRecord"
        Me.tlbMnuRecord.Visible = True
        '
        'tlbPrecMov
        '
        Me.tlbPrecMov.Caption = "Mostra precedenti movimenti"
        Me.tlbPrecMov.GlyphPath = ""
        Me.tlbPrecMov.Id = 57
        Me.tlbPrecMov.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5)
        Me.tlbPrecMov.Name = "tlbPrecMov"
        Me.tlbPrecMov.NTSIsCheckBox = False
        Me.tlbPrecMov.Visible = True
        '
        'tlbScarCollegati
        '
        Me.tlbScarCollegati.Caption = "Scarichi collegati"
        Me.tlbScarCollegati.GlyphPath = ""
        Me.tlbScarCollegati.Id = 53
        Me.tlbScarCollegati.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8)
        Me.tlbScarCollegati.Name = "tlbScarCollegati"
        Me.tlbScarCollegati.NTSIsCheckBox = False
        Me.tlbScarCollegati.Visible = True
        '
        'tlbLavCollegate
        '
        Me.tlbLavCollegate.Caption = "Lavorazioni collegate"
        Me.tlbLavCollegate.GlyphPath = ""
        Me.tlbLavCollegate.Id = 54
        Me.tlbLavCollegate.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9)
        Me.tlbLavCollegate.Name = "tlbLavCollegate"
        Me.tlbLavCollegate.NTSIsCheckBox = False
        Me.tlbLavCollegate.Visible = True
        '
        'tlbSeleziona
        '
        Me.tlbSeleziona.Caption = "SELEZIONA"
        Me.tlbSeleziona.GlyphPath = ""
        Me.tlbSeleziona.Id = 47
        Me.tlbSeleziona.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRigheOrdBarcode), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezLottoUbicaz), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbBolleCtoLav, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbBolleCtoVis), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCarichiProdAperti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezAcconti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDaDettConai), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbScaricaMagaz), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIntegraRighe), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezArtAcc, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezArtSucc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezDaTerm, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDaLista), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImport), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInsRigheDaFigliDB), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbExport), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelectDeselect), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGiub, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSiub)})
        Me.tlbSeleziona.Name = "tlbSeleziona"
        Me.tlbSeleziona.Visible = True
        '
        'tlbRigheOrdBarcode
        '
        Me.tlbRigheOrdBarcode.Caption = "Righe d'ordine con barcode"
        Me.tlbRigheOrdBarcode.GlyphPath = ""
        Me.tlbRigheOrdBarcode.Id = 85
        Me.tlbRigheOrdBarcode.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Space Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.LButton)
        Me.tlbRigheOrdBarcode.Name = "tlbRigheOrdBarcode"
        Me.tlbRigheOrdBarcode.NTSIsCheckBox = False
        Me.tlbRigheOrdBarcode.Visible = True
        '
        'tlbSelezLottoUbicaz
        '
        Me.tlbSelezLottoUbicaz.Caption = "Lotti / ubicazioni aperti"
        Me.tlbSelezLottoUbicaz.GlyphPath = ""
        Me.tlbSelezLottoUbicaz.Id = 26
        Me.tlbSelezLottoUbicaz.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7)
        Me.tlbSelezLottoUbicaz.Name = "tlbSelezLottoUbicaz"
        Me.tlbSelezLottoUbicaz.NTSIsCheckBox = False
        Me.tlbSelezLottoUbicaz.Visible = True
        '
        'tlbBolleCtoLav
        '
        Me.tlbBolleCtoLav.Caption = "Bolle c/lav. aperte"
        Me.tlbBolleCtoLav.GlyphPath = ""
        Me.tlbBolleCtoLav.Id = 79
        Me.tlbBolleCtoLav.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11)
        Me.tlbBolleCtoLav.Name = "tlbBolleCtoLav"
        Me.tlbBolleCtoLav.NTSIsCheckBox = False
        Me.tlbBolleCtoLav.Visible = True
        '
        'tlbBolleCtoVis
        '
        Me.tlbBolleCtoVis.Caption = "Bolle c/to visione aperte"
        Me.tlbBolleCtoVis.GlyphPath = ""
        Me.tlbBolleCtoVis.Id = 117
        Me.tlbBolleCtoVis.Name = "tlbBolleCtoVis"
        Me.tlbBolleCtoVis.NTSIsCheckBox = False
        Me.tlbBolleCtoVis.Visible = True
        '
        'tlbCarichiProdAperti
        '
        Me.tlbCarichiProdAperti.Border = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.tlbCarichiProdAperti.Caption = "Carichi di prod. aperti (c.to lav NO FASI)"
        Me.tlbCarichiProdAperti.GlyphPath = ""
        Me.tlbCarichiProdAperti.Id = 80
        Me.tlbCarichiProdAperti.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G)
        Me.tlbCarichiProdAperti.Name = "tlbCarichiProdAperti"
        Me.tlbCarichiProdAperti.NTSIsCheckBox = False
        Me.tlbCarichiProdAperti.Visible = True
        '
        'tlbSelezAcconti
        '
        Me.tlbSelezAcconti.Caption = "Precedenti acconti"
        Me.tlbSelezAcconti.GlyphPath = ""
        Me.tlbSelezAcconti.Id = 73
        Me.tlbSelezAcconti.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W)
        Me.tlbSelezAcconti.Name = "tlbSelezAcconti"
        Me.tlbSelezAcconti.NTSIsCheckBox = False
        Me.tlbSelezAcconti.Visible = True
        '
        'tlbDaDettConai
        '
        Me.tlbDaDettConai.Caption = "Da dettaglio CONAI"
        Me.tlbDaDettConai.GlyphPath = ""
        Me.tlbDaDettConai.Id = 82
        Me.tlbDaDettConai.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L)
        Me.tlbDaDettConai.Name = "tlbDaDettConai"
        Me.tlbDaDettConai.NTSIsCheckBox = False
        Me.tlbDaDettConai.Visible = True
        '
        'tlbScaricaMagaz
        '
        Me.tlbScaricaMagaz.Caption = "Scarica giacenze di magazzino"
        Me.tlbScaricaMagaz.GlyphPath = ""
        Me.tlbScaricaMagaz.Id = 83
        Me.tlbScaricaMagaz.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O)
        Me.tlbScaricaMagaz.Name = "tlbScaricaMagaz"
        Me.tlbScaricaMagaz.NTSIsCheckBox = False
        Me.tlbScaricaMagaz.Visible = True
        '
        'tlbIntegraRighe
        '
        Me.tlbIntegraRighe.Caption = "Integra righe"
        Me.tlbIntegraRighe.GlyphPath = ""
        Me.tlbIntegraRighe.Id = 84
        Me.tlbIntegraRighe.Name = "tlbIntegraRighe"
        Me.tlbIntegraRighe.NTSIsCheckBox = False
        Me.tlbIntegraRighe.Visible = True
        '
        'tlbSelezArtAcc
        '
        Me.tlbSelezArtAcc.Caption = "Articolo accessorio"
        Me.tlbSelezArtAcc.GlyphPath = ""
        Me.tlbSelezArtAcc.Id = 51
        Me.tlbSelezArtAcc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8)
        Me.tlbSelezArtAcc.Name = "tlbSelezArtAcc"
        Me.tlbSelezArtAcc.NTSIsCheckBox = False
        Me.tlbSelezArtAcc.Visible = True
        '
        'tlbSelezArtSucc
        '
        Me.tlbSelezArtSucc.Caption = "Articolo succedaneo"
        Me.tlbSelezArtSucc.GlyphPath = ""
        Me.tlbSelezArtSucc.Id = 52
        Me.tlbSelezArtSucc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9)
        Me.tlbSelezArtSucc.Name = "tlbSelezArtSucc"
        Me.tlbSelezArtSucc.NTSIsCheckBox = False
        Me.tlbSelezArtSucc.Visible = True
        '
        'tlbSelezDaTerm
        '
        Me.tlbSelezDaTerm.Caption = "Da terminale"
        Me.tlbSelezDaTerm.GlyphPath = ""
        Me.tlbSelezDaTerm.Id = 50
        Me.tlbSelezDaTerm.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K)
        Me.tlbSelezDaTerm.Name = "tlbSelezDaTerm"
        Me.tlbSelezDaTerm.NTSIsCheckBox = False
        Me.tlbSelezDaTerm.Visible = True
        '
        'tlbDaLista
        '
        Me.tlbDaLista.Caption = "Da lista selezionata"
        Me.tlbDaLista.GlyphPath = ""
        Me.tlbDaLista.Id = 110
        Me.tlbDaLista.Name = "tlbDaLista"
        Me.tlbDaLista.Visible = True
        '
        'tlbImport
        '
        Me.tlbImport.Caption = "Importa righe"
        Me.tlbImport.GlyphPath = ""
        Me.tlbImport.Id = 108
        Me.tlbImport.Name = "tlbImport"
        Me.tlbImport.Visible = True
        '
        'tlbInsRigheDaFigliDB
        '
        Me.tlbInsRigheDaFigliDB.Caption = "Inserisci righe da figli di DB"
        Me.tlbInsRigheDaFigliDB.GlyphPath = ""
        Me.tlbInsRigheDaFigliDB.Id = 116
        Me.tlbInsRigheDaFigliDB.Name = "tlbInsRigheDaFigliDB"
        Me.tlbInsRigheDaFigliDB.NTSIsCheckBox = False
        Me.tlbInsRigheDaFigliDB.Visible = True
        '
        'tlbExport
        '
        Me.tlbExport.Caption = "Esporta righe selezionate"
        Me.tlbExport.GlyphPath = ""
        Me.tlbExport.Id = 107
        Me.tlbExport.Name = "tlbExport"
        Me.tlbExport.Visible = True
        '
        'tlbSelectDeselect
        '
        Me.tlbSelectDeselect.Caption = "Seleziona\deseleziona le righe da esportare"
        Me.tlbSelectDeselect.GlyphPath = ""
        Me.tlbSelectDeselect.Id = 109
        Me.tlbSelectDeselect.Name = "tlbSelectDeselect"
        Me.tlbSelectDeselect.Visible = True
        '
        'tlbGiub
        '
        Me.tlbGiub.Caption = "Giacenza ubicazioni"
        Me.tlbGiub.GlyphPath = ""
        Me.tlbGiub.Id = 95
        Me.tlbGiub.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F5)
        Me.tlbGiub.Name = "tlbGiub"
        Me.tlbGiub.Visible = True
        '
        'tlbSiub
        '
        Me.tlbSiub.Caption = "Situazione ubicazioni"
        Me.tlbSiub.GlyphPath = ""
        Me.tlbSiub.Id = 96
        Me.tlbSiub.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F6)
        Me.tlbSiub.Name = "tlbSiub"
        Me.tlbSiub.Visible = True
        '
        'tlbApriDocCollegati
        '
        Me.tlbApriDocCollegati.Caption = "APRI"
        Me.tlbApriDocCollegati.GlyphPath = ""
        Me.tlbApriDocCollegati.Id = 91
        Me.tlbApriDocCollegati.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriOrdineCollegato), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriNotaCollegata), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriCarProdCollegato, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriBollaCtoLavcollegata), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDB, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriConfiguratore)})
        Me.tlbApriDocCollegati.Name = "tlbApriDocCollegati"
        Me.tlbApriDocCollegati.Visible = True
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
        'tlbApriCarProdCollegato
        '
        Me.tlbApriCarProdCollegato.Caption = "Carico prod. collegato (c.to lav. NO FASI)"
        Me.tlbApriCarProdCollegato.GlyphPath = ""
        Me.tlbApriCarProdCollegato.Id = 90
        Me.tlbApriCarProdCollegato.Name = "tlbApriCarProdCollegato"
        Me.tlbApriCarProdCollegato.NTSIsCheckBox = False
        Me.tlbApriCarProdCollegato.Visible = True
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
        'tlbApriDB
        '
        Me.tlbApriDB.Caption = "Apri distinta base collegata"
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
        Me.tlbApriConfiguratore.Id = 94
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
        Me.tlbNoteRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z)
        Me.tlbNoteRiga.Name = "tlbNoteRiga"
        Me.tlbNoteRiga.NTSIsCheckBox = False
        Me.tlbNoteRiga.Visible = True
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
        Me.tlbInsRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12)
        Me.tlbInsRiga.Name = "tlbInsRiga"
        Me.tlbInsRiga.NTSIsCheckBox = False
        Me.tlbInsRiga.Visible = True
        '
        'tlbVisDispComm
        '
        Me.tlbVisDispComm.Caption = "Visualizza disponibilità commessa"
        Me.tlbVisDispComm.GlyphPath = ""
        Me.tlbVisDispComm.Id = 62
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
        'tlbVisualDettaglioEvasione
        '
        Me.tlbVisualDettaglioEvasione.Caption = "Vis. dettaglio evasione Nota prelievo"
        Me.tlbVisualDettaglioEvasione.GlyphPath = ""
        Me.tlbVisualDettaglioEvasione.Id = 92
        Me.tlbVisualDettaglioEvasione.Name = "tlbVisualDettaglioEvasione"
        Me.tlbVisualDettaglioEvasione.NTSIsCheckBox = False
        Me.tlbVisualDettaglioEvasione.Visible = True
        '
        'tlbDetMatricole
        '
        Me.tlbDetMatricole.Caption = "Dettaglio matricole"
        Me.tlbDetMatricole.GlyphPath = ""
        Me.tlbDetMatricole.Id = 78
        Me.tlbDetMatricole.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11)
        Me.tlbDetMatricole.Name = "tlbDetMatricole"
        Me.tlbDetMatricole.NTSIsCheckBox = False
        Me.tlbDetMatricole.Visible = True
        '
        'tlbDettConai
        '
        Me.tlbDettConai.Caption = "Dettaglio CONAI"
        Me.tlbDettConai.GlyphPath = ""
        Me.tlbDettConai.Id = 77
        Me.tlbDettConai.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H)
        Me.tlbDettConai.Name = "tlbDettConai"
        Me.tlbDettConai.NTSIsCheckBox = False
        Me.tlbDettConai.Visible = True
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
        Me.tlbRicalcolaListini.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12)
        Me.tlbRicalcolaListini.Name = "tlbRicalcolaListini"
        Me.tlbRicalcolaListini.NTSIsCheckBox = False
        Me.tlbRicalcolaListini.Visible = True
        '
        'tlbSalvaCondPart
        '
        Me.tlbSalvaCondPart.Caption = "Salva condizioni particolari"
        Me.tlbSalvaCondPart.GlyphPath = ""
        Me.tlbSalvaCondPart.Id = 61
        Me.tlbSalvaCondPart.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6)
        Me.tlbSalvaCondPart.Name = "tlbSalvaCondPart"
        Me.tlbSalvaCondPart.NTSIsCheckBox = False
        Me.tlbSalvaCondPart.Visible = True
        '
        'tlbCollaudi
        '
        Me.tlbCollaudi.Caption = "Collaudi Qualità"
        Me.tlbCollaudi.GlyphPath = ""
        Me.tlbCollaudi.Id = 118
        Me.tlbCollaudi.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X)
        Me.tlbCollaudi.Name = "tlbCollaudi"
        Me.tlbCollaudi.NTSIsCheckBox = False
        Me.tlbCollaudi.Visible = True
        '
        'tlbCancRigheSel
        '
        Me.tlbCancRigheSel.Caption = "Cancella righe selezionate"
        Me.tlbCancRigheSel.GlyphPath = ""
        Me.tlbCancRigheSel.Id = 121
        Me.tlbCancRigheSel.Name = "tlbCancRigheSel"
        Me.tlbCancRigheSel.NTSIsCheckBox = False
        Me.tlbCancRigheSel.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 15
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCambioDitta, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRegCassa), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaEtichetteRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaEtichetteFinale), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaEtichetteSovrac), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaFileTerm, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicaricaGreg), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvanuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRiapriDopoSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRighe, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPersVend, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPersAcq), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNumerazioni), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbTabBolli), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaPdf), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbCambioDitta
        '
        Me.tlbCambioDitta.Caption = "Cambio ditta"
        Me.tlbCambioDitta.GlyphPath = ""
        Me.tlbCambioDitta.Id = 104
        Me.tlbCambioDitta.Name = "tlbCambioDitta"
        Me.tlbCambioDitta.NTSIsCheckBox = False
        Me.tlbCambioDitta.Visible = True
        '
        'tlbRegCassa
        '
        Me.tlbRegCassa.Caption = "Registratore di cassa"
        Me.tlbRegCassa.GlyphPath = ""
        Me.tlbRegCassa.Id = 74
        Me.tlbRegCassa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6)
        Me.tlbRegCassa.Name = "tlbRegCassa"
        Me.tlbRegCassa.NTSIsCheckBox = False
        Me.tlbRegCassa.Visible = True
        '
        'tlbStampaEtichetteRiga
        '
        Me.tlbStampaEtichetteRiga.Caption = "Stampa etichette per riga"
        Me.tlbStampaEtichetteRiga.GlyphPath = ""
        Me.tlbStampaEtichetteRiga.Id = 18
        Me.tlbStampaEtichetteRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E)
        Me.tlbStampaEtichetteRiga.Name = "tlbStampaEtichetteRiga"
        Me.tlbStampaEtichetteRiga.Visible = True
        '
        'tlbStampaEtichetteFinale
        '
        Me.tlbStampaEtichetteFinale.Caption = "Stampa etichette finale"
        Me.tlbStampaEtichetteFinale.GlyphPath = ""
        Me.tlbStampaEtichetteFinale.Id = 21
        Me.tlbStampaEtichetteFinale.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F)
        Me.tlbStampaEtichetteFinale.Name = "tlbStampaEtichetteFinale"
        Me.tlbStampaEtichetteFinale.NTSIsCheckBox = True
        Me.tlbStampaEtichetteFinale.Visible = True
        '
        'tlbStampaEtichetteSovrac
        '
        Me.tlbStampaEtichetteSovrac.Caption = "Stampa etichette sovraccollo"
        Me.tlbStampaEtichetteSovrac.GlyphPath = ""
        Me.tlbStampaEtichetteSovrac.Id = 70
        Me.tlbStampaEtichetteSovrac.Name = "tlbStampaEtichetteSovrac"
        Me.tlbStampaEtichetteSovrac.NTSIsCheckBox = True
        Me.tlbStampaEtichetteSovrac.Visible = True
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
        Me.tlbOrdinaRighe.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheCodiceArticolo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheDescrizione), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdinaRigheCommessa), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRiordinarighe, True)})
        Me.tlbOrdinaRighe.Name = "tlbOrdinaRighe"
        Me.tlbOrdinaRighe.Visible = True
        '
        'tlbOrdinaRigheRiga
        '
        Me.tlbOrdinaRigheRiga.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tlbOrdinaRigheRiga.Caption = "Riga"
        Me.tlbOrdinaRigheRiga.Down = True
        Me.tlbOrdinaRigheRiga.GlyphPath = ""
        Me.tlbOrdinaRigheRiga.Id = 99
        Me.tlbOrdinaRigheRiga.Name = "tlbOrdinaRigheRiga"
        Me.tlbOrdinaRigheRiga.Visible = True
        '
        'tlbOrdinaRigheCodiceArticolo
        '
        Me.tlbOrdinaRigheCodiceArticolo.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tlbOrdinaRigheCodiceArticolo.Caption = "Codice articolo"
        Me.tlbOrdinaRigheCodiceArticolo.GlyphPath = ""
        Me.tlbOrdinaRigheCodiceArticolo.Id = 100
        Me.tlbOrdinaRigheCodiceArticolo.Name = "tlbOrdinaRigheCodiceArticolo"
        Me.tlbOrdinaRigheCodiceArticolo.Visible = True
        '
        'tlbOrdinaRigheDescrizione
        '
        Me.tlbOrdinaRigheDescrizione.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tlbOrdinaRigheDescrizione.Caption = "Descrizione"
        Me.tlbOrdinaRigheDescrizione.GlyphPath = ""
        Me.tlbOrdinaRigheDescrizione.Id = 101
        Me.tlbOrdinaRigheDescrizione.Name = "tlbOrdinaRigheDescrizione"
        Me.tlbOrdinaRigheDescrizione.Visible = True
        '
        'tlbOrdinaRigheCommessa
        '
        Me.tlbOrdinaRigheCommessa.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tlbOrdinaRigheCommessa.Caption = "Commessa"
        Me.tlbOrdinaRigheCommessa.GlyphPath = ""
        Me.tlbOrdinaRigheCommessa.Id = 102
        Me.tlbOrdinaRigheCommessa.Name = "tlbOrdinaRigheCommessa"
        Me.tlbOrdinaRigheCommessa.Visible = True
        '
        'tlbRiordinarighe
        '
        Me.tlbRiordinarighe.Caption = "Riordina righe"
        Me.tlbRiordinarighe.GlyphPath = ""
        Me.tlbRiordinarighe.Id = 111
        Me.tlbRiordinarighe.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12)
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
        'FRMVEBOLL_T
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(731, 692)
        Me.Controls.Add(Me.tsBoll)
        Me.Controls.Add(Me.pnTestataTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMVEBOLL_T"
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
        CType(Me.pnPiedeAltro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPiedeAltro.ResumeLayout(False)
        CType(Me.fmProvvigioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmProvvigioni.ResumeLayout(False)
        Me.fmProvvigioni.PerformLayout()
        CType(Me.ckEt_flprov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.fmTco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTco.ResumeLayout(False)
        Me.fmTco.PerformLayout()
        CType(Me.edEt_annotco.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codstag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCmd.ResumeLayout(False)
        Me.pnCmd.PerformLayout()
        CType(Me.edEt_codcfam.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.edEt_bolli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edResiduov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotIvav.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_abbuono.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.pnTCO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTCO.ResumeLayout(False)
        CType(Me.grTco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvTco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpo.ResumeLayout(False)
        Me.pnCorpo.PerformLayout()
        CType(Me.edOrdinato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edImpegnato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSconto.Properties, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
