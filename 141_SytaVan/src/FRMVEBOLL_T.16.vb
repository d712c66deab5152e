' Sets up the editors, check boxes, combos, toolbar buttons and grid columns of a document entry
' form in one pass, before the form is used. The setup covers images, labels, display masks,
' lengths and ranges, lookup links, zoom dialogs, required columns and cell colouring.
' InitControls runs between InitControlsBeginEndInit(Me, False) and InitControlsBeginEndInit(Me,
' True), with a wait cursor shown in between. Small code/description DataTables are built locally
' and bound to grid combo columns; the unit-of-measure list comes from oCleBoll and is kept in the
' form field dttUm. A script hook named InitControls then runs on top of the finished setup, and
' any exception goes to GestError after the cursor is restored.
Imports System.Data
Imports System.Windows.Forms

Imports SytaVan.CLN__STD
Imports SytaVan.CLU_STRINGSTYPED

Partial Public Class FRMVEBOLL_T
	Inherits FRM__CHIL
	'*** ************************************************************************
	'***  INIT CONTROLLI
	'*** ************************************************************************
	Public Overridable Sub InitControls()
		' These local tables back the grid combo columns. Each gets a "cod" column, the letter the
		' row keeps, and a "val" column, the readable text. They are filled after the header
		' editors are configured and bound when the grid columns are set up.
		Dim dttFlSn As New DataTable
		Dim dttFlAN As New DataTable
		Dim dttFlAN_oMag As New DataTable
		Dim dttFlTOR As New DataTable
		Dim dttErrCla As New DataTable

		' The False call opens the initialisation bracket on the whole form before any control is
		' touched; the matching True call closes it at the end.
		Me.InitControlsBeginEndInit(Me, False)

		' The outer Try covers all configuration. An exception anywhere jumps to the Catch and
		' skips the remaining steps, so only the controls handled before it keep their settings.
		Try
			' Image assignment has its own Try with an empty Catch. A failure while setting any
			' glyph is ignored and setup goes on with tooltips and the rest of the form. Buttons
			' after the failing one in this block then keep no image.
			Try
				' The wait cursor is set here and put back to Default both at the normal end and
				' in the outer Catch, so both exits restore it.
				Me.Cursor = Cursors.WaitCursor

				' Each toolbar image path is oApp.ChildImageDir joined with a backslash and a
				' fixed file name. For example, a ChildImageDir of Images gives Images\new.gif for
				' tlbNuovo. Renaming an image file means changing the literal here.
				tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
				tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
				tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
				tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
				tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
				tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"

				' The navigation, record, order-selection and size-detail buttons take their
				' images in the same way as the first group.
				tlbApriDocPrec.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
				tlbApriDocSucc.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
				tlbRecordCancella.GlyphPath = oApp.ChildImageDir & "\recdelete.gif"
				tlbRecordRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.gif"
				tlbSelRigheOrdini.GlyphPath = oApp.ChildImageDir & "\doc.gif"
				tlbNotaPrel.GlyphPath = oApp.ChildImageDir & "\ordini_2.gif"
				tlbSelOrdini.GlyphPath = oApp.ChildImageDir & "\ordini.gif"
				tlbDettaglioTCO.GlyphPath = oApp.ChildImageDir & "\tc.gif"

				' The tools, print, help and exit buttons close the image block. Any of them can
				' stay without an image if an earlier assignment throws.
				tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
				tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
				tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
				tlbStampaPdf.GlyphPath = oApp.ChildImageDir & "\pdf.gif"
				tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
				tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
			Catch ex As Exception
			End Try
			' Tooltips are applied after the glyphs and outside the inner Try, so they are set
			' even when an image assignment failed.
			tlbMain.NTSSetToolTip()

			' The rows grid gets tlbMnuRecord as its context menu, which ties the record toolbar
			' menu to right-clicks on the rows.
			grvRighe.NTSMenuContext = tlbMnuRecord


			'*** ****************************************************************
			'***    InitControls MASCHERA
			'*** ****************************************************************

			cbEt_acuradi.NTSSetParam(oApp.Tr(Me, 129055173884392804, "Tipo trasporto"))

			' The document-type combo, like the other cb controls, gets only its label here. Its
			' items are not filled in this method.
			cbTipoDoc.NTSSetParam(oApp.Tr(Me, 129055174083067898, "Tipo documento"))
			' For numeric editors the label is followed by a mask, a length and a low/high pair.
			' The document-year editor shows the same shape ("0", 4, 1900, 2099). Here the rate
			' shows nine decimals, is 20 long and is bounded by 0 and 99999999.
			edEt_cambio.NTSSetParam(oMenu, oApp.Tr(Me, 129055174113392814, "Cambio"), "#,##0.000000000", 20, 0, 99999999)
			' The NTSSetParamTabe calls bind an editor to a lookup chosen by the trailing number.
			' Editors that pass the same number get the same setup, for example 200 for the three
			' warehouse editors and 69 for both agent editors.
			edEt_valuta.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174136996228, "Codice valuta"), 301)
			' The three header discounts share oApp.FormatSconti, length 6 and the range -100 to
			' 100. A negative value down to -100 is therefore accepted as well as a positive one.
			edEt_scont2.NTSSetParam(oMenu, oApp.Tr(Me, 129055174163413294, "Sconto 2"), oApp.FormatSconti, 6, -100, 100)
			edEt_scont1.NTSSetParam(oMenu, oApp.Tr(Me, 129055174185604572, "Sconto 1"), oApp.FormatSconti, 6, -100, 100)
			edEt_scopag.NTSSetParam(oMenu, oApp.Tr(Me, 129055174234047962, "Sconto pagamento"), oApp.FormatSconti, 6, -100, 100)
			edEt_codpaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174259207271, "Pagamento"), 215)
			edEt_listino.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174284835387, "Numero listino"), 193)
			edEt_commeca.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174319839643, "Commessa"), 10)
			' The sub-job and family lookups pass False as an extra argument, unlike the job
			' lookup just above. Some other lookups further down, such as the port codes, pass
			' True.
			edEt_subcommeca.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174368439302, "Sub commessa"), 11, False)
			edEt_codcfam.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174454543521, "Famiglia"), 99, False)
			edEt_codcena.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174487203742, "Centro di CA"), 97)

			edEt_codbanc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174518301273, "Codice Ns. Banca"), 62)
			' Text editors pass only a length after the label, here 50 characters for each of the
			' two bank descriptions.
			edEt_banc2.NTSSetParam(oMenu, oApp.Tr(Me, 129055174553149260, "Descrizione Filiale"), 50)
			edEt_banc1.NTSSetParam(oMenu, oApp.Tr(Me, 129055174574245575, "Descrizione Banca"), 50)
			edEt_cab.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174602217726, "Codice CAB"), 49)
			edEt_abi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174646910660, "Codice ABI"), 48)
			edEt_vettor.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174676289232, "Codice vettore/spedizioniere"), 304)
			edEt_magimp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174710512143, "Magazzino Impegni"), 200)

			edEt_magaz2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174762862258, "Magazzino 2"), 200)

			' Each check box gets the value it stores when ticked ("S") and when clear ("N"). Most
			' grid check columns use the same pair; the settlement columns use "S"/"C".
			ckEt_flevas.NTSSetParam(oMenu, oApp.Tr(Me, 129055174803961005, "Flag Evaso"), "S", "N")
			ckEt_proforma.NTSSetParam(oMenu, oApp.Tr(Me, 129055174833964653, "Fattura proforma"), "S", "N")
			ckEt_flboll.NTSSetParam(oMenu, oApp.Tr(Me, 129055174860374114, "Flag Addebito spese per bolli"), "S", "N")
			ckEt_flspinc.NTSSetParam(oMenu, oApp.Tr(Me, 129055174884283271, "Flag Addebito spese di incasso"), "S", "N")
			ckEt_scorpo.NTSSetParam(oMenu, oApp.Tr(Me, 129055174913505574, "Flag Scorporo"), "S", "N")
			edEt_riferim.NTSSetParam(oMenu, oApp.Tr(Me, 129055174941790263, "Riferimenti"), 50, True)
			edEt_codese.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174971637642, "Esenzione IVA"), 110)
			edEt_magaz.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174999609793, "Magazzino"), 200)
			edEt_codagen.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175034457780, "Agente"), 69)

			edEt_tipobf.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175078056831, "Tipo bolla/fattura"), 283)
			' The effective discount allows -999999999 to 9999999999 with length 10. The upper
			' bound has ten nines and the lower bound nine, so the minus sign plus nine digits
			' also fits in ten characters.
			edSconto.NTSSetParam(oMenu, oApp.Tr(Me, 129055175099309415, "Sconto effettivo"), oApp.FormatSconti, 10, -999999999, 9999999999D)
			' Unit cost and list price use oApp.FormatPrzUn with no length or range given, the
			' same mask as the grid's price column.
			edUltCost.NTSSetParam(oMenu, oApp.Tr(Me, 129055175139783086, "Ultimo costo"), oApp.FormatPrzUn)
			edPreList.NTSSetParam(oMenu, oApp.Tr(Me, 129055175164473588, "Prezzo di listino"), oApp.FormatPrzUn)

			' The body's quantity/stock fields are configured by FormatQtaEsistCorpo, a method of
			' this class, at this point in the sequence.
			FormatQtaEsistCorpo()
			' Years other than the document year accept 0 as the lower bound, so a zero year stays
			' valid here. The document year further down requires 1900 to 2099.
			edEt_annotco.NTSSetParam(oMenu, oApp.Tr(Me, 129055175293708051, "Anno taglie e colori"), "0", 4, 0, 2099)
			edEt_codstag.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175339494868, "Stagione taglie e colori"), 263)
			edEt_codagen2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175361997604, "Agente 2"), 69)

			' Amounts use length 13 with bounds -9999999999 and 99999999999. The negative bound
			' has ten nines plus the sign and the positive bound has eleven nines, so both edges
			' take 11 characters before the mask adds separators.
			edEt_totprov2.NTSSetParam(oMenu, oApp.Tr(Me, 129055175383718995, "Totale provvigioni agente 2"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edEt_totprov.NTSSetParam(oMenu, oApp.Tr(Me, 129055175407784421, "Totale provvigioni"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edEt_impprov.NTSSetParam(oMenu, oApp.Tr(Me, 129055175430287157, "Imponibile provvigioni"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edEt_datpar.NTSSetParam(oMenu, oApp.Tr(Me, 129055175458728115, "Data partita"), True)
			edEt_numpar.NTSSetParam(oMenu, oApp.Tr(Me, 129055175480136968, "Numero partita"), "0", 9, 0, 999999999)
			' Every series editor, in the header and in the grid, takes its length from
			' SerieMaxLen. A change to that value reaches all of them together.
			edEt_alfpar.NTSSetParam(oMenu, oApp.Tr(Me, 129055175530924393, "Serie partita"), SerieMaxLen, False)
			edEt_annpar.NTSSetParam(oMenu, oApp.Tr(Me, 129055175553895936, "Anno partita"), "0", 4, 0, 2099)
			' Net and gross weight share oApp.FormatQta, the quantity mask also used by the grid's
			' colli, quantity and measure columns.
			edEt_pesonetto.NTSSetParam(oMenu, oApp.Tr(Me, 129055175581399280, "Peso netto"), oApp.FormatQta)
			edEt_peso.NTSSetParam(oMenu, oApp.Tr(Me, 129055175607339934, "Peso lordo"), oApp.FormatQta)
			edEt_totcoll.NTSSetParam(oMenu, oApp.Tr(Me, 129055175641562845, "Totale colli"), "#,##0")
			' The port lookup passes True as a trailing argument, as the transport-mode lookup
			' does further down.
			edEt_porto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175666722154, "Porto"), 225, True)

			edEt_vettor2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175693131615, "Vettore 2"), 304)
			edEt_coddest2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175719541076, "Destinazione diversa 2"), 8)

			' This links the second alternative-destination lookup to the customer/supplier editor
			' edEt_conto. The control itself is assigned, so the link holds even though edEt_conto
			' is configured only further down.
			CType(edEt_coddest2, NTSTextBox).CliePerDestdiv = edEt_conto

			edEt_codaspe.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175757514443, "Codice aspetto esteriore dei beni"), 59)
			edEt_aspetto.NTSSetParam(oMenu, oApp.Tr(Me, 129055175785174056, "Aspetto esteriore dei beni"), 30)
			edEt_caustra.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175809239482, "Causale del trasporto"), 87)

			' Foreign-currency amounts (names ending in v) use oApp.FormatImpVal instead of
			' oApp.FormatImporti but keep the same length and bounds as their local-currency
			' partners.
			edTotalev.NTSSetParam(oMenu, oApp.Tr(Me, 129055175834086253, "Totale in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edTotale.NTSSetParam(oMenu, oApp.Tr(Me, 129055175856901527, "Totale"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edResiduov.NTSSetParam(oMenu, oApp.Tr(Me, 129055175878779187, "Residuo in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edResiduo.NTSSetParam(oMenu, oApp.Tr(Me, 129055175902063268, "Residuo"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edEt_abbuonov.NTSSetParam(oMenu, oApp.Tr(Me, 129055175924566004, "Abbuono in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edEt_abbuono.NTSSetParam(oMenu, oApp.Tr(Me, 129055175950975465, "Abbuono"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edEt_pagatov.NTSSetParam(oMenu, oApp.Tr(Me, 129055175978166271, "Incassato in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edEt_pagato.NTSSetParam(oMenu, oApp.Tr(Me, 129055176014576948, "Incassato"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			' Cash received and change sit among the totals with the same 13-length amount limits.
			' Only the gift total has both a currency and a local version in this group.
			edEt_totomagv.NTSSetParam(oMenu, oApp.Tr(Me, 128230023241283521, "Omaggi in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edEt_pagato2.NTSSetParam(oMenu, oApp.Tr(Me, 129588447722373047, "Incassato contanti"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edEt_resto.NTSSetParam(oMenu, oApp.Tr(Me, 129588447852929688, "Resto"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edEt_totomag.NTSSetParam(oMenu, oApp.Tr(Me, 129055176038642374, "Omaggi"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edEt_totdocv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176058332268, "Totale documento in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edEt_totdoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176079741121, "Totale documento"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edTotIvav.NTSSetParam(oMenu, oApp.Tr(Me, 129055176101149974, "Totale IVA in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edTotIva.NTSSetParam(oMenu, oApp.Tr(Me, 129055176120527330, "Totale IVA"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edTotImponibv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176140373493, "Totale imponibile in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edTotImponib.NTSSetParam(oMenu, oApp.Tr(Me, 129055176163188767, "Totale imponibile"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edTotSpesev.NTSSetParam(oMenu, oApp.Tr(Me, 129055176197724216, "Totale spese di trasporto in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edTotSpese.NTSSetParam(oMenu, oApp.Tr(Me, 129055176232415934, "Totale spese di trasporto"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)

			edEt_totmercev.NTSSetParam(oMenu, oApp.Tr(Me, 129055176268514073, "Totale netto in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edEt_totmerce.NTSSetParam(oMenu, oApp.Tr(Me, 129055176296955031, "Totale netto"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edEt_bolliv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176328052562, "Bolli in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edEt_bolli.NTSSetParam(oMenu, oApp.Tr(Me, 129055176360712783, "Bolli"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edEt_speincv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176385559554, "Spese di incasso in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edEt_speinc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176405718255, "Spese di incasso"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edEt_speimbv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176424470535, "Spese di imballo in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edEt_speimb.NTSSetParam(oMenu, oApp.Tr(Me, 129055176443066546, "Spese di imballo"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			edEt_speaccv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176464475399, "Spese di trasporto in valuta"), oApp.FormatImpVal, 13, -9999999999D, 99999999999D)
			edEt_speacc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176483227679, "Spese di trasporto"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
			' The notes editor passes 0 as its length, as do the read-only description columns of
			' the grid.
			edEt_note.NTSSetParam(oMenu, oApp.Tr(Me, 129055176523545081, "Note"), 0)
			edEt_coddest.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176549798273, "Destinazione diversa"), 8)
			' The first alternative-destination lookup gets the same customer/supplier link as the
			' second one, so both follow edEt_conto.
			CType(edEt_coddest, NTSTextBox).CliePerDestdiv = edEt_conto

			edEt_conto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176575113851, "Codice cliente/fornitore"), 3)
			' The 11-character limit is set twice: nMaxLen on the NTSTextBox wrapper and MaxLength
			' on the underlying DevExpress RepositoryItemTextEdit. Change them together so the two
			' limits agree.
			CType(edEt_conto, NTSTextBox).nMaxLen = 11
			CType(edEt_conto.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 11

			' The document year is the only year that refuses values below 1900. Its range is 1900
			' to 2099 with length 4.
			edAnnoDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176609336762, "Anno documento"), "0", 4, 1900, 2099)
			edSerieDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176628714118, "Serie documento"), SerieMaxLen, False)
			edNumDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176648091474, "Numero documento"), "0", 9, 0, 999999999)
			' The document date and the first-payment date pass False, while the match, posting
			' and invoiced dates pass True. The flag differs per date field.
			edet_datdoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176673094514, "Data documento"), False)
			edEt_datapag.NTSSetParam(oMenu, oApp.Tr(Me, 129055176702629355, "Data decorrenza primo pagamento"), False)
			edEt_controp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176722319249, "Codice contropartita"), 127)
			edEt_contfatt.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176743728102, "Conto fatturazione"), 4)
			ckEt_autpag.NTSSetParam(oMenu, oApp.Tr(Me, 129055176789514919, "Aut. pag."), "S", "N")
			edEt_causcap.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176808892275, "Causale scarico a produzione"), 87)
			edEt_causale.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176834520391, "Causale di magazzino"), 87)
			ckEt_fattsep.NTSSetParam(oMenu, oApp.Tr(Me, 129055176861711197, "Fatturare a parte"), "S", "N")
			ckEt_flprov.NTSSetParam(oMenu, oApp.Tr(Me, 129055176881088553, "Provvigioni estratte"), "S", "N")
			ckEt_flscdb.NTSSetParam(oMenu, oApp.Tr(Me, 129055176917968037, "Sblocca castelletti"), "S", "N")
			' The protocol, register, posting and invoice numbers pass only the "0" mask, without
			' a length or range.
			edEt_numprot.NTSSetParam(oMenu, oApp.Tr(Me, 129055176945471381, "Numero protocollo"), "0")
			edEt_alfpro.NTSSetParam(oMenu, oApp.Tr(Me, 129945200901945543, "Serie protocollo"), SerieMaxLen, True)
			edEt_nregiva.NTSSetParam(oMenu, oApp.Tr(Me, 129055176981569520, "Numereo registro IVA"), "0")
			edEt_datregef.NTSSetParam(oMenu, oApp.Tr(Me, 129055177006416291, "Data registrazione in prima nota"), True)
			edEt_numregef.NTSSetParam(oMenu, oApp.Tr(Me, 129055177027825144, "Numero registrazione in prima nota"), "0")
			ckEt_flcont.NTSSetParam(oMenu, oApp.Tr(Me, 129055177048765190, "Documento contabilizzato"), "S", "N")
			edEt_datfat.NTSSetParam(oMenu, oApp.Tr(Me, 129055177068923891, "Data documento fatturato"), True)
			edEt_annfat.NTSSetParam(oMenu, oApp.Tr(Me, 129055177089082592, "Anno documento fatturato"), "0")
			edEt_alffat.NTSSetParam(oMenu, oApp.Tr(Me, 129055177114398170, "Serie documento fatturato"), SerieMaxLen, True)
			edEt_numfat.NTSSetParam(oMenu, oApp.Tr(Me, 129055177140338824, "Numero documento fatturato"), "0")
			ckEt_flfatt.NTSSetParam(oMenu, oApp.Tr(Me, 129055177164716788, "Documento fatturato"), "S", "N")

			edEt_codrsta.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055177194717478, "Codice regime statistico"), 247)
			' The transport-mode lookup passes a trailing True, the same extra argument the port
			' lookup uses.
			edEt_codport.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055177220655310, "Codice modalità di trasporto"), 205, True)
			edEt_codntra.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055177240499314, "Natura transazione"), 211)
			ckEt_flelvuo.NTSSetParam(oMenu, oApp.Tr(Me, 129055177273155982, "Generato storno stanziamento"), "S", "N")
			ckEt_fleleff.NTSSetParam(oMenu, oApp.Tr(Me, 129055177296750034, "Generata registrazione stanziamento"), "S", "N")
			edEt_totriemrfv.NTSSetParam(oMenu, oApp.Tr(Me, 129055177349406958, "Totale valore riemesso in valuta"), oApp.FormatImpVal)
			edEt_totriemrf.NTSSetParam(oMenu, oApp.Tr(Me, 129055177382844886, "Totale valore riemesso"), oApp.FormatImporti)
			ckEt_salriemrf.NTSSetParam(oMenu, oApp.Tr(Me, 129055177403470150, "Docum. completamente riemesso"), "S", "N")
			ckXx_przbol.NTSSetParam(oMenu, oApp.Tr(Me, 129055177423626658, "Stampa prezzi in bolla"), "S", "N")

			' The invoiced-deposit totals use the amount masks without a length or range, unlike
			' the document totals above.
			edEt_totaccevav.NTSSetParam(oMenu, oApp.Tr(Me, 129055177455502066, "Totale acconto evaso in valuta"), oApp.FormatImpVal)
			edEt_totacceva.NTSSetParam(oMenu, oApp.Tr(Me, 129055177478783614, "Totale acconto evaso"), oApp.FormatImporti)
			ckEt_salacceva.NTSSetParam(oMenu, oApp.Tr(Me, 129055177516752850, "Docum. d'acconto evaso"), "S", "N")

			' The transport start time uses mask 00.00 with NTSCDec(24.59) as its ceiling,
			' converted to Decimal, so the largest accepted value is 24.59 and the lowest is 0.
			edEt_oriniz.NTSSetParam(oMenu, oApp.Tr(Me, 129055177539721894, "Ora inizio trasporto"), "00.00", 5, 0, NTSCDec(24.59))
			edEt_dtiniz.NTSSetParam(oMenu, oApp.Tr(Me, 129055177598785150, "Data inizio trasporto"), True)
			cbEt_vistato.NTSSetParam(oApp.Tr(Me, 129055177623629218, "Vistato"))
			' The picking, renewal, call, activity and contract identifiers all pass only the "0"
			' mask.
			edEt_idpick.NTSSetParam(oMenu, oApp.Tr(Me, 129055177647692026, "Id Picking"), "0")

			edEt_rinnid.NTSSetParam(oMenu, oApp.Tr(Me, 129055177672067338, "Id rinnovo contratto"), "0")
			edEt_codchia.NTSSetParam(oMenu, oApp.Tr(Me, 129055177695036382, "Codice chiamata"), "0")
			edEt_codattc.NTSSetParam(oMenu, oApp.Tr(Me, 129055177713161614, "Id attività eseguita"), "0")
			edEt_numcontr.NTSSetParam(oMenu, oApp.Tr(Me, 129055177741443226, "Numero contratto"), "0")

			' The division and customer fields reuse lookups that appear elsewhere: 335 matches
			' the grid's division column and 4 matches the invoicing account.
			edEt_coddivi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129270276426701015, "Divisione C/A"), 335)
			edEt_codcli.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129270276691652187, "Cliente C/A"), 4)

			' The Intrastat correction fields bound each part by its widest value. Month 0 to 12
			' has length 2, quarter 0 to 4 has length 1, and year 0 to 2099 has length 4. Zero is
			' accepted in each.
			edEt_sez3rif.NTSSetParam(oMenu, oApp.Tr(Me, 129457950913203750, "Progr. sezione 3 dichiarazione intrastat da rettificare"), "0", 5, 0, 99999)
			edEt_protrif.NTSSetParam(oMenu, oApp.Tr(Me, 129457950913213515, "Protocollo dichiarazione intrastat da rettificare"), "0", 6, 0, 999999)
			edEt_sezdogrif.NTSSetParam(oMenu, oApp.Tr(Me, 129457950913223281, "Sezione doganale dichiarazione intrastat da rettificare"), "0", 6, 0, 999999)
			edEt_meserif.NTSSetParam(oMenu, oApp.Tr(Me, 129457950913233047, "Mese di riferimento intrastat da rettificare"), "0", 2, 0, 12)
			edEt_trimrif.NTSSetParam(oMenu, oApp.Tr(Me, 129457950913242812, "Trimestre di riferimento intrastat da rettificare"), "0", 1, 0, 4)
			edEt_annorif.NTSSetParam(oMenu, oApp.Tr(Me, 129457950913252578, "Anno di riferimento intrastat da rettificare"), "0", 4, 0, 2099)

			cbEt_intrarettif.NTSSetParam(oApp.Tr(Me, 129457950913272109, "Movimento di rettifica"))

			' The payment country is a 2-character text. The collection and supply modes are
			' lookups 351 and 350 with False as the extra argument.
			edEt_paepag.NTSSetParam(oMenu, oApp.Tr(Me, 129457950913281875, "Paese di pagamento intrastat serzizi"), 2, False)
			edEt_codmodi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129457950913301406, "Modalità di incasso intrastat servizi"), 351, False)
			edEt_coderog.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129457950913311172, "Modalità di erogazione intrastat servizi"), 350, False)
			cbEt_intra.NTSSetParam(oApp.Tr(Me, 129457950913369765, "tipo movimento intrastat"))
			' The CUP and CIG codes are 15-character text fields and the order reference is 100.
			' All three pass True.
			edEt_cup.NTSSetParam(oMenu, oApp.Tr(Me, 130471173732093137, "Codice CUP"), 15, True)
			edEt_cig.NTSSetParam(oMenu, oApp.Tr(Me, 130471174249952302, "Codice CIG"), 15, True)
			edEt_riferimpa.NTSSetParam(oMenu, oApp.Tr(Me, 130471174273813753, "Riferimento ordine"), 100, True)

			' Definisco le combo FlSN (Flag Si/No): Provvigioni bloccate, Documento fatturato, Documento contabilizzato
			dttFlSn.Columns.Add("cod", GetType(String))
			' These eight codes feed the print-row combo ec_stasino. A row holding "B" shows "Solo
			' in bolla", and one holding "P" shows "Omaggi (imp. + IVA)".
			dttFlSn.Columns.Add("val", GetType(String))
			dttFlSn.Rows.Add(New Object() {"S", "Si"})
			dttFlSn.Rows.Add(New Object() {"N", "No"})
			dttFlSn.Rows.Add(New Object() {"B", "Solo in bolla"})
			dttFlSn.Rows.Add(New Object() {"D", "Solo in fattura"})
			dttFlSn.Rows.Add(New Object() {"O", "Omaggi (imponibile)"})
			dttFlSn.Rows.Add(New Object() {"M", "Sconto merce"})
			dttFlSn.Rows.Add(New Object() {"X", "Sconto merce NC"})
			dttFlSn.Rows.Add(New Object() {"P", "Omaggi (imp. + IVA)"})
			' AcceptChanges marks the added rows as unchanged, so the list starts with no pending
			' edits.
			dttFlSn.AcceptChanges()

			' Definisco le combo FlAN (Flag Analitico/Sintetico)
			dttFlAN.Columns.Add("cod", GetType(String))
			dttFlAN.Columns.Add("val", GetType(String))
			' The first kit-type code is a single space, not an empty string, and it is paired
			' with "Nessuno". A row's kit type must hold that space to show "Nessuno".
			dttFlAN.Rows.Add(New Object() {" ", "Nessuno"})
			dttFlAN.Rows.Add(New Object() {"A", "Analitico"})
			dttFlAN.Rows.Add(New Object() {"S", "Sintetico"})
			dttFlAN.Rows.Add(New Object() {"B", "Comp. analitica"})
			dttFlAN.Rows.Add(New Object() {"T", "Comp. sintetica"})
			dttFlAN.AcceptChanges()
			' Definisco le combo FlAN con valore oMag (Flag Analitico/Sintetico)
			dttFlAN_oMag.Columns.Add("cod", GetType(String))
			' The order-type codes for ec_ortipo include the symbols # and $ besides letters. The
			' code column is a String, so any single character can act as a code.
			dttFlAN_oMag.Columns.Add("val", GetType(String))
			dttFlAN_oMag.Rows.Add(New Object() {"R", "Impegno cliente"})
			dttFlAN_oMag.Rows.Add(New Object() {"O", "Ordine fornitore"})
			dttFlAN_oMag.Rows.Add(New Object() {"H", "Ordine di produzione"})
			dttFlAN_oMag.Rows.Add(New Object() {"X", "Impegno Trasferimento"})
			dttFlAN_oMag.Rows.Add(New Object() {"Q", "Preventivo"})
			dttFlAN_oMag.Rows.Add(New Object() {"#", "Impegno di commessa"})
			dttFlAN_oMag.Rows.Add(New Object() {"V", "Impegno cliente aperto"})
			dttFlAN_oMag.Rows.Add(New Object() {"$", "Ordine fornitore aperto"})
			dttFlAN_oMag.Rows.Add(New Object() {"Y", "Impegno di produzione"})
			' dttFlTOR per le combo Salda e Evaso
			dttFlTOR.Columns.Add("cod", GetType(String))
			' These are the settlement codes for the task column ec_pmsalcon. "S" and "C" are the
			' same letters the grid's settlement check columns store when ticked and clear.
			dttFlTOR.Columns.Add("val", GetType(String))
			dttFlTOR.Rows.Add(New Object() {"S", "Saldato"})
			dttFlTOR.Rows.Add(New Object() {"C", "Aperto"})
			dttFlTOR.Rows.Add(New Object() {"Q", "Q"})
			dttFlTOR.Rows.Add(New Object() {"V", "B"})
			dttFlTOR.AcceptChanges()

			'$ Gestione dei nuovi valori della codifica degli errori
			dttErrCla.Columns.Add("cod", GetType(String))
			dttErrCla.Columns.Add("val", GetType(String))
			' The pick-note type list for ec_nptipo holds two entries: a blank code with blank
			' text, and "W".
			dttErrCla.Rows.Add(New Object() {"", ""})
			dttErrCla.Rows.Add(New Object() {"W", "Nota di Prelievo"})
			dttErrCla.AcceptChanges()
			' The unit-of-measure list is fetched from oCleBoll and kept in the form field dttUm,
			' so it outlives this method. It has to be loaded before ec_unmis is bound to it
			' below.
			Me.dttUm = oCleBoll.CaricaUnMis()
			' AcceptChanges clears the row states of the fetched unit table, so it too starts with
			' no pending edits.
			dttUm.AcceptChanges()
			'*** ****************************************************************
			'***    InitControls GRIGLIA
			'*** ****************************************************************
			grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 129055178754528313, "Griglia righe documento"))
			' The grid columns follow a naming pattern: the NUM, STR, CMB, CHK and DATA suffix
			' matches the kind of column, and the Tabe forms take a lookup number like the header
			' editors do.
			ec_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055178806442821, "Riga"), "0", 9, 0, 999999999)
			ec_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178842251322, "Barcode"), 255, False)
			' The article column's length is raised to 255 by nMaxLen right after its setup call,
			' the same length as the barcode column above.
			ec_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129055178873994229, "Cod. Art."), 1, False)
			ec_codart.nMaxLen = 255
			' - Aggiunto codice articolo alternativo
			xxo_codalt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130002093223803441, "Cod. Art. alternativo"), 0, True)
			ec_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178895416782, "Descrizione"), 40, True)
			ec_desint.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178918715763, "Descr.interna"), 40, True)
			' ec_unmis uses tb_codumis for both member names, so the unit code is both what the
			' row holds and what is shown.
			ec_unmis.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055178939669209, "U.M."), dttUm, "tb_codumis", "tb_codumis")
			ec_colli.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055178960309917, "Colli"), oApp.FormatQta, 13)
			ec_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178980950625, "UMP"), 3, False)
			' The quantity header joins "Q.tà" and "ordin." with ChrW(160), a non-breaking space,
			' so the caption does not wrap between the two words.
			ec_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179002529547, "Q.tà" & ChrW(160) & " ordin."), oApp.FormatQta, 13)
			ec_preziva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179024108469, "Prezzo IVA inc."), oApp.FormatPrzUn, 13)
			ec_prezvalc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179045061915, "Prezzo valuta"), oApp.FormatPrzUnVal, 13)
			ec_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179066484468, "Prezzo"), oApp.FormatPrzUn, 13)
			' The six row discounts keep the header's discount settings: FormatSconti, length 6
			' and range -100 to 100.
			ec_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179088376128, "Sconto 1"), oApp.FormatSconti, 6, -100, 100)
			ec_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179124340998, "Sconto 2"), oApp.FormatSconti, 6, -100, 100)
			ec_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179162025927, "Sconto 3"), oApp.FormatSconti, 6, -100, 100)
			ec_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179183135742, "Sconto 4"), oApp.FormatSconti, 6, -100, 100)
			ec_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179222697099, "Sconto 5"), oApp.FormatSconti, 6, -100, 100)
			ec_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179244119652, "Sconto 6"), oApp.FormatSconti, 6, -100, 100)
			' The warehouse, counter-account, VAT, job and centre columns each pair a lookup code
			' (ec_) with a description column (xxo_). Each description column is a STR with length
			' 0 and True.
			ec_magaz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179263040301, "Magazzino"), 200)
			xxo_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179284150116, "Descr. magazzino"), 0, True)
			ec_ricimp.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055179307449097, "Provv. a val."), "S", "N")
			' The commission percentages have no range, unlike the discounts. Their amounts use
			' oApp.FormatImporti with length 13.
			ec_provv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179329653495, "Provv. 1"), oApp.FormatSconti, 6)
			ec_vprovv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179351701524, "Importo provv. 1"), oApp.FormatImporti, 13)
			ec_provv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179373124077, "Provv. 2"), oApp.FormatSconti, 6)
			ec_vprovv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179394077523, "Importo provv. 2"), oApp.FormatImporti, 13)
			ec_controp.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179418158349, "Controp."), 127)
			xxo_controp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179438642688, "Descr. controp."), 0, True)
			ec_codiva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179460065241, "Cod. IVA"), 110)
			xxo_codiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179479924104, "Descr. IVA"), 0, True)
			' The print-row column is bound to dttFlSn with "val" and "cod" as its members, so it
			' works on the eight codes defined above.
			ec_stasino.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055179500095705, "Stampa riga"), dttFlSn, "val", "cod")
			ec_codcfam.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129055179518703616, "Linea/Fam."), 99, False)
			xxo_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179540908014, "Descr. linea/fam"), 0, True)
			ec_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179565301578, "Comm. C.A."), 10)
			xxo_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179594386212, "Descr. commessa"), 0, True)
			ec_subcommeca.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129055179611899540, "Sub C."), 11, True)
			' The lot column's length depends on oCleBoll.bLottoNew: 9 characters when it is False
			' and 50 when it is True. The two branches pass different oApp.Tr keys for the same
			' label.
			If Not oCleBoll.bLottoNew Then
				xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130420303562700771, "Lotto"), 9, True)
			Else
				xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130420303853483882, "Lotto"), 50, True)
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
			' The three measures share the quantity mask and length 13 with ec_colli and ec_quant.
			ec_misura1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179893207371, "Misura 1"), oApp.FormatQta, 13)
			ec_misura2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179925263016, "Misura 2"), oApp.FormatQta, 13)
			ec_misura3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179950594794, "Misura 3"), oApp.FormatQta, 13)
			xxo_codarfo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055182749912206, "Cod.Art.cli/forn"), 0, True)

			ec_perqta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179980930380, "Prz/Qta"), "#,##0.00", 13)
			' The kit-type column is bound to dttFlAN, so the blank-space code is the one that
			' shows "Nessuno".
			ec_flkit.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055180021273582, "Tipo Kit"), dttFlAN, "val", "cod")
			ec_ktriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180066307854, "Rif. riga kit"), "0", 9, 0, 999999999)
			ec_umprz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180096330702, "Prezzi x u.d.m."), 3, False)

			ec_fase.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180119629683, "Fase"), 2)
			' The phase lookup is given the article column as ArtiPerFase, which ties its choices
			' to the article code of the same row.
			ec_fase.ArtiPerFase = ec_codart
			xxo_fase.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180142146819, "Descr. fase"), 0, True)

			ec_pmtaskid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180173889726, "Id Task"), "0", 9, 0, 999999999)
			xxo_pmtaskid.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180192966744, "Descr. Task"), 0, True)
			xxo_pmqtares.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180222207747, "Qta res.Task"), oApp.FormatQta, 13)
			xxo_pmqtarim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180245037621, "Qta riman. Task"), oApp.FormatQta, 13)
			xxo_pmvalres.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180264896484, "Val. res. Task"), oApp.FormatImporti, 13)
			xxo_pmvalrim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180285068085, "Val. rim. Task"), oApp.FormatImporti, 13)
			' The task settlement column is bound to dttFlTOR with the same "val"/"cod" pair.
			ec_pmsalcon.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055180308367066, "Sal. Task"), dttFlTOR, "val", "cod")
			xxo_pmqtadisda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180341360925, "Qta dis. Task"), oApp.FormatQta, 13)
			xxo_pmvaldisda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180367474548, "Val. dis. Task"), oApp.FormatImporti, 13)
			xxo_darave.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180394995492, "Dare-Avere"), 1, True)

			' The location column is an 18-character text. It gets its zoom dialog, ZOOMUBICAZ,
			' further down.
			ec_ubicaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180416105307, "Ubicazione"), 18, False)
			xxo_codtagl.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180437058753, "."), "0", 4, 0, 9999)
			ec_flprznet.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055180456917616, "Prezzo netto"), "S", "N")
			ec_codtpro.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180527127297, "Cod. promoz."), 288)
			xxo_codtpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180551520861, "Descr. promoz."), 0, True)
			' Both accrual dates pass False, like the header's document date.
			ec_datini.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129055180571848831, "Dt iniz. comp. econ."), False)
			ec_datfin.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129055180591551325, "Dt fin. comp. econ."), False)

			' Both reason columns use lookup 87, the number shared with the header's transport,
			' production-unload and warehouse reasons.
			ec_causale.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180612192033, "Causale"), 87)
			xxo_causale.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180643934940, "Descr. causale"), 0)
			ec_causale2.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180663793803, "Causale 2"), 87)
			xxo_causale2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180684747249, "Descr. causale 2"), 0)
			' The order-type column is bound to dttFlAN_oMag, the list with the # and $ codes.
			ec_ortipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055180706951647, "Ord. tipo"), dttFlAN_oMag, "val", "cod")
			ec_oranno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180728374200, "Ord. anno"), "0", 4, 0, 9999)
			ec_orserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180754487823, "Ord. serie"), SerieMaxLen, True)
			ec_ornum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180779663232, "Ord. num"), "0", 9, 0, 999999999)
			ec_orriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180799052988, "Ord. riga"), "0", 9, 0, 999999999)
			' The order-settlement check stores "S"/"C" rather than "S"/"N". The pick-note settled
			' and pick-note fulfilled columns use the same pair.
			ec_salcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055180832515954, "Saldo ordine"), "S", "C")
			ec_commen.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180850029282, "Num ordine (fat. proforma)"), "0", 9, 0, 999999999)
			ec_codnomc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180874891953, "Cod. nomenclatura comb."), 10)

			' The mass, statistical value and pick-note quantity/value columns use length 15
			' instead of 13, with the same quantity or amount masks.
			ec_massakg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180893812602, "Massa Kg"), oApp.FormatQta, 15)
			ec_massaum2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180932279376, "Massa Um 2"), oApp.FormatQta, 15)
			ec_valstat.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180953701929, "Valore statistico"), oApp.FormatImporti, 15)
			ec_proorig.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180977313648, "Prov. orig./paese pagam."), 2, True)
			' The statistical-value percentage runs from 0 to 1000, wider than the -100 to 100
			' range of the discount columns.
			ec_percvst.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180996077928, "Perc. valore stat."), oApp.FormatSconti, 6, 0, 1000)

			' The reference groups (commitment, contract work, pick note, deposit, production
			' load, visit) each hold a type, a year from 0 to 9999, a SerieMaxLen series, a number
			' and a row up to 999999999.
			ec_prtipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181017813219, "Imp. tipo"), 1, True)
			ec_pranno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181058156421, "Imp anno"), "0", 4, 0, 9999)
			ec_prserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181081611771, "Imp. serie"), SerieMaxLen, True)
			ec_prnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181103347062, "Imp. num"), "0", 9, 0, 999999999)
			ec_prriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181124300508, "Imp. riga"), "0", 9, 0, 999999999)
			ec_cltipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181146035799, "C/lav. tipo"), 1, True)
			ec_clanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181164956448, "C/lav. anno"), "0", 4, 0, 9999)
			ec_clserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181206550602, "C/lav. serie"), SerieMaxLen, True)
			ec_clnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181229536845, "C/lav. num."), "0", 9, 0, 999999999)
			ec_clriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181250959398, "C/lav. riga"), "0", 9, 0, 999999999)
			' The pick-note type column is bound to dttErrCla, so it offers only the blank entry
			' and "W".
			ec_nptipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055181298651943, "N.pr. tipo"), dttErrCla, "val", "cod")
			ec_npanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181322420031, "N.pr. anno"), "0", 4, 0, 9999)
			ec_npserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181341340680, "N.pr. serie"), SerieMaxLen, True)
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

			ec_actipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181637866166, "Acconto tipo"), 1, True)  'Proforma in realtà
			ec_acanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181662717230, "Acconto anno"), "0", 4, 0, 9999)
			ec_acserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181690537918, "Acconto serie"), SerieMaxLen, True)
			ec_acnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181713513430, "Acconto num"), "0", 9, 0, 999999999)
			ec_cctipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181742897078, "Car.prod. tipo"), 1, True)
			ec_ccanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181763215558, "Car.prod. anno"), "0", 4, 0, 9999)
			ec_ccserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181780251822, "Car.prod. serie"), SerieMaxLen, True)
			ec_ccnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181806353254, "Car.prod. num"), "0", 9, 0, 999999999)
			ec_ccriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181825421366, "Car.prod. riga"), "0", 9, 0, 999999999)
			xxo_valrigaic.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181857462046, "Val. riga Iva comp."), oApp.FormatImporti, 15)

			' The check/controlled flags use the "S"/"N" pair, like the check boxes in the header.
			ec_flcom.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055181883563478, "Da controllare"), "S", "N")
			ec_flelab.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055181902631590, "Controllato"), "S", "N")
			ec_valorev.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181930764870, "Valore in val."), oApp.FormatImporti, 15)
			ec_coddivi.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130420304123329359, "Divisione CA"), 335)
			xxo_coddivi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129270307473302578, "Descr. Divisione CA"), 0, True)
			ec_cvtipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129605685711201172, "C/vis. tipo"), 1, True)
			ec_cvanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129605685697763672, "C/vis. anno"), "0", 4, 0, 9999)
			ec_cvserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129605685683515625, "C/vis. serie"), SerieMaxLen, True)
			ec_cvnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129605685667841797, "C/vis. num."), "0", 9, 0, 999999999)
			ec_cvriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129605685639355469, "C/vis. riga"), "0", 9, 0, 999999999)

			' The "modified" flags for price, the six discounts and both commissions are "S"/"N"
			' check columns, one for each value that can be edited on a row.
			ec_flprzmod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975273805954, "Prezzo modificato"), "S", "N")
			ec_flsc1mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975273962207, "Sconto 1 modificato"), "S", "N")
			ec_flsc2mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274118457, "Sconto 2 modificato"), "S", "N")
			ec_flsc3mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274274710, "Sconto 3 modificato"), "S", "N")
			ec_flsc4mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274430968, "Sconto 4 modificato"), "S", "N")
			ec_flsc5mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274587217, "Sconto 5 modificato"), "S", "N")
			ec_flsc6mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274743479, "Sconto 6 modificato"), "S", "N")
			ec_flprov1mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274899728, "Provvigione agente 1 modificata"), "S", "N")
			ec_flprov2mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975275055973, "Provvigione agente 2 modificata"), "S", "N")

			' The promotion discount keeps the -100 to 100 range of the other discounts. The
			' deferred discount and commission values are amounts with length 15.
			ec_scontp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130610418959579025, "Sconto Promozione"), oApp.FormatSconti, 6, -100, 100)
			ec_scpercdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130644261186214732, "Valore sconto % Differito"), oApp.FormatImporti, 15)
			ec_scvaldiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130644261168746503, "Ripartizione sconto a valore Differito"), oApp.FormatImporti, 15)

			ec_prov1percdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130716875178981222, "Valore provv. % Differita (agente 1)"), oApp.FormatImporti, 15)
			ec_prov1valdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130716875215603149, "Ripartizione provv. a valore Differita (agente 1)"), oApp.FormatImporti, 15)
			ec_prov2percdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130716875199441112, "Valore provv. % Differita (agente 2)"), oApp.FormatImporti, 15)
			ec_prov2valdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130716875236850401, "Ripartizione provv. a valore Differita (agente 2)"), oApp.FormatImporti, 15)
			xxo_valoreiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130795171558587211, "Valore ivato"), oApp.FormatImporti, 15)
			xxo_prznet.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131007777049600135, "Prezzo netto"), oApp.FormatPrzUn, 15)
			' The selection column xx_sel is an "S"/"N" check. The markup and margin percentages
			' use FormatSconti with no range.
			xx_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129248603853818813, "Sel."), "S", "N")
			xxo_percricarico.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804010780708623, "% Ricarico"), oApp.FormatSconti, 6)
			xxo_percmargine.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804011016258064, "% Margine"), oApp.FormatSconti, 6)
			xxo_marginevalore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804011166848848, "Margine valore"), oApp.FormatImporti, 13)
			'*** ****************************************************************
			'***    InitControls GRIGLIA TCO
			'*** ****************************************************************
			grvTco.NTSSetParam(oMenu, oApp.Tr(Me, 129055182866821614, "Griglia dettaglio taglie"))
			' There are twenty-four size-quantity columns, each with mask #,##0, length 6 and
			' range -99999 to 99999. Six characters fit the minus sign plus five digits. Their
			' captions are literal strings passed straight to the call.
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
			' The size grid is made read-only: deletes, updates and inserts are disallowed and the
			' grid is disabled, so it only displays values.
			grvTco.NTSAllowDelete = False
			grvTco.NTSAllowUpdate = False
			grvTco.NTSAllowInsert = False
			grvTco.Enabled = False
			' RVASTPER2 Riga con vecchi lotti
			xxo_lottox.NTSSetParamZoom("ZOOMANALOTTI")

			' The three price columns share the ZOOMPREZZO zoom. Each of them, and the
			' document-number editor edNumDoc, gets NTSForzaVisZoom; edNumDoc is cast to
			' NTSTextBox for that setting.
			ec_prezzo.NTSSetParamZoom("ZOOMPREZZO") '2
			ec_prezvalc.NTSSetParamZoom("ZOOMPREZZO") '10
			ec_preziva.NTSSetParamZoom("ZOOMPREZZO") '145
			' The task, location and nomenclature columns each get their own zoom name.
			ec_pmtaskid.NTSSetParamZoom("ZOOMPMTASK")
			ec_ubicaz.NTSSetParamZoom("ZOOMUBICAZ")
			ec_codnomc.NTSSetParamZoom("ZOOMTARIC")
			CType(edNumDoc, NTSTextBox).NTSForzaVisZoom = True
			ec_preziva.NTSForzaVisZoom = True
			ec_prezvalc.NTSForzaVisZoom = True
			ec_prezzo.NTSForzaVisZoom = True
			' Seven columns are marked as required: article, quantity, price, VAT code,
			' counter-account, reason and warehouse.
			ec_codart.NTSSetRichiesto()
			ec_quant.NTSSetRichiesto()
			ec_prezzo.NTSSetRichiesto()
			ec_codiva.NTSSetRichiesto()
			ec_controp.NTSSetRichiesto()
			ec_causale.NTSSetRichiesto()
			ec_magaz.NTSSetRichiesto()

			' Cell colouring comes from columns named backcolor_*: one for the whole row and one
			' for each price, discount and commission column, each named after the ec_ column it
			' colours.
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

			'''Proprietà tabella TB_REPR

			grvPromo.NTSSetParam(oMenu, oApp.Tr(Me, 130596793633372742, "Promozioni")) ' - Griglia delle promozioni associate

			' The promotion grid shows a promotion code bounded like the other 9-digit
			' identifiers, with a read-only description.
			tb_codrepr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130596799814020605, "Promozione"), "0", 9, 0, 999999999) ' - Codice della promozione associata
			tb_desrepr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130596799814176876, "Descr. Promozione"), 0, True) ' - Descrizione della promozione associata

			' - Proprietà tabella XX

			xx_contratto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130596799814333130, "Contratto"), "0", 9, 0, 999999999) ' - Se presente, il contratto sul quale è stata applicata la promozione
			' The priority column uses the same numeric setup and label key text as the contract
			' column above it.
			xx_prior.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130621647260883454, "Contratto"), "0", 9, 0, 999999999)

			' The promotion grid colours whole rows only, using backcolor_row.
			grvPromo.AddColumnBackColor("backcolor_row")

			' The promotion grid is disabled and closed to deletes, inserts and updates, like the
			' size grid.
			grvPromo.Enabled = False
			grvPromo.NTSAllowDelete = False
			grvPromo.NTSAllowInsert = False
			grvPromo.NTSAllowUpdate = False
			' The script hook runs after every standard setting and before the cursor reset, so
			' anything it changes overrides the code above. Moved earlier, the standard setup
			' would overwrite what the script sets.
			NTSScriptExec("InitControls", Me, Nothing)

			Me.Cursor = Cursors.Default
		Catch ex As Exception
			' The cursor is reset before GestError runs, so the normal cursor is back while the
			' error is handled.
			Me.Cursor = Cursors.Default
			' The exception goes to GestError together with the form, oApp.InfoError and
			' oApp.ErrorLogFile, and the returned text is stored in strMsg.
			Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

		' This closes the bracket opened at the start. It sits outside the Try, so it runs on both
		' the normal path and the handled-error path.
		Me.InitControlsBeginEndInit(Me, True)
	End Sub
End Class
