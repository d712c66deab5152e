' Configures the input controls of a checkout window and its returns section in one pass: document
' header codes, amounts, document-type options, print flags, then the returns grid, customer
' details and refund options. InitControls brackets the work between two InitControlsBeginEndInit
' calls, False before and True after. The closing call sits outside the Try, so it runs whether or
' not setup fails. Each control gets oMenu and a label from oApp.Tr, and code fields that refer to
' tables use NTSSetParamTabe with a table number. The InitControls script hook runs only after
' every field call succeeds, and any exception is reported through GestError instead of
' propagating.
Imports SytaVan.CLN__STD

Partial Public Class FRMRETOTA
    Inherits SytaVan.FRM__CHIL

#Region " Codice generato da Progetto "

    ''' <summary>
    ''' Sets the label, length, format, range and lookup of every checkout field. Errors are
    ''' reported, not raised, so the window still opens with whatever controls were set before the
    ''' failure.
    ''' </summary>
    Public Overridable Sub InitControls()
        ' Receives the text GestError returns in the Catch below; nothing later in this method
        ' reads it.
        Dim strMessage As String

        ' Opens the setup bracket with False. The matching True call comes after End Try, so it is
        ' reached after a normal pass and after a caught exception alike.
        InitControlsBeginEndInit(Me, False)

        ' The outer Try covers the field setup and the script. The images have their own inner
        ' Try, so a picture failure never reaches the outer Catch.
        Try
            ' Image.FromFile throws when a file is missing or unreadable. This inner Try only
            ' leaves the button without its picture, and the field setup below still runs.
            Try
                ' The three images load in sequence inside one inner Try. If RETAIL_tastiera.gif
                ' fails, control jumps straight to the empty Catch, so cmdConferma and cmdAnnulla
                ' get no picture either.
                Me.cmdTastiera.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_tastiera.gif")
                Me.cmdConferma.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\saveexit.gif")
                Me.cmdAnnulla.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\exit.gif")
            Catch ex As Exception

            End Try

            ' The last number selects the lookup table. edEt_contfatt and edEt_codcli both use
            ' table 4.
            Me.edEt_codbanc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174518301273, "Codice Ns. Banca"), 62)
            ' The branch and bank descriptions use NTSSetParam with 50, not NTSSetParamTabe, so
            ' they get no table number, unlike the bank, CAB and ABI codes around them.
            Me.edEt_banc2.NTSSetParam(oMenu, oApp.Tr(Me, 129055174553149260, "Descrizione Filiale"), 50)
            Me.edEt_banc1.NTSSetParam(oMenu, oApp.Tr(Me, 129055174574245575, "Descrizione Banca"), 50)
            ' CAB and ABI use their own tables, 49 and 48, which differ from the bank code's table
            ' 62.
            Me.edEt_cab.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174602217726, "Codice CAB"), 49)
            Me.edEt_abi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174646910660, "Codice ABI"), 48)

            Me.edEt_vettor.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174676289232, "Codice vettore/spedizioniere"), 304)

            ' Porto passes an extra True after its table number 225. edEt_codport passes True too,
            ' edEt_subcommeca passes False, and every other NTSSetParamTabe call in this method
            ' omits that argument.
            Me.edEt_porto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175666722154, "Porto"), 225, True)

            ' Amount fields take up to 13 characters in the application's amount format. Negatives
            ' are accepted down to -9,999,999,999, and the upper bound is 99,999,999,999.
            Me.edXx_dapagare.NTSSetParam(oMenu, oApp.Tr(Me, 129055175902063268, "Residuo"), oApp.FormatImporti, 13, _
                                           -9999999999D, 99999999999D)

            ' This is the discount amount. The percentage edPercAbbuono further down has its own
            ' bounds of 0 to 100.
            Me.edEt_abbuono.NTSSetParam(oMenu, oApp.Tr(Me, 129055175950975465, "Abbuono"), oApp.FormatImporti, 13, _
                                           -9999999999D, 99999999999D)
            ' Incassato, Residuo, Resto and the second payment all share identical format, length
            ' and bounds, so any rule set for one applies equally to the others.
            Me.edEt_pagato.NTSSetParam(oMenu, oApp.Tr(Me, 129055176014576948, "Incassato"), oApp.FormatImporti, 13, _
                                           -9999999999D, 99999999999D)
            Me.edXx_totiva.NTSSetParam(oMenu, oApp.Tr(Me, 129055176120527330, "Totale IVA"), oApp.FormatImporti, 13, _
                                           -9999999999D, 99999999999D)
            Me.edXx_totiva.NTSSetParam(oMenu, oApp.Tr(Me, 129623786979853167, "Totale IVA"), oApp.FormatImporti, 13, _
                                           -9999999999D, 99999999999D)

            ' The taxable total repeats the VAT total's amount arguments exactly.
            Me.edxx_totimpon.NTSSetParam(oMenu, oApp.Tr(Me, 129055176163188767, "Totale imponibile"), oApp.FormatImporti, 13, _
                                           -9999999999D, 99999999999D)
            ' Stamps and the three expense fields below use the same 13-character amount setup as
            ' the totals.
            Me.edEt_bolli.NTSSetParam(oMenu, oApp.Tr(Me, 129055176360712783, "Bolli"), oApp.FormatImporti, 13, _
                                           -9999999999D, 99999999999D)
            Me.edEt_speinc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176405718255, "Spese di incasso"), oApp.FormatImporti, 13, _
                                           -9999999999D, 99999999999D)
            Me.edEt_speimb.NTSSetParam(oMenu, oApp.Tr(Me, 129055176443066546, "Spese di imballo"), oApp.FormatImporti, 13, _
                                           -9999999999D, 99999999999D)
            Me.edEt_speacc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176483227679, "Spese di trasporto"), oApp.FormatImporti, 13, _
                                           -9999999999D, 99999999999D)
            ' The second payment in currency uses oApp.FormatImporti like the other amounts, not a
            ' separate format.
            Me.edEt_pagato2v.NTSSetParam(oMenu, oApp.Tr(Me, 129588439810156250, "Pagato 2 in valuta"), oApp.FormatImporti, 13, _
                                           -9999999999D, 99999999999D)
            ' The length comes from SerieMaxLen rather than a literal. The trailing False differs
            ' from the True passed by the operator fields and the returns customer fields.
            Me.edSerieDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176628714118, "Serie documento"), SerieMaxLen, False)
            ' Date fields pass a single Boolean. It is True here, for the transport start and for
            ' both "Data" fields, and False for the promotion date and the dossier date.
            Me.edEt_datcons.NTSSetParam(oMenu, oApp.Tr(Me, 129411404094242531, "Data consegna"), True)
            ' Check boxes store "S" when ticked and "N" when not.
            Me.ckPrnScontrino.NTSSetParam(oMenu, oApp.Tr(Me, 129411404096117519, "Stampa scontrino"), "S", "N")
            ' The returns section has its own copies of these print flags, the ...Reso check boxes
            ' below, so checkout and returns keep separate print choices.
            Me.ckPrnScreen.NTSSetParam(oMenu, oApp.Tr(Me, 129411404096273768, "a video"), "S", "N")
            Me.ckPrnDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129411404096430017, "Stampa documento"), "S", "N")
            Me.edXx_totspese.NTSSetParam(oMenu, oApp.Tr(Me, 129411404096586266, "Spese"), oApp.FormatImporti, 13, _
                                         -9999999999D, 99999999999D)
            Me.edEt_resto.NTSSetParam(oMenu, oApp.Tr(Me, 129411404097211262, "Resto"), oApp.FormatImporti, 13, _
                                         -9999999999D, 99999999999D)
            Me.edEt_pagato2.NTSSetParam(oMenu, oApp.Tr(Me, 129411404097680009, "Secondo pagamento"), oApp.FormatImporti, 13, _
                                         -9999999999D, 99999999999D)
            ' Discounts use the discount format, six characters, from -100 to 100, so values below
            ' zero are accepted.
            Me.edEt_scont1.NTSSetParam(oMenu, oApp.Tr(Me, 129411404097836258, "Sconto"), oApp.FormatSconti, 6, _
                                       -100, 100)


            ' Each letter is the value the option stands for in the document-type group. Keep the
            ' letters distinct so each document type maps to one option.
            Me.opBollaMov.NTSSetParam(oMenu, oApp.Tr(Me, 129411990779879134, "Bolla di movimentazione interna"), "Z")
            Me.opFattRicFis.NTSSetParam(oMenu, oApp.Tr(Me, 129411990780035354, "Fattura ricevuta fiscale emessa"), "S")
            Me.opRicFisc.NTSSetParam(oMenu, oApp.Tr(Me, 129411990780191574, "Ricevuta fiscale emessa"), "F")
            Me.opNotaAcc.NTSSetParam(oMenu, oApp.Tr(Me, 129411990780347794, "Nota di accredito emessa"), "N")
            Me.opImpClie.NTSSetParam(oMenu, oApp.Tr(Me, 129411990780504014, "Impegno cliente"), "R")
            Me.opPreventivo.NTSSetParam(oMenu, oApp.Tr(Me, 129411990780660234, "Preventivo"), "Q")
            Me.opFattura.NTSSetParam(oMenu, oApp.Tr(Me, 129411990780816454, "Fattura immediata emessa"), "A")
            Me.opDDT.NTSSetParam(oMenu, oApp.Tr(Me, 129411990780972674, "D.D.T. emesso"), "B")
            Me.opCorrispettivo.NTSSetParam(oMenu, oApp.Tr(Me, 129411990781128894, "Corrispettivo"), "C")

            ' The payment discount and the second discount repeat Sconto's discount format,
            ' six-character length and bounds of -100 to 100.
            Me.edEt_scopag.NTSSetParam(oMenu, oApp.Tr(Me, 129447469635374213, "Sconto pagamento"), oApp.FormatSconti, 6, _
                                       -100, 100)

            Me.edEt_scont2.NTSSetParam(oMenu, oApp.Tr(Me, 129447469635686713, "Sconto 2"), oApp.FormatSconti, 6, _
                                       -100, 100)

            ' This check box and ckPrzBoll further down carry the same label text. They are still
            ' two separate controls with their own S/N values.
            Me.ckXx_przbol.NTSSetParam(oMenu, oApp.Tr(Me, 129447469638655463, "Stampa prezzi nella bolla"), "S", "N")
            Me.ckPromoAbil.NTSSetParam(oMenu, oApp.Tr(Me, 129588362801875000, "Blocca promozioni"), "S", "N")

            ' ckAcconto is only a flag. The amount, edAccontoOrdine, is set further down with a
            ' label and the amount format alone, with no explicit length or bounds.
            Me.ckAcconto.NTSSetParam(oMenu, oApp.Tr(Me, 129640054293770111, "Acconto"), "S", "N")


            ' Time is typed as a decimal with hours before the point and minutes after, e.g. 8.30
            ' for half past eight. The upper bound is 24.59.
            Me.edEt_oriniz.NTSSetParam(oMenu, oApp.Tr(Me, 129055177539721894, "Ora inizio trasporto"), _
                                        "00.00", 5, Decimal.Zero, NTSCDec(24.59))
            Me.edEt_dtiniz.NTSSetParam(oMenu, oApp.Tr(Me, 129055177598785150, "Data inizio trasporto"), True)

            ' Set as a 20-character field with True. Its zoom is attached only later, after the
            ' other checkout fields. The returns operator follows the same two-step order.
            Me.edOperat.NTSSetParam(oMenu, oApp.Tr(Me, 129672285814381958, "Operatore"), 20, True)

            Me.ckPrnNoFisc.NTSSetParam(oMenu, oApp.Tr(Me, 130353703010489507, "Scontrino non fiscale"), "S", "N")

            Me.ckUsaResto.NTSSetParam(oMenu, oApp.Tr(Me, 130821357072271724, "Ricarica la tessera con il resto"), "S", "N")

            Me.ckGenFattFigurativa.NTSSetParam(oMenu, oApp.Tr(Me, 130821357077584339, "Fattura Figurativa"), "S", "N")

            Me.ckScontrinoStampato.NTSSetParam(oMenu, oApp.Tr(Me, 130821357080709400, "Scontrino battuto a mano"), "S", "N")

            Me.ckSovraccollo.NTSSetParam(oMenu, oApp.Tr(Me, 130821357100084806, "Stampa etichette sovraccollo"), "S", "N")
            Me.ckPrzBoll.NTSSetParam(oMenu, oApp.Tr(Me, 130821357100241061, "Stampa prezzi nella bolla"), "S", "N")

            Me.edAccontoOrdine.NTSSetParam(oMenu, oApp.Tr(Me, 130868839221086397, "Acconto"), oApp.FormatImporti)
            ' Runs after NTSSetParam has already configured edOperat. edResoOperat uses this same
            ' zoom name, so both operator fields open the same zoom.
            Me.edOperat.NTSSetParamZoom("ZOOMOPERAT")

            Me.ckEt_flevas.NTSSetParam(oMenu, oApp.Tr(Me, 129640054304082413, "Evaso"), "S", "N")
            Me.edEt_datcom.NTSSetParam(oMenu, oApp.Tr(Me, 129422323813998697, "Data"), True)
            Me.edDatDoc.NTSSetParam(oMenu, oApp.Tr(Me, 130044628453985100, "Data"), True)
            Me.edEt_riferim.NTSSetParam(oMenu, oApp.Tr(Me, 129405256924470665, "Riferimenti"), 50)
            ' Magazzino 1 and Magazzino 2 both point at table 200, so both are checked against the
            ' same list.
            Me.edEt_magaz2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129405256926031935, "Magazzino 2"), 200)
            Me.edEt_listino.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129405256926188062, "Listino"), 193)
            Me.edEt_magaz.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129405256926344189, "Magazzino 1"), 200)
            Me.edEt_contfatt.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129405256926500316, "Conto fatturazione"), 4)
            Me.edEt_causale.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129405256926656443, "Causale"), 87)
            Me.edEt_controp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129405256926812570, "Contropartita"), 127)
            Me.edEt_codese.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129405256926968697, "Codice esenzione"), 110)
            Me.edEt_codagen.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129405256927124824, "Codice agente"), 69)
            ' Visual Basic strings have no escape sequences, so the backslash in this label is
            ' shown exactly as written.
            Me.edEt_tipobf.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129405256927280951, "Tipo bolla\fattura"), 283)
            ' Four-digit year with no separators, limited to 1900–2099.
            Me.edEt_annotco.NTSSetParam(oMenu, oApp.Tr(Me, 129413096834352893, "Anno TCO"), "0", 4, 1900, 2099)
            Me.edEt_codstag.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129413096834509105, "Stagione"), 263)
            ' Same hours.minutes entry as the transport start time, but the upper bound here is
            ' 24.
            Me.edEt_orpromo.NTSSetParam(oMenu, oApp.Tr(Me, 129442174647097920, "Ora promozione"), "00.00", 5, Decimal.Zero, 24)
            ' The promotion date passes False, unlike the delivery and transport dates, which pass
            ' True.
            Me.edEt_datpromo.NTSSetParam(oMenu, oApp.Tr(Me, 129442174647410394, "Data promozione"), False)
            Me.ckEt_flboll.NTSSetParam(oMenu, oApp.Tr(Me, 129447589913700119, "Add. Bolli"), "S", "N")
            Me.ckEt_flspinc.NTSSetParam(oMenu, oApp.Tr(Me, 129447589913856369, "Add. sp. Incasso"), "S", "N")
            Me.ckEt_scorpo.NTSSetParam(oMenu, oApp.Tr(Me, 129447589914012619, "Scorporo"), "S", "N")

            ' The notes field and the grid's Riferimenti column both pass 0 as their length
            ' argument.
            Me.edEt_note.NTSSetParam(oMenu, oApp.Tr(Me, 129588362812656250, "Note"), 0)
            Me.ckEt_soloasa.NTSSetParam(oMenu, oApp.Tr(Me, 129598781006093750, "Solo a saldo"), "S", "N")


            ' The job code uses table 10 and the sub-job table 11. Only the sub-job call adds the
            ' trailing False.
            Me.edEt_commeca.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174319839643, "Commessa"), 10)
            Me.edEt_subcommeca.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174368439302, "Sub commessa"), 11, False)
            ' The analytic centre, division and customer codes use tables 97, 335 and 4. Table 4
            ' is shared with the billing account.
            Me.edEt_codcena.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174487203742, "Centro di CA"), 97)
            Me.edEt_coddivi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129270276426701015, "Divisione C/A"), 335)
            Me.edEt_codcli.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129270276691652187, "Cliente C/A"), 4)


            ' Unlike the discount fields, this percentage cannot go below zero. It takes up to 100
            ' with two decimals.
            Me.edPercAbbuono.NTSSetParam(oMenu, oApp.Tr(Me, 129715399339483948, "Abbuono"), _
                                             "0.00", 5, Decimal.Zero, 100)

            ' The aspect code looks up table 59. edEt_aspetto beside it is a 30-character text
            ' field with no table.
            Me.edEt_codaspe.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175757514443, "Codice aspetto esteriore dei beni"), 59)
            Me.edEt_aspetto.NTSSetParam(oMenu, oApp.Tr(Me, 129729923109172692, "Aspetto"), 30, True)

            ' The "A cura di" combo takes only a label. It is one of the few controls here set up
            ' without oMenu.
            Me.cbEt_acuradi.NTSSetParam(oApp.Tr(Me, 129729923586672692, "A cura di"))


            Me.edEt_codrsta.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055177194717478, "Codice regime statistico"), 247)
            Me.edEt_codport.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055177220655310, "Codice modalità di trasporto"), 205, True)

            Me.edEt_codntra.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055177240499314, "Natura transazione"), 211)
            ' Net and gross weight use the quantity format, the same one the grid's Quantità
            ' column uses.
            Me.edEt_pesonetto.NTSSetParam(oMenu, oApp.Tr(Me, 129055175581399280, "Peso netto"), oApp.FormatQta)
            Me.edEt_peso.NTSSetParam(oMenu, oApp.Tr(Me, 129055175607339934, "Peso lordo"), oApp.FormatQta)

            ' Whole numbers with a thousands separator, e.g. 1,250.
            Me.edEt_totcoll.NTSSetParam(oMenu, oApp.Tr(Me, 129055175641562845, "Totale colli"), "#,##0")

            ' The grid gets its label first. The ec_ columns that follow are set with
            ' NTSSetParamSTR for text and NTSSetParamNUM for numbers.
            Me.grvResi.NTSSetParam(oMenu, oApp.Tr(Me, 130821357045083654, "Resi"))

            ' The article code is 50 characters with False. The description is 40 with True, the
            ' same flag the notes column passes.
            Me.ec_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130821357045239906, "Articolo"), 50, False)
            Me.ec_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130821357045396161, "Descr. Articolo"), 40, True)
            Me.ec_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130821357045552425, "UMP"), 3, False)
            ' The quantity column allows 15 characters, longer than the 13 used by the checkout
            ' amounts.
            Me.ec_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130821357045708668, "Quantità"), oApp.FormatQta, 15)
            Me.ec_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130821357045864919, "Riferimenti"), 0, True)

            ' These four flags mirror the checkout print options with separate controls, so
            ' ticking one section leaves the other unchanged.
            Me.ckScontrinoStampatoReso.NTSSetParam(oMenu, oApp.Tr(Me, 130821357082115665, "Scontrino battuto a mano"), "S", "N")
            Me.ckPrnScontrinoReso.NTSSetParam(oMenu, oApp.Tr(Me, 130821357082271917, "Stampa scontrino"), "S", "N")
            Me.ckPrnScreenReso.NTSSetParam(oMenu, oApp.Tr(Me, 130821357082428197, "a video"), "S", "N")
            Me.ckPrnDocReso.NTSSetParam(oMenu, oApp.Tr(Me, 130821357082584440, "Stampa documento"), "S", "N")
            ' Returns amounts allow 15 characters but stop at 999,999,999, below the checkout
            ' totals.
            Me.edPr_imposta.NTSSetParam(oMenu, oApp.Tr(Me, 130821357083209453, "Imposta"), oApp.FormatImporti, 15, -9999999999D, 999999999)
            Me.edPr_imponibile.NTSSetParam(oMenu, oApp.Tr(Me, 130821357083365704, "Imponibile"), oApp.FormatImporti, 15, -9999999999D, 999999999)
            Me.edPr_totpratica.NTSSetParam(oMenu, oApp.Tr(Me, 130821357083834466, "Totale Pratica"), oApp.FormatImporti, 15, -9999999999D, 999999999)
            ' Integer progressive number of at most six digits, 0 to 999,999.
            Me.edPr_progr.NTSSetParam(oMenu, oApp.Tr(Me, 130821357083990717, "Progressivo"), "0", 6, Decimal.Zero, 999999)
            ' The dossier date passes False, like the promotion date.
            Me.edPr_datpratica.NTSSetParam(oMenu, oApp.Tr(Me, 130821357084146972, "Data pratica"), False)
            ' The returns operator matches edOperat with 20 characters and True. Its zoom is
            ' attached at the end of this block.
            Me.edResoOperat.NTSSetParam(oMenu, oApp.Tr(Me, 130821357084303228, "Operatore"), 20, True)
            ' The fax and phone fields both allow 18 characters. The email field allows 100.
            Me.edPr_fax.NTSSetParam(oMenu, oApp.Tr(Me, 130821357084771985, "FAX"), 18, True)
            Me.edPr_email.NTSSetParam(oMenu, oApp.Tr(Me, 130821357085084488, "Email"), 100, True)
            Me.edPr_telef.NTSSetParam(oMenu, oApp.Tr(Me, 130821357085396998, "Telefono"), 18, True)
            ' Lengths follow Italian formats: a two-letter province, a 16-character tax code and
            ' an 11-digit VAT number.
            Me.edPr_prov.NTSSetParam(oMenu, oApp.Tr(Me, 130821357085709505, "Provincia"), 2, True)
            ' The postal code allows nine characters, more than the five-digit Italian format, so
            ' longer codes also fit.
            Me.edPr_cap.NTSSetParam(oMenu, oApp.Tr(Me, 130821357087115786, "Cap"), 9, True)
            Me.edPr_codfis.NTSSetParam(oMenu, oApp.Tr(Me, 130821357087272042, "Codice fiscale"), 16, True)
            Me.edPr_cognome.NTSSetParam(oMenu, oApp.Tr(Me, 130821357087428289, "Cognome"), 30, True)
            Me.edPr_nome.NTSSetParam(oMenu, oApp.Tr(Me, 130821357087584536, "Nome"), 30, True)
            Me.edPr_citta.NTSSetParam(oMenu, oApp.Tr(Me, 130821357087740775, "Città"), 50, True)
            Me.edPr_ragsoc.NTSSetParam(oMenu, oApp.Tr(Me, 130821357087897030, "Ragione sociale"), 50, True)
            Me.edPr_indir.NTSSetParam(oMenu, oApp.Tr(Me, 130821357088053286, "Indirizzo"), 70, True)
            Me.edPr_pariva.NTSSetParam(oMenu, oApp.Tr(Me, 130821357088209537, "Partita IVA"), 11, True)
            ' Refund-mode values are 1, 2 and 3. Each must stay unique within its group.
            Me.opContanti.NTSSetParam(oMenu, oApp.Tr(Me, 130831577758818473, "Restituzione contanti"), "1")
            ' The voucher option is the second value, 2, between cash refund (1) and prepaid-card
            ' search (3).
            Me.opBuono.NTSSetParam(oMenu, oApp.Tr(Me, 130831577777917828, "Generazione buono"), "2")
            Me.opTessera.NTSSetParam(oMenu, oApp.Tr(Me, 130831577796600512, "Ricerca tessera prepagata"), "3")
            ' Attaches ZOOMOPERAT after NTSSetParam has already configured edResoOperat, the same
            ' order used for edOperat.
            Me.edResoOperat.NTSSetParamZoom("ZOOMOPERAT")


            ' These three reference fields get only a label, and the label text is a question
            ' mark.
            Me.edEt_sez3rif.NTSSetParam(oMenu, oApp.Tr(Me, 130821357100866074, "?"))
            Me.edEt_protrif.NTSSetParam(oMenu, oApp.Tr(Me, 130821357101022326, "?"))
            Me.edEt_sezdogrif.NTSSetParam(oMenu, oApp.Tr(Me, 130821357101178581, "?"))

            ' Returns rows can be edited but not inserted or deleted from the grid.
            Me.grvResi.NTSAllowDelete = False
            ' Both grid flags are set after the columns have been configured. Editing of existing
            ' rows remains allowed.
            Me.grvResi.NTSAllowInsert = False

            ' Runs last inside the Try, so any script sees fully configured controls. A failing
            ' script is also routed to GestError.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            ' Reports through GestError with the application's info and log file and does not
            ' rethrow. Controls after the failing line stay unconfigured.
            strMessage = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        ' Closes the bracket opened with False. It runs after the Try ends, whether or not the
        ' Catch ran.
        InitControlsBeginEndInit(Me, True)

    End Sub
#End Region

End Class
