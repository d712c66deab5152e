Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

    Public Overridable Sub InitControls()

        InitControlsBeginEndInit(Me, False)
        Dim dTableEtBloc As New DataTable
        Dim dTableKit As New DataTable
        Dim dTableApTipo As New DataTable
        Dim dTableEvasoTotale As New DataTable
        Dim iSStampa As Integer = 0

        Try
            'Inizializzo le tollbar delle immagini
            Try
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' *** immagini sulla toolbar
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbApriDocPrec.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
                tlbApriDocSucc.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
                tlbRecordCancella.GlyphPath = oApp.ChildImageDir & "\recdelete.gif"
                tlbRecordRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.gif"
                tlbSelOfferta.GlyphPath = oApp.ChildImageDir & "\ordini.gif"
                tlbDettaglioTCO.GlyphPath = oApp.ChildImageDir & "\tc.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbStampaWord.GlyphPath = oApp.ChildImageDir & "\word.gif"
                tlbStampaPdf.GlyphPath = oApp.ChildImageDir & "\pdf.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            ' *** CONTROLLO INFO
            Me.tlbMain.NTSSetToolTip()

            ' *** CONTROLLO CONTEXT MENU
            grvRighe.NTSMenuContext = tlbMnuRecord

            'Proprieta tabella data
            '===============================================================================================================
            'Tabella , Campo, Descrizione, Visiona, NumeroDecimali, ValoreMinimo, ValoreMassimo, TabellaDescrizione, TabellaChiave, MaxLunghezza

            ' Etichette in maiuscolo, Campi in minuscolo, V.T. in MAIUSCOLO, Tabelle e decodifiche in minuscolo
            ' *** RECORD TESTATA
            ' *** inserire quelli che sono in memoria all'inizio, poi quelli di posizionamento: il TAB index e' importante
            cbEt_blocco.NTSSetParam(oApp.Tr(Me, 128230023230507584, "Blocco cliente"))
            cbEt_acuradi.NTSSetParam(oApp.Tr(Me, 128230023230663757, "Tipo trasporto"))
            cbTipoDoc.NTSSetParam(oApp.Tr(Me, 128230023230819930, "Tipo documento"))
            edEt_cambio.NTSSetParam(oMenu, oApp.Tr(Me, 128230023230976103, "Cambio"), "#,##0.000000000", 20, 0, 99999999)
            edEt_valuta.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023231132276, "Codice valuta"), 301)
            edEt_scont2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023231288449, "Sconto 2"), oApp.FormatSconti, 6, -100, 100)
            edEt_scont1.NTSSetParam(oMenu, oApp.Tr(Me, 128230023231444622, "Sconto 1"), oApp.FormatSconti, 6, -100, 100)
            edEt_scopag.NTSSetParam(oMenu, oApp.Tr(Me, 128230023231600795, "Sconto pagamento"), oApp.FormatSconti, 6, -100, 100)
            edEt_codpaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023231756968, "Pagamento"), 215)
            edEt_listino.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023231913141, "Numero listino"), 193)
            edEt_commeca.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023232069314, "Commessa"), 10)
            edEt_subcommeca.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023232225487, "Sub commessa"), 11, False)
            edEt_codcfam.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023232381660, "Famiglia"), 99, False)
            edEt_codcena.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023232537833, "Centro di CA"), 97)
            edEt_codbanc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023232694006, "Codice Ns. Banca"), 62)
            edEt_banc2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023232850179, "Descrizione Filiale"), 50)
            edEt_banc1.NTSSetParam(oMenu, oApp.Tr(Me, 128230023233006352, "Descrizione Banca"), 50)
            edEt_cab.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023233162525, "Codice CAB"), 49)
            edEt_abi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023233318698, "Codice ABI"), 48)
            edEt_vettor.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023233474871, "Codice vettore/spedizioniere"), 304)
            edEt_magimp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023233631044, "Magazzino Impegni"), 200)
            edEt_magaz2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023233787217, "Magazzino 2"), 200)
            ckEt_sospeso.NTSSetParam(oMenu, oApp.Tr(Me, 128230023233943390, "Flag Sospeso"), "S", "N")
            ckEt_aperto.NTSSetParam(oMenu, oApp.Tr(Me, 128230023234099563, "Flag Aperto"), "S", "N")
            ckEt_rilasciato.NTSSetParam(oMenu, oApp.Tr(Me, 128230023234255736, "Flag Rilasciato"), "S", "N")
            ckEt_flevas.NTSSetParam(oMenu, oApp.Tr(Me, 128230023234411909, "Flag Evaso"), "S", "N")
            ckEt_confermato.NTSSetParam(oMenu, oApp.Tr(Me, 128230023234568082, "Flag Confermato"), "S", "N")
            ckEt_soloasa.NTSSetParam(oMenu, oApp.Tr(Me, 128230023234724255, "Flag Solo a saldo"), "S", "N")
            ckEt_flboll.NTSSetParam(oMenu, oApp.Tr(Me, 128230023234880428, "Flag Addebito spese per bolli"), "S", "N")
            ckEt_flspinc.NTSSetParam(oMenu, oApp.Tr(Me, 128230023235036601, "Flag Addebito spese di incasso"), "S", "N")
            ckEt_scorpo.NTSSetParam(oMenu, oApp.Tr(Me, 128230023235192774, "Flag Scorporo"), "S", "N")
            edEt_riferim.NTSSetParam(oMenu, oApp.Tr(Me, 128230023235348947, "Riferimenti"), 50, True)
            edEt_datcons.NTSSetParam(oMenu, oApp.Tr(Me, 128230023235505120, "Data generale di consegna"), False)
            edEt_codese.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023235661293, "Esenzione IVA"), 110)
            edEt_magaz.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023235817466, "Magazzino"), 200)
            edEt_codagen.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023235973639, "Agente"), 69)
            edEt_tipobf.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023236129812, "Tipo bolla/fattura"), 283)
            edSconto.NTSSetParam(oMenu, oApp.Tr(Me, 128230023236285985, "Sconto effettivo"), oApp.FormatSconti, 10, -999999999, 9999999999)
            edUltCost.NTSSetParam(oMenu, oApp.Tr(Me, 129048470726242161, "Ultimo costo"), oApp.FormatPrzUn)
            edPreList.NTSSetParam(oMenu, oApp.Tr(Me, 129048470909059341, "Prezzo di listino"), oApp.FormatPrzUn)
            '** formatto le qtà in corpo
            FormatQtaEsistCorpo()

            '*** ecco l'anno e la stagione
            edEt_annotco.NTSSetParam(oMenu, oApp.Tr(Me, 129048471312194661, "Anno taglie e colori"), "0", 4, 0, 2099)
            edEt_codstag.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048471343757969, "Stagione taglie e colori"), 263)
            edEt_codagen2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048471381102675, "Agente 2"), 69)
            ' *** campi totali, eventualmente da nascondere
            edEt_totprov2.NTSSetParam(oMenu, oApp.Tr(Me, 129048471421103699, "Totale provvigioni agente 2"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_totprov.NTSSetParam(oMenu, oApp.Tr(Me, 129048471445166815, "Totale provvigioni"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_impprov.NTSSetParam(oMenu, oApp.Tr(Me, 129048471466417359, "Imponibile provvigioni"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_datpar.NTSSetParam(oMenu, oApp.Tr(Me, 129048471506887145, "Data partita"), True)
            edEt_numpar.NTSSetParam(oMenu, oApp.Tr(Me, 129048471533606579, "Numero partita"), "0", 9, 0, 999999999)
            edEt_alfpar.NTSSetParam(oMenu, oApp.Tr(Me, 129048471564857379, "Serie partita"), CLN__STD.SerieMaxLen, False)
            edEt_annpar.NTSSetParam(oMenu, oApp.Tr(Me, 129048471585795415, "Anno partita"), "0", 4, 0, 2099)
            edEt_pesonetto.NTSSetParam(oMenu, oApp.Tr(Me, 129048471621421327, "Peso netto"), oApp.FormatQta)
            edEt_peso.NTSSetParam(oMenu, oApp.Tr(Me, 129048471648609523, "Peso lordo"), oApp.FormatQta)
            edEt_totcoll.NTSSetParam(oMenu, oApp.Tr(Me, 129048471689079309, "Totale colli"), "#,##0")
            edEt_porto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048471737205541, "Porto"), 225, True)
            edEt_vettor2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048471766737547, "Vettore 2"), 304)
            edEt_coddest2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048471799394633, "Destinazione diversa 2"), 8)
            CType(edEt_coddest2, NTSTextBox).CliePerDestdiv = edEt_conto
            edEt_codaspe.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048471829707909, "Codice aspetto esteriore dei beni"), 59)
            edEt_aspetto.NTSSetParam(oMenu, oApp.Tr(Me, 129048471865958837, "Aspetto esteriore dei beni"), 30)
            edEt_caustra.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048471890021953, "Causale del trasporto"), 87)
            edTotalev.NTSSetParam(oMenu, oApp.Tr(Me, 129048471913616307, "Totale in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edTotale.NTSSetParam(oMenu, oApp.Tr(Me, 129048471937366915, "Totale"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edResiduov.NTSSetParam(oMenu, oApp.Tr(Me, 129048471987211941, "Residuo in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edResiduo.NTSSetParam(oMenu, oApp.Tr(Me, 129048472011275057, "Residuo"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_abbuonov.NTSSetParam(oMenu, oApp.Tr(Me, 129048472036900713, "Abbuono in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_abbuono.NTSSetParam(oMenu, oApp.Tr(Me, 129048472062526369, "Abbuono"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_pagatov.NTSSetParam(oMenu, oApp.Tr(Me, 129048472122684159, "Incassato in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_pagato.NTSSetParam(oMenu, oApp.Tr(Me, 129048472148622323, "Incassato"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_totomagv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472184091981, "Omaggi in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_totomag.NTSSetParam(oMenu, oApp.Tr(Me, 129048472203936239, "Omaggi"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_totdocv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472231593197, "Totale documento in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_totdoc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472252531233, "Totale documento"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edTotIvav.NTSSetParam(oMenu, oApp.Tr(Me, 129048472282375747, "Totale IVA in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edTotIva.NTSSetParam(oMenu, oApp.Tr(Me, 129048472307688895, "Totale IVA"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edTotImponibv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472358471445, "Totale imponibile in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edTotImponib.NTSSetParam(oMenu, oApp.Tr(Me, 129048472382534561, "Totale imponibile"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edTotSpesev.NTSSetParam(oMenu, oApp.Tr(Me, 129048472408160217, "Totale spese di trasporto in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edTotSpese.NTSSetParam(oMenu, oApp.Tr(Me, 129048472430348285, "Totale spese di trasporto"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_totmercev.NTSSetParam(oMenu, oApp.Tr(Me, 129048472458786513, "Totale netto in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_totmerce.NTSSetParam(oMenu, oApp.Tr(Me, 129048472481755851, "Totale netto"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_bolliv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472522538145, "Bolli in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_bolli.NTSSetParam(oMenu, oApp.Tr(Me, 129048472545351229, "Bolli"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_speincv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472568320567, "Spese di incasso in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_speinc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472591133651, "Spese di incasso"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_speimbv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472615196767, "Spese di imballo in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_speimb.NTSSetParam(oMenu, oApp.Tr(Me, 129048472642384963, "Spese di imballo"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_speaccv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472682854749, "Spese di trasporto in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_speacc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472712386755, "Spese di trasporto"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_note.NTSSetParam(oMenu, oApp.Tr(Me, 129048472758169177, "Note"), 0)
            edEt_coddest.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048472787388675, "Destinazione diversa"), 8)
            CType(edEt_coddest, NTSTextBox).CliePerDestdiv = edEt_conto
            edEt_conto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048472823483349, "Codice cliente/fornitore"), 3)
            ' a mano perchè NTSSetParam non mette al max dei caratteri l'editor se è un campo chiave
            CType(edEt_conto, NTSTextBox).nMaxLen = 11
            CType(CType(edEt_conto, DevExpress.XtraEditors.ButtonEdit).Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 11
            edAnnoDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472846765195, "Anno documento"), "0", 4, 1900, 2099)
            edSerieDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472887078727, "Serie documento"), CLN__STD.SerieMaxLen, False)
            edNumDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472926767243, "Numero documento"), "0", 9, 0, 999999999)
            edet_datdoc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472952392899, "Data documento"), False)
            edEt_datapag.NTSSetParam(oMenu, oApp.Tr(Me, 129048472975049729, "Data decorrenza primo pagamento"), False)
            ckEt_flstam.NTSSetParam(oMenu, oApp.Tr(Me, 129048473004894243, "Stampato"), "S", "N")
            edEt_controp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048473040988917, "Codice contropartita"), 127)
            edEt_contfatt.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048473064739525, "Conto fatturazione"), 4)
            edEt_coddivi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129270276426701015, "Divisione C/A"), 335)
            edEt_codcli.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129270276691652187, "Cliente C/A"), 4)
            edEt_cup.NTSSetParam(oMenu, oApp.Tr(Me, 130471173732093137, "Codice CUP"), 15, True)
            edEt_cig.NTSSetParam(oMenu, oApp.Tr(Me, 130471174249952302, "Codice CIG"), 10, True)
            edEt_riferimpa.NTSSetParam(oMenu, oApp.Tr(Me, 130471174273813753, "Riferimento ordine"), 100, True)

            edEt_organig.NTSSetParam(oMenu, oApp.Tr(Me, 130474633945436509, "Referente"), "0", 9, 0, 999999999)
            CType(edEt_organig, NTSTextBox).NTSSetParamZoom("ZOOMORGANIG")
            edEt_codtes6.NTSSetParam(oMenu, oApp.Tr(Me, 130596687260022096, "Contratto 6"), "0", 9, 0, 999999999)
            edEt_codtes5.NTSSetParam(oMenu, oApp.Tr(Me, 130596687260178335, "Contratto 5"), "0", 9, 0, 999999999)
            edEt_codtes4.NTSSetParam(oMenu, oApp.Tr(Me, 130596687260334571, "Contratto 4"), "0", 9, 0, 999999999)
            edEt_codtes3.NTSSetParam(oMenu, oApp.Tr(Me, 130596687260490810, "Contratto 3"), "0", 9, 0, 999999999)
            edEt_codtes2.NTSSetParam(oMenu, oApp.Tr(Me, 130596687260647046, "Contratto 2"), "0", 9, 0, 999999999)
            edEt_codtes.NTSSetParam(oMenu, oApp.Tr(Me, 130596687260803285, "Contratto 1"), "0", 9, 0, 999999999)
            edEt_orpromo.NTSSetParam(oMenu, oApp.Tr(Me, 130596687260959520, "Ora promozione"), "00.00", 5, 0, 24)
            edEt_datpromo.NTSSetParam(oMenu, oApp.Tr(Me, 130596687261115760, "Data promozione"), True)


            '**************************************************
            'costruisco le tabelline per le combo
            'tabella etichetta blocco

            dTableEtBloc.Columns.Add("cod", GetType(System.String))
            dTableEtBloc.Columns.Add("val", GetType(System.String))
            dTableEtBloc.Rows.Add("S", "Si")
            dTableEtBloc.Rows.Add("N", "No")
            dTableEtBloc.Rows.Add("B", "Solo in bolla")
            dTableEtBloc.Rows.Add("D", "Solo in fattura")
            dTableEtBloc.Rows.Add("O", "Omaggi (imponibile)")
            dTableEtBloc.Rows.Add("M", "Sconto merce")
            dTableEtBloc.Rows.Add("X", "Sconto merce NC")
            dTableEtBloc.Rows.Add("P", "Omaggi (imp. + IVA)")
            dTableEtBloc.AcceptChanges()

            dTableKit.Columns.Add("cod", GetType(System.String))
            dTableKit.Columns.Add("val", GetType(System.String))
            dTableKit.Rows.Add(" ", "Nessuno")
            dTableKit.Rows.Add("A", "Analitico")
            dTableKit.Rows.Add("S", "Sintetico")
            dTableKit.Rows.Add("B", "Comp. analitica")
            dTableKit.Rows.Add("T", "Comp. sintetica")
            dTableKit.AcceptChanges()

            'ordine di acquisto
            dTableApTipo.Columns.Add("cod", GetType(System.String))
            dTableApTipo.Columns.Add("val", GetType(System.String))
            dTableApTipo.Rows.Add("O", "Ordine fornitore")
            dTableApTipo.Rows.Add("R", "Impegno cliente")
            dTableApTipo.Rows.Add("V", "Impegno cliente aperto")
            dTableApTipo.Rows.Add("$", "Ordine fornitore aperto")
            dTableApTipo.AcceptChanges()

            ' stato evasione totale - solo per task di lavorazione
            dTableEvasoTotale.Columns.Add("cod", GetType(System.String))
            dTableEvasoTotale.Columns.Add("val", GetType(System.String))
            dTableEvasoTotale.Rows.Add("S", "Saldato")
            dTableEvasoTotale.Rows.Add("C", "Aperto")
            dTableEvasoTotale.Rows.Add("Q", "Q")
            dTableEvasoTotale.Rows.Add("V", "B")
            dTableEvasoTotale.AcceptChanges()

            ' *** unita' di misura
            dttUm = CType(oCleGsor, CLEMGDOCU).CaricaUnMis()
            dttUm.AcceptChanges()

            ' *** RECORD RIGHE
            grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 129048474485557147, "Griglia righe ordine"))
            xx_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129248603853818813, "Sel."), "S", "N")
            ec_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474518995503, "Riga"), "0", 9, 0, 999999999)
            ec_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048474544621159, "Barcode"), 255, False)
            ec_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129048474573059387, "Cod. Art."), 1, False)
            ec_codart.nMaxLen = 255
            ec_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048474606341489, "Descrizione"), 40, True)
            ec_desint.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048474633998447, "Descr.interna"), 40, True)
            ec_unmis.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129048474657592801, "U.M."), dttUm, "tb_codumis", "tb_codumis")
            ec_colli.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474681343409, "Colli ord."), oApp.FormatQta, 13)
            ec_colpre.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474706969065, "Colli pren."), oApp.FormatQta, 13)
            ec_coleva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474733688499, "Colli evasi"), oApp.FormatQta, 13)
            ec_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048474762595489, "UMP"), 3, False)
            ec_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474798221401, "Q.tà" & ChrW(160) & " ordin."), oApp.FormatQta, 13)
            xxo_qtadaass.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474827753407, "Q.tà" & ChrW(160) & " da assegnare"), oApp.FormatQta, 13)
            xxo_flevasass.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048474857441667, "Ass. totale"), "S", "C")

            ec_quapre.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474905567899, "Q.tà" & ChrW(160) & " pren."), oApp.FormatQta, 13)
            ec_quaeva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474926193427, "Q.tà" & ChrW(160) & " evasa"), oApp.FormatQta, 13)
            ec_flevapre.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048474942912605, "Pr. totale"), "S", "C")


            ec_flevas.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048474966194451, "Evas. totale"), "S", "C")


            ec_preziva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474996038965, "Prezzo IVA inc."), oApp.FormatPrzUn, 13)
            ec_prezvalc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475017758271, "Prezzo valuta"), oApp.FormatPrzUnVal, 13)

            ec_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475038383799, "Prezzo"), oApp.FormatPrzUn, 13)

            ec_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475065571995, "Sconto 1"), oApp.FormatSconti, 6, -100, 100)

            ec_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475116354545, "Sconto 2"), oApp.FormatSconti, 6, -100, 100)

            ec_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475147449091, "Sconto 3"), oApp.FormatSconti, 6, -100, 100)

            ec_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475169637159, "Sconto 4"), oApp.FormatSconti, 6, -100, 100)

            ec_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475196356593, "Sconto 5"), oApp.FormatSconti, 6, -100, 100)

            ec_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475222294757, "Sconto 6"), oApp.FormatSconti, 6, -100, 100)

            ec_magaz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048475741058037, "Magazzino"), 200)

            xxo_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048475766683693, "Descr. magazzino"), 0, True)
            ec_datcons.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129048475795278175, "Data cons."), False)
            ec_confermato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048475836841739, "Confermato"), "S", "N")
            ec_rilasciato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048475869811333, "Rilasciato"), "S", "N")
            ec_aperto.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048475904655975, "Aperto"), "S", "N")
            ec_ricimp.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048475924500233, "Provv. a val."), "S", "N")

            ec_provv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475949032111, "Provv. 1"), oApp.FormatSconti, 6)
            ec_vprovv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475972626465, "Importo provv. 1"), oApp.FormatImporti, 13)
            ec_provv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475995595803, "Provv. 2"), oApp.FormatSconti, 6)
            ec_vprovv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048476022002729, "Importo provv. 2"), oApp.FormatImporti, 13)

            ' *** controp. gestita solo in automatico: i campi non possono essere editati
            ec_controp.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048476067160135, "Controp."), 127)
            xxo_controp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476112473795, "Descr. controp."), 0, True)
            ec_codiva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048476141693293, "Cod. IVA"), 110)
            xxo_codiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476271227859, "Descr. IVA"), 0, True)
            ec_stasino.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129048476327166791, "Stampa riga"), dTableEtBloc, "val", "cod")
            ec_codcfam.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129048476362167687, "Linea/Fam."), 99, True)
            xxo_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476385449533, "Descr. linea/fam"), 0, True)
            ec_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048476411543951, "Comm. C.A."), 10)
            xxo_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476443263513, "Descr. commessa"), 0, True)
            ec_subcommeca.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129048476471701741, "Sub C."), 11, True)

            ' gestione del lotto si/no
            If Not CType(oCleGsor, CLEMGDOCU).bLottoNew Then
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130385091394829203, "Lotto"), 9, True)
            Else
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130385093547954203, "Lotto"), 50, True)
            End If

            ' *** centro di C.A.
            ec_codcena.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048476536547151, "Centro C.A."), 97)

            xxo_codcena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476565766649, "Descr. centro"), 0, True)

            ec_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476613736627, "Note"), 0, True)
            ec_magaz2.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048476638581013, "Magaz 2"), 200)

            xxo_magaz2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476660612827, "Descr. magaz. 2"), 0, True)
            ec_valore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048476688113531, "Valore da evadere"), oApp.FormatImporti, 13)
            ec_contocontr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048476711864139, "Conto controp."), 3)
            xxo_contocon.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476756084021, "Descr. conto controp."), 0, True)
            ec_datconsor.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129048476781709677, "Dt. consegna originaria"), False)
            ec_codclie.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048482309194927, "Cod. cliente"), 3)
            xxo_codclie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048482360758747, "Descr. cliente"), 0, True)
            ec_misura1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482393884595, "Misura 1"), oApp.FormatQta, 13)
            ec_misura2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482422947839, "Misura 2"), oApp.FormatQta, 13)
            ec_misura3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482445135907, "Misura 3"), oApp.FormatQta, 13)
            xxo_codarfo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048482476542961, "Cod.Art.cli/forn"), 0, True)
            ec_perqta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482506074967, "Prz/Qta"), "#,##0.00", 13)
            ec_valoremm.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482525606717, "Valore riga totale"), "#,##0.00", 13)
            ec_flkit.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129048482547638531, "Tipo Kit"), dTableKit, "val", "cod")
            ec_ktriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482580295617, "Rif. riga kit"), "0", 9, 0, 999999999)
            ec_oatipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129048482608733845, "Tipo ordine ap."), dTableApTipo, "val", "cod")
            ec_oaanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482637328327, "Anno ordine ap."), "0", 4, 0, 9999)
            ec_oaserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048482671547953, "Serie ordine ap."), CLN__STD.SerieMaxLen, True)
            ec_oanum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482691860973, "Numero ordine ap."), "0", 9, 0, 999999999)
            ec_oariga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482734830823, "Riga ordine ap."), "0", 9, 0, 999999999)
            ec_oaqtadis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482769362957, "Qta disimp. ord. ap."), oApp.FormatQta, 13)
            ec_oacoldis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482802801313, "Colli disimp. ord. ap."), oApp.FormatQta, 13)
            ec_oavaldis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482830302017, "Valore disimp. ord. ap."), oApp.FormatImporti, 13)
            ec_oasalcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048482851708815, "Saldo ordine ap."), "S", "C")
            ec_umprz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048482877021963, "Prezzi x u.d.m."), 3, False)
            ec_fase.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048482896866221, "Fase"), 2)
            ec_fase.ArtiPerFase = ec_codart
            xxo_fase.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048477308441911, "Descr. fase"), 0, True)
            ec_codlavo.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048477364380843, "Codice lavoraz."), 190)
            xxo_codlavo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048477400788025, "Descr. lavoraz."), 0, True)

            ec_pmtaskid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477430320031, "Id Task"), "0", 9, 0, 999999999)
            xxo_pmtaskid.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048477459852037, "Descr. Task"), 0, True)
            xxo_pmqtares.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477480790073, "Qta res.Task"), oApp.FormatQta, 13)
            xxo_pmqtarim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477509228301, "Qta riman. Task"), oApp.FormatQta, 13)
            xxo_pmvalres.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477538604053, "Val. res. Task"), oApp.FormatImporti, 13)
            xxo_pmvalrim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477600793145, "Val. rim. Task"), oApp.FormatImporti, 13)
            ec_pmsalcon.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129048477649075631, "Sal. Task"), dTableEvasoTotale, "val", "cod")
            xxo_pmqtadisda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477673451255, "Qta dis. Task"), oApp.FormatQta, 13)
            xxo_pmvaldisda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477697983133, "Val. dis. Task"), oApp.FormatQta, 13)
            xxo_darave.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048477728921425, "Dare-Avere"), 1, True)
            ec_ubicaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048477763609813, "Ubicazione"), 18, False)
            xxo_codtagl.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477788297945, "."), "0", 4, 0, 9999)

            ec_flprznet.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128776134198790000, "Prezzo netto"), "S", "N")
            ec_oqtipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128776134212674000, "Tipo offerta"), 1, True)
            ec_oqanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128776134225934000, "Anno offerta"), "0", 4)
            ec_oqserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128776134238570000, "Serie offerta"), CLN__STD.SerieMaxLen, True)
            ec_oqnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128776134251986000, "Num. offerta"), "0", 9, 0, 999999999)
            ec_oqvers.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128776134263998000, "Vers. offerta"), "0", 9, 0, 999999999)
            ec_oqriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128776134270550000, "Riga offerta"), "0", 9, 0, 999999999)
            ec_oqsalcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128776134279442000, "Riga off. evasa"), "S", "C")
            ec_codtpro.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128776134287242000, "Cod. promoz."), 288)
            xxo_codtpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128776134295354000, "Descr. promoz."), 0, True)
            ec_datini.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128776134303622000, "Dt iniz. comp. econ."), False)
            ec_datfin.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128776134313606000, "Dt fin. comp. econ."), False)

            ec_coddivi.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130385094871547953, "Divisione CA"), 335)
            xxo_coddivi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130385096489360453, "Descr. Divisione CA"), 0, True)
            xxo_codalt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130002093223803441, "Cod. Art. alternativo"), 0, True)

            ec_flprzmod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975273805954, "Prezzo modificato"), "S", "N")
            ec_flsc1mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975273962207, "Sconto 1 modificato"), "S", "N")
            ec_flsc2mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274118457, "Sconto 2 modificato"), "S", "N")
            ec_flsc3mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274274710, "Sconto 3 modificato"), "S", "N")
            ec_flsc4mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274430968, "Sconto 4 modificato"), "S", "N")
            ec_flsc5mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274587217, "Sconto 5 modificato"), "S", "N")
            ec_flsc6mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274743479, "Sconto 6 modificato"), "S", "N")
            ec_flprov1mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274899728, "Provvigione agente 1 modificata"), "S", "N")
            ec_flprov2mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975275055973, "Provvigione agente 2 modificata"), "S", "N")

            ec_scontp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130610418959579025, "Sconto Promozione"), oApp.FormatSconti, 6, -100, 100)
            ec_scpercdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130644261186214732, "Valore sconto % Differito"), oApp.FormatImporti, 15)
            ec_prov1percdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130716887874214567, "Valore provv. % Differita (agente 1)"), oApp.FormatImporti, 15)
            ec_prov2percdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130716887895012203, "Valore provv. % Differita (agente 2)"), oApp.FormatImporti, 15)

            xxo_valoreiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130795171558587211, "Valore ivato"), oApp.FormatImporti, 15)
            xxo_percricarico.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804053979149389, "% Ricarico"), oApp.FormatSconti, 6)
            xxo_percmargine.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804053998517197, "% Margine"), oApp.FormatSconti, 6)
            xxo_marginevalore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804054021028369, "Margine valore"), oApp.FormatImporti, 13)
            xxo_prznet.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131007777049600135, "Prezzo netto"), oApp.FormatPrzUn, 15)

            ' *** RECORD RIGHE TAGLIE
            grvTco.NTSSetParam(oMenu, oApp.Tr(Me, 129048478280654299, "Griglia dettaglio taglie"))

            ec_quant01.NTSSetParamNUM(oMenu, "Quantità 1^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant02.NTSSetParamNUM(oMenu, "Quantità 2^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant03.NTSSetParamNUM(oMenu, "Quantità 3^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant04.NTSSetParamNUM(oMenu, "Quantità 4^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant05.NTSSetParamNUM(oMenu, "Quantità 5^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant06.NTSSetParamNUM(oMenu, "Quantità 6^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant07.NTSSetParamNUM(oMenu, "Quantità 7^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant08.NTSSetParamNUM(oMenu, "Quantità 8^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant09.NTSSetParamNUM(oMenu, "Quantità 9^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant10.NTSSetParamNUM(oMenu, "Quantità 10^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant11.NTSSetParamNUM(oMenu, "Quantità 11^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant12.NTSSetParamNUM(oMenu, "Quantità 12^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant13.NTSSetParamNUM(oMenu, "Quantità 13^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant14.NTSSetParamNUM(oMenu, "Quantità 14^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant15.NTSSetParamNUM(oMenu, "Quantità 15^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant16.NTSSetParamNUM(oMenu, "Quantità 16^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant17.NTSSetParamNUM(oMenu, "Quantità 17^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant18.NTSSetParamNUM(oMenu, "Quantità 18^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant19.NTSSetParamNUM(oMenu, "Quantità 19^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant20.NTSSetParamNUM(oMenu, "Quantità 20^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant21.NTSSetParamNUM(oMenu, "Quantità 21^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant22.NTSSetParamNUM(oMenu, "Quantità 22^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant23.NTSSetParamNUM(oMenu, "Quantità 23^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant24.NTSSetParamNUM(oMenu, "Quantità 24^ taglia", "#,##0", 6, -99999, 99999)

            ' *** opzioni di accesso al database
            grvTco.NTSAllowDelete = False
            grvTco.NTSAllowUpdate = False
            grvTco.NTSAllowInsert = False

            grvTco.Enabled = False

            xxo_lottox.NTSSetParamZoom("ZOOMANALOTTI")
            ec_prezzo.NTSSetParamZoom("ZOOMPREZZO")
            ec_prezvalc.NTSSetParamZoom("ZOOMPREZZO")
            ec_preziva.NTSSetParamZoom("ZOOMPREZZO")
            ec_pmtaskid.NTSSetParamZoom("ZOOMPMTASK")
            ec_ubicaz.NTSSetParamZoom("ZOOMUBICAZ")

            CType(edNumDoc, NTSTextBox).NTSForzaVisZoom = True
            ec_preziva.NTSForzaVisZoom = True
            ec_prezvalc.NTSForzaVisZoom = True
            ec_prezzo.NTSForzaVisZoom = True

            ec_codart.NTSSetRichiesto()
            ec_quant.NTSSetRichiesto()
            ec_prezzo.NTSSetRichiesto()

            ec_codiva.NTSSetRichiesto()
            ec_controp.NTSSetRichiesto()
            ec_magaz.NTSSetRichiesto()

            'imposto le colonne editabili
            grvRighe.AddColumnBackColor("backcolor_row")
            grvRighe.AddColumnBackColor("backcolor_ec_prezzo")
            grvRighe.AddColumnBackColor("backcolor_ec_preziva")
            grvRighe.AddColumnBackColor("backcolor_ec_prezvalc")
            grvRighe.AddColumnBackColor("backcolor_ec_scont1")
            grvRighe.AddColumnBackColor("backcolor_ec_scont2")
            grvRighe.AddColumnBackColor("backcolor_ec_scont3")
            grvRighe.AddColumnBackColor("backcolor_ec_scont4")
            grvRighe.AddColumnBackColor("backcolor_ec_scont5")
            grvRighe.AddColumnBackColor("backcolor_ec_scont6")
            grvRighe.AddColumnBackColor("backcolor_ec_provv")
            grvRighe.AddColumnBackColor("backcolor_ec_vprovv")
            grvRighe.AddColumnBackColor("backcolor_ec_provv2")
            grvRighe.AddColumnBackColor("backcolor_ec_vprovv2")

            ' *** RECORD DOCUMENTI PROMO

            grvPromo.NTSSetParam(oMenu, oApp.Tr(Me, 130596793633372742, "Promozioni"))
            tb_codrepr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130596799814020605, "Promozione"), "0", 9, 0, 999999999)
            tb_desrepr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130596799814176876, "Descr. Promozione"), 0, True)
            xx_contratto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130596799814333130, "Contratto"), "0", 9, 0, 999999999)
            xx_prior.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130621647260883454, "Contratto"), "0", 9, 0, 999999999)
            grvPromo.AddColumnBackColor("backcolor_row")
            ' *** opzioni di accesso al database
            grvPromo.Enabled = False
            grvPromo.NTSAllowDelete = False
            grvPromo.NTSAllowInsert = False
            grvPromo.NTSAllowUpdate = False


            NTSScriptExec("InitControls", Me, Nothing)


            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            ' *** gestione errore
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim sTr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)
    End Sub
End Class
