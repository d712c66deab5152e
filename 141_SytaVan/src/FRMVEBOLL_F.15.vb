' Sets up, in one pass, the controls of a document-entry form with a header of editors and a row
' grid (grvRighe): toolbar icons, translated captions, display formats, numeric ranges, lookup
' bindings, zooms, required columns and row colour columns. InitControls performs the whole setup
' between two InitControlsBeginEndInit calls, with False before the work and True after it. It
' builds several small code/label DataTables locally and binds them to grid combo columns. It
' loads the unit-of-measure table through oCleBoll, cast to CLEMGDOCU, into the form field dttUm,
' and the same object's bLottoNew flag decides the lot column length. A failure at any step after
' the icons skips every later setting, restores the cursor and goes to CLN__STD.GestError, and the
' closing BeginEndInit call still runs.
Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

    ''' <summary>
    ''' Overridable so a derived form can replace or extend the setup. oApp and oCleBoll are
    ''' dereferenced directly, so both must be assigned before this runs. If either is Nothing, the
    ''' exception goes to the outer Catch and none of the remaining controls get their parameters.
    ''' </summary>
    Public Overridable Sub InitControls()

        ' Opening half of a pair. The matching call with True comes after the outer Try, so every
        ' parameter below is applied inside the same begin/end bracket. Removing either call
        ' leaves the pair unbalanced.
        Me.InitControlsBeginEndInit(Me, False)
        ' Four local lookup tables are declared here, and a fifth (dttNpTipo) is declared further
        ' down. Each one gets the same two string columns, cod and val, and is handed to a grid
        ' combo column, so it stays alive through that binding rather than through this method.
        Dim oSi_No As New DataTable
        Dim dttTipoKit As New DataTable
        Dim dttProfStatTes As New DataTable
        Dim dttNotaPren As New DataTable

        Dim sErrore As String
        Try
            ' This inner Try covers only the wait cursor and the toolbar icons. Its Catch is
            ' empty, so an error while assigning any glyph path is discarded and setup continues
            ' with the tooltips. Icons assigned after the failing one keep whatever path they had
            ' before.
            Try

                ' The wait cursor is turned back to the default on both exits of the outer Try:
                ' after the script hook on success, and first thing in the outer Catch.
                Me.Cursor = Cursors.WaitCursor
                'ADEGUAMENTO TOOLSTRIP
                Me.tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                Me.tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
                Me.tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                Me.tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                Me.tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                Me.tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                Me.tlbApriDocPrec.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
                Me.tlbApriDocSucc.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
                Me.tlbRecordCancella.GlyphPath = oApp.ChildImageDir & "\recdelete.gif"
                Me.tlbRecordRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.gif"
                Me.tlbSelRigheOrdini.GlyphPath = oApp.ChildImageDir & "\doc.gif"
                Me.tlbSelOrdini.GlyphPath = oApp.ChildImageDir & "\ordini.gif"
                Me.tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                Me.tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                Me.tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                Me.tlbStampaPdf.GlyphPath = oApp.ChildImageDir & "\pdf.gif"
                Me.tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"

            Catch ex As Exception

            End Try
            ' Runs after the glyphs are set and outside the inner Try, so a failure here is
            ' handled by the outer Catch and stops the rest of the setup.
            Me.tlbMain.NTSSetToolTip()
            ' Right-clicking a row in grvRighe uses the record menu tlbMnuRecord as its context
            ' menu.
            grvRighe.NTSMenuContext = Me.tlbMnuRecord

            ' Combo boxes receive only their caption. The numeric first argument of oApp.Tr is the
            ' translation key and the string is the default text, a pattern that every caption in
            ' this method follows.
            cbEt_acuradi.NTSSetParam(oApp.Tr(Me, 129055173884392804, "Tipo trasporto"))
            cbTipoDoc.NTSSetParam(oApp.Tr(Me, 129055174083067898, "Tipo documento"))
            ' Exchange rate shown with nine decimals in a field 20 wide, accepting 0 up to
            ' 99999999. Negative rates fall outside the range.
            edEt_cambio.NTSSetParam(oMenu, oApp.Tr(Me, 129055174113392814, "Cambio"), "#,##0.000000000", 20, 0, 99999999)
            ' NTSSetParamTabe attaches a table lookup to the editor. The integer argument selects
            ' which lookup, and several editors here share the same integer, for example both
            ' warehouse fields.
            edEt_valuta.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174136996228, "Codice valuta"), 301)
            ' Header discounts use oApp.FormatSconti, width 6 and the range -100 to 100. A value
            ' such as -5 passes the range check, as does the full 100.
            edEt_scont2.NTSSetParam(oMenu, oApp.Tr(Me, 129055174163413294, "Sconto 2"), oApp.FormatSconti, 6, -100, 100)
            edEt_scont1.NTSSetParam(oMenu, oApp.Tr(Me, 129055174185604572, "Sconto 1"), oApp.FormatSconti, 6, -100, 100)
            edEt_scopag.NTSSetParam(oMenu, oApp.Tr(Me, 129055174234047962, "Sconto pagamento"), oApp.FormatSconti, 6, -100, 100)
            edEt_codpaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174259207271, "Pagamento"), 215)
            edEt_listino.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174284835387, "Numero listino"), 193)
            edEt_codcfam.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174454543521, "Famiglia"), 99, False)
            edEt_codbanc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174518301273, "Codice Ns. Banca"), 62)
            ' Plain text fields limited to 50 characters, with no lookup attached.
            edEt_banc2.NTSSetParam(oMenu, oApp.Tr(Me, 129055174553149260, "Descrizione Filiale"), 50)
            edEt_banc1.NTSSetParam(oMenu, oApp.Tr(Me, 129055174574245575, "Descrizione Banca"), 50)
            edEt_cab.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174602217726, "Codice CAB"), 49)
            edEt_abi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174646910660, "Codice ABI"), 48)
            edEt_vettor.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174676289232, "Codice vettore/spedizioniere"), 304)
            edEt_magaz2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174762862258, "Magazzino 2"), 200)
            ' Check editors store one of two codes instead of a Boolean. In the header, every
            ' check uses S and N.
            ckEt_proforma.NTSSetParam(oMenu, oApp.Tr(Me, 129055174833964653, "Fattura proforma"), "S", "N")
            ckEt_flboll.NTSSetParam(oMenu, oApp.Tr(Me, 129055174860374114, "Flag Addebito spese per bolli"), "S", "N")
            ckEt_flspinc.NTSSetParam(oMenu, oApp.Tr(Me, 129055174884283271, "Flag Addebito spese di incasso"), "S", "N")
            ckEt_scorpo.NTSSetParam(oMenu, oApp.Tr(Me, 129055174913505574, "Flag Scorporo"), "S", "N")
            edEt_riferim.NTSSetParam(oMenu, oApp.Tr(Me, 129055174941790263, "Riferimenti"), 50, True)
            edEt_codese.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174971637642, "Esenzione IVA"), 110)
            edEt_magaz.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174999609793, "Magazzino"), 200)
            edEt_codagen.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175034457780, "Agente"), 69)
            edEt_tipobf.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175078056831, "Tipo bolla/fattura"), 283)
            ' The effective discount uses a wider field than the header discounts: width 10, with
            ' an asymmetric range from -999999999 to 9999999999.
            edSconto.NTSSetParam(oMenu, oApp.Tr(Me, 129055175099309415, "Sconto effettivo"), oApp.FormatSconti, 10, -999999999, 9999999999)
            edUltCost.NTSSetParam(oMenu, oApp.Tr(Me, 129055175139783086, "Ultimo costo"), oApp.FormatPrzUn)
            edPreList.NTSSetParam(oMenu, oApp.Tr(Me, 129055175164473588, "Prezzo di listino"), oApp.FormatPrzUn)
            ' Formatting of the quantity and stock editors is delegated to FormatQtaEsistCorpo,
            ' called at this point in the sequence.
            FormatQtaEsistCorpo()
            ' Monetary totals share width 13 with the range -9999999999 to 99999999999. The lower
            ' bound has one digit fewer than the upper. This same width and range recur for every
            ' header amount below.
            edEt_totprov.NTSSetParam(oMenu, oApp.Tr(Me, 129055175407784421, "Totale provvigioni"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_impprov.NTSSetParam(oMenu, oApp.Tr(Me, 129055175430287157, "Imponibile provvigioni"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_datpar.NTSSetParam(oMenu, oApp.Tr(Me, 129055175458728115, "Data partita"), True)
            ' Number fields use format "0", width 9 and the range 0 to 999999999, the same limits
            ' used for the document number and every row and order number in the grid.
            edEt_numpar.NTSSetParam(oMenu, oApp.Tr(Me, 129055175480136968, "Numero partita"), "0", 9, 0, 999999999)
            ' Series length comes from CLN__STD.SerieMaxLen, and every series field on the form
            ' uses it. Changing that value changes all of them together.
            edEt_alfpar.NTSSetParam(oMenu, oApp.Tr(Me, 129055175530924393, "Serie partita"), CLN__STD.SerieMaxLen, False)
            ' Year of the partita accepts 0 up to 2099, unlike the document year further down,
            ' which starts at 1900.
            edEt_annpar.NTSSetParam(oMenu, oApp.Tr(Me, 129055175553895936, "Anno partita"), "0", 4, 0, 2099)
            edEt_pesonetto.NTSSetParam(oMenu, oApp.Tr(Me, 129055175581399280, "Peso netto"), oApp.FormatQta)
            edEt_peso.NTSSetParam(oMenu, oApp.Tr(Me, 129055175607339934, "Peso lordo"), oApp.FormatQta)
            edEt_totcoll.NTSSetParam(oMenu, oApp.Tr(Me, 129055175641562845, "Totale colli"), "#,##0")
            edEt_porto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175666722154, "Porto"), 225, True)
            edEt_vettor2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175693131615, "Vettore 2"), 304)
            edEt_coddest2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175719541076, "Destinazione diversa 2"), 8)
            ' Links the second alternative destination lookup to the customer/supplier editor
            ' edEt_conto. The property receives the control itself, and that control's own
            ' parameters are set further down.
            edEt_coddest2.CliePerDestdiv = edEt_conto
            edEt_codaspe.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175757514443, "Codice aspetto esteriore dei beni"), 59)
            ' The code lookup (edEt_codaspe) and the free-text description (edEt_aspetto) are
            ' separate editors. The text is limited to 30 characters.
            edEt_aspetto.NTSSetParam(oMenu, oApp.Tr(Me, 129055175785174056, "Aspetto esteriore dei beni"), 30)
            edEt_caustra.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175809239482, "Causale del trasporto"), 87)
            ' Amounts come in pairs: the currency version uses oApp.FormatImpVal and the local one
            ' uses oApp.FormatImporti, with identical width and range.
            edTotalev.NTSSetParam(oMenu, oApp.Tr(Me, 129055175834086253, "Totale in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edTotale.NTSSetParam(oMenu, oApp.Tr(Me, 129055175856901527, "Totale"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edResiduov.NTSSetParam(oMenu, oApp.Tr(Me, 129055175878779187, "Residuo in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edResiduo.NTSSetParam(oMenu, oApp.Tr(Me, 129055175902063268, "Residuo"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_abbuonov.NTSSetParam(oMenu, oApp.Tr(Me, 129055175924566004, "Abbuono in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_abbuono.NTSSetParam(oMenu, oApp.Tr(Me, 129055175950975465, "Abbuono"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_pagatov.NTSSetParam(oMenu, oApp.Tr(Me, 129055175978166271, "Incassato in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_pagato.NTSSetParam(oMenu, oApp.Tr(Me, 129055176014576948, "Incassato"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_totomagv.NTSSetParam(oMenu, oApp.Tr(Me, 128230023241283521, "Omaggi in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            ' Cash received and change use the same width and range as the other local-currency
            ' totals.
            edEt_pagato2.NTSSetParam(oMenu, oApp.Tr(Me, 129588447722373047, "Incassato contanti"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_resto.NTSSetParam(oMenu, oApp.Tr(Me, 129588447852929688, "Resto"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_totomag.NTSSetParam(oMenu, oApp.Tr(Me, 129055176038642374, "Omaggi"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_totdocv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176058332268, "Totale documento in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_totdoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176079741121, "Totale documento"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edTotIvav.NTSSetParam(oMenu, oApp.Tr(Me, 129055176101149974, "Totale IVA in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edTotIva.NTSSetParam(oMenu, oApp.Tr(Me, 129055176120527330, "Totale IVA"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edTotImponibv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176140373493, "Totale imponibile in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edTotImponib.NTSSetParam(oMenu, oApp.Tr(Me, 129055176163188767, "Totale imponibile"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edTotSpesev.NTSSetParam(oMenu, oApp.Tr(Me, 129055176197724216, "Totale spese di trasporto in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edTotSpese.NTSSetParam(oMenu, oApp.Tr(Me, 129055176232415934, "Totale spese di trasporto"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_totmercev.NTSSetParam(oMenu, oApp.Tr(Me, 129055176268514073, "Totale netto in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_totmerce.NTSSetParam(oMenu, oApp.Tr(Me, 129055176296955031, "Totale netto"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_bolliv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176328052562, "Bolli in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_bolli.NTSSetParam(oMenu, oApp.Tr(Me, 129055176360712783, "Bolli"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_speincv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176385559554, "Spese di incasso in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_speinc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176405718255, "Spese di incasso"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_speimbv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176424470535, "Spese di imballo in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_speimb.NTSSetParam(oMenu, oApp.Tr(Me, 129055176443066546, "Spese di imballo"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_speaccv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176464475399, "Spese di trasporto in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            edEt_speacc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176483227679, "Spese di trasporto"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            edEt_note.NTSSetParam(oMenu, oApp.Tr(Me, 129055176523545081, "Note"), 0)
            ' Same link as the second destination: the primary alternative destination lookup also
            ' takes edEt_conto as its customer source.
            edEt_coddest.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176549798273, "Destinazione diversa"), 8)
            edEt_coddest.CliePerDestdiv = edEt_conto
            ' Customer/supplier code is capped at 11 characters twice. nMaxLen is set on the
            ' wrapper, and MaxLength is set on the DevExpress repository item so the text editor
            ' itself refuses a twelfth character.
            edEt_conto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176575113851, "Codice cliente/fornitore"), 3)
            edEt_conto.nMaxLen = 11
            ' The cast assumes Properties is a RepositoryItemTextEdit. Any other type raises
            ' InvalidCastException, which the outer Catch handles, skipping the rest of the setup.
            CType(edEt_conto.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 11
            ' Document year is limited to 1900 through 2099, so a value such as 1899 or 2100 is
            ' out of range.
            edAnnoDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176609336762, "Anno documento"), "0", 4, 1900, 2099)
            edSerieDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176628714118, "Serie documento"), CLN__STD.SerieMaxLen, False)
            edNumDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176648091474, "Numero documento"), "0", 9, 0, 999999999)
            ' The date editors pass either True or False as their last argument. The document date
            ' and the first payment date use False, while the partita date and the transport start
            ' date use True.
            edet_datdoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176673094514, "Data documento"), False)
            edEt_datapag.NTSSetParam(oMenu, oApp.Tr(Me, 129055176702629355, "Data decorrenza primo pagamento"), False)
            edEt_controp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176722319249, "Codice contropartita"), 127)
            edEt_causale.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176834520391, "Causale di magazzino"), 87)
            ckEt_flprov.NTSSetParam(oMenu, oApp.Tr(Me, 129055176881088553, "Provvigioni estratte"), "S", "N")
            ckEt_flscdb.NTSSetParam(oMenu, oApp.Tr(Me, 129055176917968037, "Sblocca castelletti"), "S", "N")
            ckXx_przbol.NTSSetParam(oMenu, oApp.Tr(Me, 129055177423626658, "Stampa prezzi in bolla"), "S", "N")
            ' Transport start time is entered as a decimal formatted "00.00" in a field 5 wide.
            ' The upper bound is 24.59, converted to Decimal through CLN__STD.NTSCDec, so a value
            ' such as 8.15 is shown as 08.15.
            edEt_oriniz.NTSSetParam(oMenu, oApp.Tr(Me, 129055177539721894, "Ora inizio trasporto"), "00.00", 5, 0, CLN__STD.NTSCDec(24.59))
            edEt_dtiniz.NTSSetParam(oMenu, oApp.Tr(Me, 129055177598785150, "Data inizio trasporto"), True)
            edEt_codntra.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055177240499314, "Natura transazione"), 211)
            cbEt_intra.NTSSetParam(oApp.Tr(Me, 129457950913369765, "tipo movimento intrastat"))
            ' CUP and CIG are both limited to 15 characters, and the order reference to 100.
            edEt_cup.NTSSetParam(oMenu, oApp.Tr(Me, 130471173732093137, "Codice CUP"), 15, True)
            edEt_cig.NTSSetParam(oMenu, oApp.Tr(Me, 130471174249952302, "Codice CIG"), 15, True)
            edEt_riferimpa.NTSSetParam(oMenu, oApp.Tr(Me, 130471174273813753, "Riferimento ordine"), 100, True)

            'object per stampa riga (sì/no)
            oSi_No.Columns.Add("cod", GetType(System.String))
            oSi_No.Columns.Add("val", GetType(System.String))
            ' Row print options: eight one-letter codes in cod, with their labels in val. The
            ' table is bound to the ec_stasino column further down, so a stored code outside these
            ' eight has no matching label.
            oSi_No.Rows.Add("S", "Si")
            oSi_No.Rows.Add("N", "No")
            oSi_No.Rows.Add("B", "Solo in bolla")
            oSi_No.Rows.Add("D", "Solo in fattura")
            oSi_No.Rows.Add("O", "Omaggi (imponibile)")
            oSi_No.Rows.Add("M", "Sconto merce")
            oSi_No.Rows.Add("X", "Sconto merce NC")
            oSi_No.Rows.Add("P", "Omaggi (imp. + IVA)")
            ' AcceptChanges marks the added rows as unchanged, so the lookup table carries no
            ' pending Added rows into the combo.
            oSi_No.AcceptChanges()

            'object per tipo Kit
            dttTipoKit.Columns.Add("cod", GetType(System.String))
            dttTipoKit.Columns.Add("val", GetType(System.String))
            ' "Nessuno" is keyed by a single space, not by an empty string. A row whose kit type
            ' is stored without that space does not match this entry.
            dttTipoKit.Rows.Add(" ", "Nessuno")
            dttTipoKit.Rows.Add("A", "Analitico")
            dttTipoKit.Rows.Add("S", "Sintetico")
            dttTipoKit.Rows.Add("B", "Comp. analitica")
            dttTipoKit.Rows.Add("T", "Comp. sintetica")
            dttTipoKit.AcceptChanges()
            'object per o.r.tipo
            dttProfStatTes.Columns.Add("cod", GetType(System.String))
            dttProfStatTes.Columns.Add("val", GetType(System.String))
            ' Order-type codes for the ec_ortipo column: nine entries, including the symbols # and
            ' $ as codes.
            dttProfStatTes.Rows.Add("R", "Impegno cliente")
            dttProfStatTes.Rows.Add("O", "Ordine fornitore")
            dttProfStatTes.Rows.Add("H", "Ordine di produzione")
            dttProfStatTes.Rows.Add("X", "Impegno Trasferimento")
            dttProfStatTes.Rows.Add("Q", "Preventivo")
            dttProfStatTes.Rows.Add("#", "Impegno di commessa")
            dttProfStatTes.Rows.Add("V", "Impegno cliente aperto")
            dttProfStatTes.Rows.Add("$", "Ordine fornitore aperto")
            dttProfStatTes.Rows.Add("Y", "Impegno di produzione")
            'object per stat_acon
            dttNotaPren.Columns.Add("cod", GetType(System.String))
            dttNotaPren.Columns.Add("val", GetType(System.String))
            ' Four status codes, bound later to the task status column ec_pmsalcon.
            dttNotaPren.Rows.Add("S", "Saldato")
            dttNotaPren.Rows.Add("C", "Aperto")
            dttNotaPren.Rows.Add("Q", "Q")
            dttNotaPren.Rows.Add("V", "B")
            dttNotaPren.AcceptChanges()
            'object per np.tipo
            Dim dttNpTipo As New DataTable
            dttNpTipo.Columns.Add("cod", GetType(System.String))
            dttNpTipo.Columns.Add("val", GetType(System.String))
            dttNpTipo.Rows.Add("", "")
            dttNpTipo.Rows.Add("W", "Nota di Prelievo")
            dttNpTipo.AcceptChanges()

            ' The unit-of-measure list comes from oCleBoll, cast to CLEMGDOCU, through
            ' CaricaUnMis. It is stored in the form field dttUm rather than a local, and is bound
            ' to the ec_unmis column with tb_codumis as both column arguments.
            dttUm = CType(oCleBoll, CLEMGDOCU).CaricaUnMis()
            dttUm.AcceptChanges()

            ' From here on the grid columns are configured. NUM, STR, CMB, CHK and DATA variants
            ' of NTSSetParam match the kind of value each column holds, and the Tabe variants add
            ' a lookup.
            grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 129055178754528313, "Griglia righe documento"))
            ec_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055178806442821, "Riga"), "0", 9, 0, 999999999)
            ec_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178842251322, "Barcode"), 255, False)
            ' Article code uses a lookup and is then given nMaxLen 255, matching the barcode
            ' column above it. The length is assigned after the parameter call, so it is the last
            ' value set.
            ec_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129055178873994229, "Cod. Art."), 1, False)
            ec_codart.nMaxLen = 255
            xxo_codalt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130002093223803441, "Cod. Art. alternativo"), 0, True)
            ec_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178895416782, "Descrizione"), 40, True)
            ec_desint.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178918715763, "Descr.interna"), 40, True)
            ec_unmis.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055178939669209, "U.M."), dttUm, "tb_codumis", "tb_codumis")
            ec_colli.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055178960309917, "QTA UM"), oApp.FormatQta, 13)
            ec_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178980950625, "UMP"), 3, False)
            ' ChrW(160) is a non-breaking space, so the caption is not split between "Q.tà" and
            ' "ordin." when the header wraps.
            ec_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179002529547, "Q.tà" & ChrW(160) & " ordin."), oApp.FormatQta, 13)
            ' The three price columns share oApp.FormatPrzUn or oApp.FormatPrzUnVal and width 13.
            ' Further down they also share the ZOOMPREZZO zoom and a forced zoom button.
            ec_preziva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179024108469, "Prezzo IVA inc."), oApp.FormatPrzUn, 13)
            ec_prezvalc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179045061915, "Prezzo valuta"), oApp.FormatPrzUnVal, 13)
            ec_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179066484468, "Prezzo"), oApp.FormatPrzUn, 13)
            ' Six row discounts use the same format and the -100 to 100 range as the header
            ' discounts.
            ec_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179088376128, "Sconto 1"), oApp.FormatSconti, 6, -100, 100)
            ec_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179124340998, "Sconto 2"), oApp.FormatSconti, 6, -100, 100)
            ec_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179162025927, "Sconto 3"), oApp.FormatSconti, 6, -100, 100)
            ec_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179183135742, "Sconto 4"), oApp.FormatSconti, 6, -100, 100)
            ec_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179222697099, "Sconto 5"), oApp.FormatSconti, 6, -100, 100)
            ec_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179244119652, "Sconto 6"), oApp.FormatSconti, 6, -100, 100)
            ec_magaz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179263040301, "Magazzino"), 200)
            xxo_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179284150116, "Descr. magazzino"), 0, True)
            ' Unlike the header checks, this column uses the CHK variant. It still stores S or N.
            ec_ricimp.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055179307449097, "Provv. a val."), "S", "N")
            ec_provv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179329653495, "Provv. 1"), oApp.FormatSconti, 6)
            ec_vprovv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179351701524, "Importo provv. 1"), oApp.FormatImporti, 13)
            ec_provv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179373124077, "Provv. 2"), oApp.FormatSconti, 6)
            ec_vprovv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179394077523, "Importo provv. 2"), oApp.FormatImporti, 13)
            ec_controp.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179418158349, "Controp."), 127)
            xxo_controp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179438642688, "Descr. controp."), 0, True)
            ec_codiva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179460065241, "Cod. IVA"), 110)
            xxo_codiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179479924104, "Descr. IVA"), 0, True)
            ' The row print column shows the oSi_No table built above. The combo is populated only
            ' with the eight codes added there.
            ec_stasino.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055179500095705, "Stampa riga"), oSi_No, "val", "cod")
            ec_codcfam.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129055179518703616, "Linea/Fam."), 99, False)
            xxo_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179540908014, "Descr. linea/fam"), 0, True)
            ec_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179565301578, "Comm. C.A."), 10)
            xxo_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179594386212, "Descr. commessa"), 0, True)
            ec_subcommeca.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129055179611899540, "Sub C."), 11, True)
            ' gestione lotto new
            If CType(oCleBoll, CLEMGDOCU).bLottoNew = False Then
                Me.xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130420303526138037, "Lotto"), 9, True)
            Else
                Me.xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130420303821139925, "Lotto"), 50, True)
            End If
            ec_codcena.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179653493694, "Centro C.A."), 97)
            xxo_codcena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179691960468, "Descr. centro"), 0, True)
            ec_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179715728556, "Note"), 0, True)
            ec_magaz2.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179736525633, "Magaz 2"), 200)
            xxo_magaz2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179760293721, "Descr. magaz. 2"), 0, True)
            ec_valore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179783279964, "Valore riga"), oApp.FormatImporti, 13)
            ec_contocontr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179804546148, "Conto controp."), 12)
            xxo_contocon.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179825812332, "Descr. conto controp."), 0, True)
            ec_codclie.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055182579393270, "Cod. cliente"), 3)
            xxo_codclie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179847703992, "Descr. cliente"), 0, True)
            ec_misura1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179893207371, "Misura 1"), oApp.FormatQta, 13)
            ec_misura2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179925263016, "Misura 2"), oApp.FormatQta, 13)
            ec_misura3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179950594794, "Misura 3"), oApp.FormatQta, 13)
            xxo_codarfo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055182749912206, "Cod.Art.cli/forn"), 0, True)
            ' Price-per-quantity uses a fixed two-decimal mask, so 1000 is shown as 1,000.00
            ' regardless of oApp.FormatPrzUn.
            ec_perqta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179980930380, "Prz/Qta"), "#,##0.00", 13)
            ' The kit type column is bound to dttTipoKit, where the space code is the "Nessuno"
            ' entry.
            ec_flkit.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055180021273582, "Tipo Kit"), dttTipoKit, "val", "cod")
            ec_ktriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180066307854, "Rif. riga kit"), "0", 9, 0, 999999999)
            Me.ec_umprz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180096330702, "Prezzi x u.d.m."), 3, False)
            ec_fase.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180119629683, "Fase"), 2)
            ' The phase lookup receives the article column ec_codart, which ties the phase choice
            ' to the article on the same row.
            ec_fase.ArtiPerFase = ec_codart

            Me.xxo_fase.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180142146819, "Descr. fase"), 0, True)
            ec_pmtaskid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180173889726, "Id Task"), "0", 9, 0, 999999999)
            xxo_pmtaskid.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180192966744, "Descr. Task"), 0, True)
            xxo_pmqtares.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180222207747, "Qta res.Task"), oApp.FormatQta, 13)
            xxo_pmqtarim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180245037621, "Qta riman. Task"), oApp.FormatQta, 13)
            xxo_pmvalres.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180264896484, "Val. res. Task"), oApp.FormatImporti, 13)
            xxo_pmvalrim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180285068085, "Val. rim. Task"), oApp.FormatImporti, 13)
            ' Task status column, bound to the dttNotaPren codes S, C, Q and V.
            ec_pmsalcon.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055180308367066, "Sal. Task"), dttNotaPren, "val", "cod")
            xxo_pmqtadisda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180341360925, "Qta dis. Task"), oApp.FormatQta, 13)
            xxo_pmvaldisda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180367474548, "Val. dis. Task"), oApp.FormatImporti, 13)
            xxo_darave.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180394995492, "Dare-Avere"), 1, True)
            ec_ubicaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180416105307, "Ubicazione"), 18, False)
            ' Caption is a single dot. The value is limited to 4 digits, from 0 to 9999.
            xxo_codtagl.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180437058753, "."), "0", 4, 0, 9999)
            ec_flprznet.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055180456917616, "Prezzo netto"), "S", "N")
            ec_codtpro.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180527127297, "Cod. promoz."), 288)
            xxo_codtpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180551520861, "Descr. promoz."), 0, True)
            ec_datini.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129055180571848831, "Dt iniz. comp. econ."), False)
            ec_datfin.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129055180591551325, "Dt fin. comp. econ."), False)
            ec_causale.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180612192033, "Causale"), 87)
            xxo_causale.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180643934940, "Descr. causale"), 0)
            ec_causale2.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180663793803, "Causale 2"), 87)
            xxo_causale2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180684747249, "Descr. causale 2"), 0)
            ' Order type column, bound to dttProfStatTes. The order year, series, number and row
            ' that follow identify the linked order.
            ec_ortipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055180706951647, "Ord. tipo"), dttProfStatTes, "val", "cod")
            ec_oranno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180728374200, "Ord. anno"), "0", 4, 0, 9999)
            ec_orserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180754487823, "Ord. serie"), CLN__STD.SerieMaxLen, True)
            ec_ornum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180779663232, "Ord. num"), "0", 9, 0, 999999999)
            ec_orriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180799052988, "Ord. riga"), "0", 9, 0, 999999999)
            ' These order-completion checks store S and C rather than S and N. The same pair is
            ' used by ec_npsalcon and ec_nprflevas, so code that reads these columns must compare
            ' against C, not N.
            ec_salcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055180832515954, "Saldo ordine"), "S", "C")
            ec_commen.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180850029282, "Num ordine (fat. proforma)"), "0", 9, 0, 999999999)
            ec_codnomc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180874891953, "Cod. nomenclatura comb."), 10)
            ec_massakg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180893812602, "Massa Kg"), oApp.FormatQta, 15)
            ec_massaum2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180932279376, "Massa Um 2"), oApp.FormatQta, 15)
            ec_valstat.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180953701929, "Valore statistico"), oApp.FormatImporti, 15)
            ec_proorig.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180977313648, "Prov. orig./paese pagam."), 2, True)
            ' Statistical value percentage accepts 0 to 1000, a wider range than the discounts and
            ' excluding negatives.
            ec_percvst.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180996077928, "Perc. valore stat."), oApp.FormatSconti, 6, 0, 1000)
            ec_prtipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181017813219, "Imp. tipo"), 1, True)
            ec_pranno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181058156421, "Imp anno"), "0", 4, 0, 9999)
            ec_prserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181081611771, "Imp. serie"), CLN__STD.SerieMaxLen, True)
            ec_prnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181103347062, "Imp. num"), "0", 9, 0, 999999999)
            ec_prriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181124300508, "Imp. riga"), "0", 9, 0, 999999999)
            ec_cltipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181146035799, "C/lav. tipo"), 1, True)
            ec_clanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181164956448, "C/lav. anno"), "0", 4, 0, 9999)
            ec_clserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181206550602, "C/lav. serie"), CLN__STD.SerieMaxLen, True)
            ec_clnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181229536845, "C/lav. num."), "0", 9, 0, 999999999)
            ec_clriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181250959398, "C/lav. riga"), "0", 9, 0, 999999999)
            ' Note type column, bound to dttNpTipo. The following columns identify the linked note
            ' by year, series, number and row, plus its quantities and values.
            ec_nptipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055181298651943, "N.pr. tipo"), dttNpTipo, "val", "cod")
            ec_npanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181322420031, "N.pr. anno"), "0", 4, 0, 9999)
            ec_npserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181341340680, "N.pr. serie"), CLN__STD.SerieMaxLen, True)
            ec_npnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181367141565, "N.pr. num"), "0", 9, 0, 999999999)
            ec_npriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181389658701, "N.pr. riga"), "0", 9, 0, 999999999)
            ec_npqtadis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181420771022, "N.pr. qta disimp."), oApp.FormatQta, 15)
            ec_npcoldis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181447497638, "N.pr. colli disimp."), oApp.FormatQta, 15)
            ec_npvaldis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181471567222, "N.pr. val. disimp."), oApp.FormatImporti, 15)
            ec_npsalcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055181499075318, "N.pr. evasa"), "S", "C")
            ec_nprcoleva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181520018982, "N.Pr.Colli evasi"), oApp.FormatQta, 15)
            ec_nprquaeva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181552372254, "N.Pr.Q.tà evasa"), oApp.FormatQta, 15)
            ec_nprflevas.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055181573784806, "N.Pr.Evaso"), "S", "C")
            ec_nprvalore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181595509950, "Valore nota prel."), oApp.FormatImporti, 15)
            xxo_vallordo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181615359542, "Valore riga lordo"), oApp.FormatImporti, 15)
            ' Reference groups for payment on account, production load and visit follow the same
            ' pattern as the order references: a one-character type, a 4-digit year, a series of
            ' SerieMaxLen, and a 9-digit number and row.
            ec_actipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181637866166, "Acconto tipo"), 1, True)
            ec_acanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181662717230, "Acconto anno"), "0", 4, 0, 9999)
            ec_acserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181690537918, "Acconto serie"), CLN__STD.SerieMaxLen, True)
            ec_acnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181713513430, "Acconto num"), "0", 9, 0, 999999999)
            ec_cctipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181742897078, "Car.prod. tipo"), 1, True)
            ec_ccanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181763215558, "Car.prod. anno"), "0", 4, 0, 9999)
            ec_ccserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181780251822, "Car.prod. serie"), CLN__STD.SerieMaxLen, True)
            ec_ccnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181806353254, "Car.prod. num"), "0", 9, 0, 999999999)
            ec_ccriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181825421366, "Car.prod. riga"), "0", 9, 0, 999999999)
            xxo_valrigaic.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181857462046, "Val. riga Iva comp."), oApp.FormatImporti, 15)
            ec_flcom.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055181883563478, "Da controllare"), "S", "N")
            ec_flelab.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055181902631590, "Controllato"), "S", "N")
            ec_valorev.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181930764870, "Valore in val."), oApp.FormatImporti, 15)
            ec_coddivi.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130420304090204147, "Divisione CA"), 335)
            xxo_coddivi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129270307473302578, "Descr. Divisione CA"), 0, True)
            ec_cvtipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129605685711201172, "C/vis. tipo"), 1, True)
            ec_cvanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129605685697763672, "C/vis. anno"), "0", 4, 0, 9999)
            ec_cvserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129605685683515625, "C/vis. serie"), CLN__STD.SerieMaxLen, True)
            ec_cvnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129605685667841797, "C/vis. num."), "0", 9, 0, 999999999)
            ec_cvriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129605685639355469, "C/vis. riga"), "0", 9, 0, 999999999)
            ' One S/N flag per price, discount and commission field, recording whether that value
            ' was changed on the row.
            ec_flprzmod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975273805954, "Prezzo modificato"), "S", "N")
            ec_flsc1mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975273962207, "Sconto 1 modificato"), "S", "N")
            ec_flsc2mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274118457, "Sconto 2 modificato"), "S", "N")
            ec_flsc3mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274274710, "Sconto 3 modificato"), "S", "N")
            ec_flsc4mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274430968, "Sconto 4 modificato"), "S", "N")
            ec_flsc5mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274587217, "Sconto 5 modificato"), "S", "N")
            ec_flsc6mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274743479, "Sconto 6 modificato"), "S", "N")
            ec_flprov1mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274899728, "Provvigione agente 1 modificata"), "S", "N")
            ec_flprov2mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975275055973, "Provvigione agente 2 modificata"), "S", "N")
            xxo_valoreiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130795171558587211, "Valore ivato"), oApp.FormatImporti, 15)
            xx_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129248603853818813, "Sel."), "S", "N")
            ' Markup and margin percentages use the discount format without a range argument, and
            ' the margin amount uses the amount format, width 13.
            xxo_percricarico.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804010780708623, "% Ricarico"), oApp.FormatSconti, 6)
            xxo_percmargine.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804011016258064, "% Margine"), oApp.FormatSconti, 6)
            xxo_marginevalore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804011166848848, "Margine valore"), oApp.FormatImporti, 13)


            ' Zooms are attached by name after all columns are configured. The lot column uses
            ' ZOOMANALOTTI, and the three price columns all share ZOOMPREZZO.
            Me.xxo_lottox.NTSSetParamZoom("ZOOMANALOTTI")
            ec_prezzo.NTSSetParamZoom("ZOOMPREZZO")
            ec_prezvalc.NTSSetParamZoom("ZOOMPREZZO")
            ec_preziva.NTSSetParamZoom("ZOOMPREZZO")
            Me.ec_pmtaskid.NTSSetParamZoom("ZOOMPMTASK")
            Me.ec_ubicaz.NTSSetParamZoom("ZOOMUBICAZ")
            ec_codnomc.NTSSetParamZoom("ZOOMTARIC")
            ' The zoom button is forced visible on the document number editor and on the three
            ' price columns.
            edNumDoc.NTSForzaVisZoom = True
            ec_preziva.NTSForzaVisZoom = True
            ec_prezvalc.NTSForzaVisZoom = True
            ec_prezzo.NTSForzaVisZoom = True
            ' Seven row columns are marked as required: article, quantity, price, VAT code,
            ' counter-account, reason code and warehouse.
            ec_codart.NTSSetRichiesto()
            ec_quant.NTSSetRichiesto()
            ec_prezzo.NTSSetRichiesto()
            ec_codiva.NTSSetRichiesto()
            ec_controp.NTSSetRichiesto()
            ec_causale.NTSSetRichiesto()
            ec_magaz.NTSSetRichiesto()

            ' Fourteen colour columns are registered with the grid: one for the whole row, plus
            ' one named backcolor_ followed by the column name for each price, discount and
            ' commission column.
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

            ' The script hook "InitControls" runs after all built-in settings, so anything the
            ' script sets is the last value applied. A failure inside it is handled by the outer
            ' Catch.
            Me.NTSScriptExec("InitControls", Me, Nothing)

            ' The cursor is reset here only on the success path. The Catch below resets it
            ' separately.
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            ' The exception is passed to CLN__STD.GestError with this form, oApp.InfoError and
            ' oApp.ErrorLogFile. Nothing is rethrown, so execution continues to the closing init
            ' call.
            sErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

        ' Closing half of the pair with the opening call. It sits outside the outer Try, so it is
        ' reached both after a normal run and after an error handled by GestError.
        Me.InitControlsBeginEndInit(Me, True)

    End Sub

End Class
