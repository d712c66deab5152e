' Sets up the controls of the document header and its related tabs on this child form. Each
' editor, check box, combo box and grid column gets a label built by oApp.Tr from a numeric key
' and a default text, and most also get oMenu. By kind, a control then gets a display format with
' its limits, a VS__ lookup table, or a pair of stored values. A few editors are then tied to
' another editor through a property that receives that control. All of it runs inside one Try: the
' first exception is passed to CLN__STD.GestErr, and every control after the failing call stays
' unconfigured.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP


Partial Class FRMVEBOLL
  Inherits FRM__CHIL

  ''' <summary>
  ''' Takes no arguments and returns nothing; its only effect is the configured state of the form's
  ''' controls. Being Overridable, a derived form can replace the whole setup or call it and then
  ''' adjust single controls afterwards.
  ''' </summary>
  Public Overridable Sub InitControls_Testata()
    ' One Try covers every call, so a failure on any control skips all controls below it, not only
    ' the faulty one. A call that may throw, such as the cast on the customer code editor, leaves
    ' less unconfigured the later it sits.
    Try
      '-------Tab Testata
      cbEt_acuradi.NTSSetParam(oApp.Tr(Me, 129055173884392804, "Tipo trasporto"))

      ' The four layout controls take oMenu and a label and nothing else. They carry no format or
      ' bounds, unlike the editors that follow.
      flBoll.NTSSetParam(oMenu, oApp.Tr(Me, 130904137025954697, "Layout Testa"))
      flPiede.NTSSetParam(oMenu, oApp.Tr(Me, 130904137025954698, "Layout Piede"))
      flVarie.NTSSetParam(oMenu, oApp.Tr(Me, 130904137025954699, "Layout Varie"))
      flContratti.NTSSetParam(oMenu, oApp.Tr(Me, 131085540656173745, "Layout Contratti"))

      ' The exchange rate is shown with nine decimals. It is passed a length of 20 and limits of 0
      ' and 99999999, so it takes a wider field than the discounts and has no negative range.
      edEt_cambio.NTSSetParam(oMenu, oApp.Tr(Me, 129055174113392814, "Cambio"), "#,##0.000000000", 20, 0, 99999999)
      ' Table-bound editors use NTSSetParamTabe with a VS__ identifier that names the lookup
      ' table. Currency, payment, price list, bank, carrier and warehouse codes all follow this
      ' pattern.
      edEt_valuta.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174136996228, "Codice valuta"), VS__VALUTA)
      ' Discount editors share oApp.FormatSconti, a length of 6 and limits of -100 and 100, so
      ' negative percentages are accepted. The financial payment discount two lines below is the
      ' one discount whose lower limit is 0.
      edEt_scont2.NTSSetParam(oMenu, oApp.Tr(Me, 129055174163413294, "Sconto 2"), oApp.FormatSconti, 6, -100, 100)
      edEt_scont1.NTSSetParam(oMenu, oApp.Tr(Me, 129055174185604572, "Sconto 1"), oApp.FormatSconti, 6, -100, 100)
      edEt_scopag.NTSSetParam(oMenu, oApp.Tr(Me, 129055174234047962, "Sconto pagamento"), oApp.FormatSconti, 6, -100, 100)
      edEt_scopagaf.NTSSetParam(oMenu, oApp.Tr(Me, 129055174234047963, "Sconto pagamento finanziario"), oApp.FormatSconti, 6, 0, 100)
      edEt_codpaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174259207271, "Pagamento"), VS__PAGAMENTO)
      edEt_listino.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174284835387, "Numero listino"), VS__LISTINO)
      ' This is the only table identifier qualified with its class, CLE__COMMESSA.VS__COMMESSA.
      ' All the others are reached through the imported namespaces.
      edEt_commeca.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174319839643, "Commessa"), CLE__COMMESSA.VS__COMMESSA)
      edEt_subcommeca.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174368439302, "Sub commessa"), VS__SUBCOMMESSA, False)
      ' Links the sub-commessa editor to the commessa editor configured two lines above, by
      ' handing CommPerSotc the control itself rather than its current value.
      edEt_subcommeca.CommPerSotc = edEt_commeca
      edEt_codcfam.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174454543521, "Famiglia"), VS__CODCFAMIGLIA, False)
      edEt_codcena.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174487203742, "Centro di CA"), VS__CODCENA)
      edEt_codbanc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174518301273, "Codice Ns. Banca"), VS__CODBANC)
      edEt_banc2.NTSSetParam(oMenu, oApp.Tr(Me, 129055174553149260, "Descrizione Filiale"), 50)
      edEt_banc1.NTSSetParam(oMenu, oApp.Tr(Me, 129055174574245575, "Descrizione Banca"), 50)
      edEt_cab.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174602217726, "Codice CAB"), VS__BANC2BAB)
      edEt_abi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174646910660, "Codice ABI"), VS__BANC1ABI)
      edEt_vettor.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174676289232, "Codice vettore/spedizioniere"), VS__VETTOR)
      ' The impegni warehouse, warehouse 2 and the main warehouse further down all point at
      ' VS__MAGAZ, so they share one lookup.
      edEt_magimp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174710512143, "Magazzino Impegni"), VS__MAGAZ)
      edEt_magaz2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174762862258, "Magazzino 2"), VS__MAGAZ)
      ' Every check box in this routine is given the same "S"/"N" pair. Any code that reads these
      ' fields compares against those two strings.
      ckEt_flevas.NTSSetParam(oMenu, oApp.Tr(Me, 129055174803961005, "Flag Evaso"), "S", "N")
      ckEt_proforma.NTSSetParam(oMenu, oApp.Tr(Me, 129055174833964653, "Fattura proforma"), "S", "N")
      ckEt_proevasa.NTSSetParam(oMenu, oApp.Tr(Me, 131950457875282235, "Fattura proforma evasa"), "S", "N")
      ckXx_flmovsalini.NTSSetParam(oMenu, oApp.Tr(Me, 133354397569904749, "Documento saldo iniziale"), "S", "N")
      ckEt_flboll.NTSSetParam(oMenu, oApp.Tr(Me, 129055174860374114, "Flag Addebito spese per bolli"), "S", "N")
      ckEt_flspinc.NTSSetParam(oMenu, oApp.Tr(Me, 129055174884283271, "Flag Addebito spese di incasso"), "S", "N")
      ckEt_scorpo.NTSSetParam(oMenu, oApp.Tr(Me, 129055174913505574, "Flag Scorporo"), "S", "N")
      ' Plain text editors take a length (50 here) followed by a Boolean, instead of a format
      ' string and numeric limits.
      edEt_riferim.NTSSetParam(oMenu, oApp.Tr(Me, 129055174941790263, "Riferimenti"), 50, True)
      ' The exemption code, the collection-fee VAT code and the four deposit VAT codes further
      ' down all use VS__ESENZION.
      edEt_codese.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130917913065695513, "Esenzione IVA"), VS__ESENZION)
      edEt_codivaspeinc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174971637642, "Cod. IVA spese incasso"), VS__ESENZION)
      edEt_magaz.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055174999609793, "Magazzino"), VS__MAGAZ)
      edEt_tipobf.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175078056831, "Tipo bolla/fattura"), VS__MODELLO)

      'Tab forzature
      edSconto.NTSSetParam(oMenu, oApp.Tr(Me, 129055175099309415, "Sconto effettivo"), oApp.FormatSconti, 10, -999999999, 9999999999)
      ' The last-cost and list-price editors take only oApp.FormatPrzUn, with no length or limits.
      edUltCost.NTSSetParam(oMenu, oApp.Tr(Me, 129055175139783086, "Ultimo costo"), oApp.FormatPrzUn)
      edPreList.NTSSetParam(oMenu, oApp.Tr(Me, 129055175164473588, "Prezzo di listino"), oApp.FormatPrzUn)
      ' Priority gets only the integer format "0", with no limits.
      edEt_prioritario.NTSSetParam(oMenu, oApp.Tr(Me, 133612889067661609, "Priorità"), "0")
      edBarcodeIn.NTSSetParam(oMenu, oApp.Tr(Me, 129055175164473589, "Barcode"), 0, True)

      ' FormatQtaEsistCorpo runs inside the same Try, so an exception there also leaves every
      ' control after it unconfigured.
      FormatQtaEsistCorpo()
      ' Year fields in this routine use "0" with length 4 and limits 0 to 2099. The intercompany
      ' year is the exception and goes up to 9999.
      edEt_annotco.NTSSetParam(oMenu, oApp.Tr(Me, 129055175293708051, "Anno taglie e colori"), "0", 4, 0, 2099)
      edEt_codstag.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175339494868, "Stagione taglie e colori"), VS__CODSTAG)

      ' Ten agent code editors all resolve against VS__AGENTE. Each has a matching provision total
      ' editor below.
      edEt_codagen.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023235973639, "Agente 1"), VS__AGENTE)
      edEt_codagen2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048471381102675, "Agente 2"), VS__AGENTE)
      edEt_codagen3.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130879918464864573, "Agente 3"), VS__AGENTE)
      edEt_codagen4.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130879918782810891, "Agente 4"), VS__AGENTE)
      edEt_codagen5.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130879918838579240, "Agente 5"), VS__AGENTE)
      edEt_codagen6.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130994060123732071, "Agente 6"), VS__AGENTE)
      edEt_codagen7.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130994060137952230, "Agente 7"), VS__AGENTE)
      edEt_codagen8.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130994060146858980, "Agente 8"), VS__AGENTE)
      edEt_codagen9.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130994060154672163, "Agente 9"), VS__AGENTE)
      edEt_codagen10.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130994060162016547, "Agente 10"), VS__AGENTE)
      ' Monetary totals use length 13 with limits -9999999999 and 99999999999. The range is
      ' asymmetric: the lowest value is -9,999,999,999, while the highest is 99,999,999,999, ten
      ' times larger in magnitude.
      edEt_totprov.NTSSetParam(oMenu, oApp.Tr(Me, 129048471445166815, "Totale provvigioni agente 1"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edEt_totprov2.NTSSetParam(oMenu, oApp.Tr(Me, 129048471421103699, "Totale provvigioni agente 2"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edEt_totprov3.NTSSetParam(oMenu, oApp.Tr(Me, 130879945054612919, "Totale provvigioni agente 3"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edEt_totprov4.NTSSetParam(oMenu, oApp.Tr(Me, 130879945108774613, "Totale provvigioni agente 4"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edEt_totprov5.NTSSetParam(oMenu, oApp.Tr(Me, 130879945174608970, "Totale provvigioni agente 5"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edEt_totprov6.NTSSetParam(oMenu, oApp.Tr(Me, 130994060862659988, "Totale provvigioni agente 6"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edEt_totprov7.NTSSetParam(oMenu, oApp.Tr(Me, 130994060872191837, "Totale provvigioni agente 7"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edEt_totprov8.NTSSetParam(oMenu, oApp.Tr(Me, 130994060880005000, "Totale provvigioni agente 8"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edEt_totprov9.NTSSetParam(oMenu, oApp.Tr(Me, 130994060889380817, "Totale provvigioni agente 9"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edEt_totprov10.NTSSetParam(oMenu, oApp.Tr(Me, 130994060940635398, "Totale provvigioni agente 10"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      ' There are two provision taxable amounts, each paired with its own "provisions extracted"
      ' check box below.
      edEt_impprov.NTSSetParam(oMenu, oApp.Tr(Me, 131006339355772288, "Imponibile provvigioni"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edEt_impprov2.NTSSetParam(oMenu, oApp.Tr(Me, 129055175430287157, "Imponibile provvigioni"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      ckEt_flprov.NTSSetParam(oMenu, oApp.Tr(Me, 129055176881088553, "Provvigioni estratte"), "S", "N")
      ckEt_flprov2.NTSSetParam(oMenu, oApp.Tr(Me, 131006339558392958, "Provvigioni estratte"), "S", "N")
      edEt_datpar.NTSSetParam(oMenu, oApp.Tr(Me, 129055175458728115, "Data partita"), True)
      ' Nine-digit numeric codes (partita number, shipment code, appalto code, declaration
      ' numbers, intercompany number, promotion and contract columns) all use "0", 9, 0,
      ' 999999999.
      edEt_numpar.NTSSetParam(oMenu, oApp.Tr(Me, 129055175480136968, "Numero partita"), "0", 9, 0, 999999999)
      ' Series lengths come from CLN__STD.SerieMaxLen for four editors: partita, protocol,
      ' invoiced document and intercompany. Changing that constant resizes all four, while the
      ' proforma series uses 0.
      edEt_alfpar.NTSSetParam(oMenu, oApp.Tr(Me, 129055175530924393, "Serie partita"), CLN__STD.SerieMaxLen, False)
      edEt_annpar.NTSSetParam(oMenu, oApp.Tr(Me, 129055175553895936, "Anno partita"), "0", 4, 0, 2099)
      ' When the company keeps more than three quantity decimals, weights follow oApp.FormatQta;
      ' otherwise they get a fixed three decimals. For example, NDecQta = 2 gives "#,##0.000" and
      ' NDecQta = 5 gives FormatQta, so weights never show fewer than three decimals.
      If oApp.NDecQta > 3 Then
        edEt_pesonetto.NTSSetParam(oMenu, oApp.Tr(Me, 129055175581399280, "Peso netto"), oApp.FormatQta)
        edEt_peso.NTSSetParam(oMenu, oApp.Tr(Me, 129055175607339934, "Peso lordo"), oApp.FormatQta)
      Else
        ' The fallback branch uses its own translation keys for the same two labels, so each
        ' branch's label can be translated separately.
        edEt_pesonetto.NTSSetParam(oMenu, oApp.Tr(Me, 131958191879870293, "Peso netto"), "#,##0.000")
        edEt_peso.NTSSetParam(oMenu, oApp.Tr(Me, 131958191910533616, "Peso lordo"), "#,##0.000")
      End If
      ' Total packages gets an integer format with thousand separators and no limits.
      edEt_totcoll.NTSSetParam(oMenu, oApp.Tr(Me, 129055175641562845, "Totale colli"), "#,##0")

      edEt_porto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175666722154, "Porto"), VS__PORTO, True)
      edEt_vettor2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175693131615, "Vettore 2"), VS__VETTOR)
      edEt_coddest2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175719541076, "Destinazione diversa 2"), VS__DESTDIV)
      ' The second destination editor is tied to the customer editor through CliePerDestdiv, as is
      ' the first destination editor further down. Both assignments happen before edEt_conto
      ' itself is configured.
      edEt_coddest2.CliePerDestdiv = edEt_conto
      edEt_codaspe.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175757514443, "Codice aspetto esteriore dei beni"), VS__ASPETTO)
      edEt_aspetto.NTSSetParam(oMenu, oApp.Tr(Me, 129055175785174056, "Aspetto esteriore dei beni"), 30)
      edEt_caustra.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055175809239482, "Causale del trasporto"), VS__CAUSTRA)

      ' Amounts come in pairs: the currency figure uses oApp.FormatImpVal and the local-currency
      ' figure uses oApp.FormatImporti, both with the same length and limits.
      edTotalev.NTSSetParam(oMenu, oApp.Tr(Me, 129055175834086253, "Totale in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
      edTotale.NTSSetParam(oMenu, oApp.Tr(Me, 129055175856901527, "Totale"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edResiduov.NTSSetParam(oMenu, oApp.Tr(Me, 129055175878779187, "Residuo in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
      edResiduo.NTSSetParam(oMenu, oApp.Tr(Me, 129055175902063268, "Residuo"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edEt_abbuonov.NTSSetParam(oMenu, oApp.Tr(Me, 129055175924566004, "Abbuono in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
      edEt_abbuono.NTSSetParam(oMenu, oApp.Tr(Me, 129055175950975465, "Abbuono"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edEt_pagatov.NTSSetParam(oMenu, oApp.Tr(Me, 129055175978166271, "Incassato in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
      edEt_pagato.NTSSetParam(oMenu, oApp.Tr(Me, 129055176014576948, "Incassato"), oApp.FormatImporti, 13, -9999999999, 99999999999)
      edEt_totomagv.NTSSetParam(oMenu, oApp.Tr(Me, 128230023241283521, "Omaggi in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
      ' Cash received and change follow the same amount pattern as the totals around them.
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
      ' The six expense editors (collection, packing, transport, in currency and local) have a
      ' lower limit of 0, unlike the totals above. Negative expense entries therefore fall outside
      ' their range.
      edEt_speincv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176385559554, "Spese di incasso in valuta"), oApp.FormatImpVal, 13, 0, 99999999999)
      edEt_speinc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176405718255, "Spese di incasso"), oApp.FormatImporti, 13, 0, 99999999999)
      edEt_speimbv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176424470535, "Spese di imballo in valuta"), oApp.FormatImpVal, 13, 0, 99999999999)
      edEt_speimb.NTSSetParam(oMenu, oApp.Tr(Me, 129055176443066546, "Spese di imballo"), oApp.FormatImporti, 13, 0, 99999999999)
      edEt_speaccv.NTSSetParam(oMenu, oApp.Tr(Me, 129055176464475399, "Spese di trasporto in valuta"), oApp.FormatImpVal, 13, 0, 99999999999)
      edEt_speacc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176483227679, "Spese di trasporto"), oApp.FormatImporti, 13, 0, 99999999999)

      edEt_note.NTSSetParam(oMenu, oApp.Tr(Me, 129055176523545081, "Note"), 0)
      edEt_coddest.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176549798273, "Destinazione diversa"), VS__DESTDIV)
      edEt_coddest.CliePerDestdiv = edEt_conto

      ' The customer and destination-account editors both use VS__CLIFOR. This is a different
      ' identifier from VS__CONTO, which the invoicing account and the analytic accounting
      ' customer use.
      edEt_conto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176575113851, "Codice cliente/fornitore"), VS__CLIFOR)
      edEt_contodest.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176575113852, "Conto destinazione"), VS__CLIFOR)
      ' Both the wrapper's nMaxLen and the DevExpress text edit MaxLength are set to 11. They come
      ' after NTSSetParamTabe so that 11 is the last value written to either.
      edEt_conto.nMaxLen = 11
      ' The CType requires Properties to be a RepositoryItemTextEdit. Otherwise an
      ' InvalidCastException reaches the Catch, and everything from the next line down stays
      ' unconfigured.
      CType(edEt_conto.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 11
      edet_datdoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176673094514, "Data documento"), False)
      edEt_datapag.NTSSetParam(oMenu, oApp.Tr(Me, 129055176702629355, "Data decorrenza primo pagamento"), False)
      ' Contropartita uses VS__CONTI while the invoicing account uses VS__CONTO. These are two
      ' distinct lookups, so don't swap them.
      edEt_controp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176722319249, "Codice contropartita"), VS__CONTI)
      edEt_contfatt.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176743728102, "Conto fatturazione"), VS__CONTO)
      ckEt_autpag.NTSSetParam(oMenu, oApp.Tr(Me, 129055176789514919, "Aut. pag."), "S", "N")
      ' The production-unload reason, the warehouse reason and the transport reason above all
      ' share VS__CAUSTRA.
      edEt_causcap.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176808892275, "Causale scarico a produzione"), VS__CAUSTRA)
      edEt_causale.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176834520391, "Causale di magazzino"), VS__CAUSTRA)


      ckEt_arrivata.NTSSetParam(oMenu, oApp.Tr(Me, 133156802046832314, "Arrivata"), "S", "N")
      edEt_dtprevarr.NTSSetParam(oMenu, oApp.Tr(Me, 133156802437419468, "Data prevista arrivo"), True)
      ckEt_flscdb.NTSSetParam(oMenu, oApp.Tr(Me, 129055176917968037, "Sblocca castelletti"), "S", "N")
      ' Protocol, VAT register, journal registration, invoiced year and invoiced number take only
      ' the "0" format, without the nine-digit limits used elsewhere.
      edEt_numprot.NTSSetParam(oMenu, oApp.Tr(Me, 129055176945471381, "Numero protocollo"), "0")
      edEt_alfpro.NTSSetParam(oMenu, oApp.Tr(Me, 129945200901945543, "Serie protocollo"), CLN__STD.SerieMaxLen, True)
      edEt_nregiva.NTSSetParam(oMenu, oApp.Tr(Me, 129055176981569520, "Numereo registro IVA"), "0")
      edEt_datregef.NTSSetParam(oMenu, oApp.Tr(Me, 129055177006416291, "Data registrazione in prima nota"), True)
      edEt_numregef.NTSSetParam(oMenu, oApp.Tr(Me, 129055177027825144, "Numero registrazione in prima nota"), "0")
      ckEt_flcont.NTSSetParam(oMenu, oApp.Tr(Me, 129055177048765190, "Documento contabilizzato"), "S", "N")
      edEt_datfat.NTSSetParam(oMenu, oApp.Tr(Me, 129055177068923891, "Data documento fatturato"), True)
      edEt_annfat.NTSSetParam(oMenu, oApp.Tr(Me, 129055177089082592, "Anno documento fatturato"), "0")
      edEt_alffat.NTSSetParam(oMenu, oApp.Tr(Me, 129055177114398170, "Serie documento fatturato"), CLN__STD.SerieMaxLen, True)
      edEt_numfat.NTSSetParam(oMenu, oApp.Tr(Me, 129055177140338824, "Numero documento fatturato"), "0")
      ckEt_flfatt.NTSSetParam(oMenu, oApp.Tr(Me, 129055177164716788, "Documento fatturato"), "S", "N")
      edEt_codrsta.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055177194717478, "Codice regime statistico"), VS__CODRSTA)
      edEt_codport.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055177220655310, "Codice modalità di trasporto"), VS__MODTRASP, True)
      edEt_codntra.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055177240499314, "Natura transazione"), VS__NATURA_TRANSAZIONE)
      ckEt_flelvuo.NTSSetParam(oMenu, oApp.Tr(Me, 129055177273155982, "Generato storno stanziamento"), "S", "N")
      ckEt_fleleff.NTSSetParam(oMenu, oApp.Tr(Me, 129055177296750034, "Generata registrazione stanziamento"), "S", "N")

      ' The re-issued value totals take only their format, with no length or limits, unlike the
      ' document totals.
      edEt_totriemrfv.NTSSetParam(oMenu, oApp.Tr(Me, 129055177349406958, "Totale valore riemesso in valuta"), oApp.FormatImpVal)
      edEt_totriemrf.NTSSetParam(oMenu, oApp.Tr(Me, 129055177382844886, "Totale valore riemesso"), oApp.FormatImporti)
      ckEt_salriemrf.NTSSetParam(oMenu, oApp.Tr(Me, 129055177403470150, "Docum. completamente riemesso"), "S", "N")
      ckXx_przbol.NTSSetParam(oMenu, oApp.Tr(Me, 129055177423626658, "Stampa prezzi in bolla"), "S", "N")
      ' There are four deposit VAT codes, each with a currency total, a local total and a
      ' "settled" check box below, indexed 1 to 4.
      edEt_accodiva.NTSSetParamTabe(oMenu, oApp.Tr(Me, 131994673416800877, "Cod.IVA 1 acconto"), VS__ESENZION)
      edEt_accodiva2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 131994673840585095, "Cod.IVA 2 acconto"), VS__ESENZION)
      edEt_accodiva3.NTSSetParamTabe(oMenu, oApp.Tr(Me, 131994673855831029, "Cod.IVA 3 acconto"), VS__ESENZION)
      edEt_accodiva4.NTSSetParamTabe(oMenu, oApp.Tr(Me, 131994673874309706, "Cod.IVA 4 acconto"), VS__ESENZION)
      edEt_totaccevav.NTSSetParam(oMenu, oApp.Tr(Me, 129055177455502066, "Totale acconto evaso in valuta cod.iva 1"), oApp.FormatImpVal)
      edEt_totacceva.NTSSetParam(oMenu, oApp.Tr(Me, 129055177478783614, "Totale acconto evaso cod.iva 1"), oApp.FormatImporti)
      edEt_totaccevav2.NTSSetParam(oMenu, oApp.Tr(Me, 131994671480270019, "Totale acconto evaso in valuta cod.iva 2"), oApp.FormatImpVal)
      edEt_totacceva2.NTSSetParam(oMenu, oApp.Tr(Me, 131994671466427333, "Totale acconto evaso cod.iva 2"), oApp.FormatImporti)
      edEt_totaccevav3.NTSSetParam(oMenu, oApp.Tr(Me, 131994671450187487, "Totale acconto evaso in valuta cod.iva 3"), oApp.FormatImpVal)
      edEt_totacceva3.NTSSetParam(oMenu, oApp.Tr(Me, 131994671436355411, "Totale acconto evaso cod.iva 3"), oApp.FormatImporti)
      edEt_totaccevav4.NTSSetParam(oMenu, oApp.Tr(Me, 131994671414756503, "Totale acconto evaso in valuta cod.iva 4"), oApp.FormatImpVal)
      edEt_totacceva4.NTSSetParam(oMenu, oApp.Tr(Me, 131994671396827741, "Totale acconto evaso cod.iva 5"), oApp.FormatImporti)
      ckEt_salacceva.NTSSetParam(oMenu, oApp.Tr(Me, 129055177516752850, "Docum. d'acconto evaso cod.iva 1"), "S", "N")
      ckEt_salacceva2.NTSSetParam(oMenu, oApp.Tr(Me, 131994668464008461, "Docum. d'acconto evaso cod.iva 2"), "S", "N")
      ckEt_salacceva3.NTSSetParam(oMenu, oApp.Tr(Me, 131994668477999992, "Docum. d'acconto evaso cod.iva 3"), "S", "N")
      ckEt_salacceva4.NTSSetParam(oMenu, oApp.Tr(Me, 131994668497845828, "Docum. d'acconto evaso cod.iva 4"), "S", "N")
      ' The "00.00" format and the NTSCDec(24.59) ceiling hold the start time as one decimal, with
      ' hours before the point and minutes in the two digits after it. For example, 14.30 is
      ' accepted and 24.59 is the largest value.
      edEt_oriniz.NTSSetParam(oMenu, oApp.Tr(Me, 129055177539721894, "Ora inizio trasporto"), "00.00", 5, 0, NTSCDec(24.59))
      edEt_dtiniz.NTSSetParam(oMenu, oApp.Tr(Me, 129055177598785150, "Data inizio trasporto"), True)

      cbEt_vistato.NTSSetParam(oApp.Tr(Me, 129055177623629218, "Vistato"))
      edEt_idpick.NTSSetParam(oMenu, oApp.Tr(Me, 129055177647692026, "Id Picking"), "0")
      ' The shipment code has the full nine-digit limits, while the picking id just above it has
      ' the format only.
      edEt_codviag.NTSSetParam(oMenu, oApp.Tr(Me, 129055177647692025, "Codice spedizione"), "0", 9, 0, 999999999)
      cbEt_statussped.NTSSetParam(oApp.Tr(Me, 133607716637790967, "Status spedizione"))
      edEt_rinnid.NTSSetParam(oMenu, oApp.Tr(Me, 129055177672067338, "Id rinnovo contratto"), "0")
      edEt_codchia.NTSSetParam(oMenu, oApp.Tr(Me, 129055177695036382, "Codice chiamata"), "0")
      edEt_codattc.NTSSetParam(oMenu, oApp.Tr(Me, 129055177713161614, "Id attività eseguita"), "0")
      edEt_numcontr.NTSSetParam(oMenu, oApp.Tr(Me, 129055177741443226, "Numero contratto"), "0")
      edEt_coddivi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129270276426701015, "Divisione C/A"), VS__DIVISIONI)
      edEt_codcli.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129270276691652187, "Cliente C/A"), VS__CONTO)
      ' Intrastat correction month runs 0 to 12 and quarter 0 to 4 (length 1). The 0 lower limit
      ' admits zero in addition to the real periods.
      edEt_meserif.NTSSetParam(oMenu, oApp.Tr(Me, 129457950913233047, "Mese di riferimento intrastat da rettificare"), "0", 2, 0, 12)
      edEt_trimrif.NTSSetParam(oMenu, oApp.Tr(Me, 129457950913242812, "Trimestre di riferimento intrastat da rettificare"), "0", 1, 0, 4)
      edEt_annorif.NTSSetParam(oMenu, oApp.Tr(Me, 129457950913252578, "Anno di riferimento intrastat da rettificare"), "0", 4, 0, 2099)
      cbEt_intrarettif.NTSSetParam(oApp.Tr(Me, 129457950913272109, "Movimento di rettifica"))
      ' The intrastat payment country is a two-character text field. The next two editors are
      ' table-bound and, like the sub-commessa and family editors, are passed False as the extra
      ' argument.
      edEt_paepag.NTSSetParam(oMenu, oApp.Tr(Me, 129457950913281875, "Paese di pagamento intrastat servizi"), 2, False)
      edEt_codmodi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129457950913301406, "Modalità di incasso intrastat servizi"), VS__MODINC, False)
      edEt_coderog.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129457950913311172, "Modalità di erogazione intrastat servizi"), VS__MODERO, False)
      cbEt_intra.NTSSetParam(oApp.Tr(Me, 129457950913369765, "tipo movimento intrastat"))

      'Codice appalto/contratto
      edEt_codappa.NTSSetParam(oMenu, oApp.Tr(Me, 132313265178497614, "Codice appalto/contratto"), "0", 9, 0, 999999999)
      ' The appalto code is configured as a plain number, then given the ZOOMTABAPPA zoom by name,
      ' since it is not set up through NTSSetParamTabe.
      edEt_codappa.NTSSetParamZoom("ZOOMTABAPPA")

      ' Sezione acquisti agricoli
      ckEt_flusaacc.NTSSetParam(oMenu, oApp.Tr(Me, 133752798786543905, "Privilegia materiale accantonato"), "S", "N")

      ' Sezione cup e cig 
      edEt_cup.NTSSetParam(oMenu, oApp.Tr(Me, 130471173732093137, "Codice CUP"), 15, True)
      ' CUP and CIG are text fields limited to 15 characters, both passed True as the flag.
      edEt_cig.NTSSetParam(oMenu, oApp.Tr(Me, 130471174249952302, "Codice CIG"), 15, True)

      ' Sezione riferimenti documento contrattuale 
      edEt_riferimpa.NTSSetParam(oMenu, oApp.Tr(Me, 130471174273813753, "Riferimento ordine"), 20, True)
      edEt_datordpa.NTSSetParam(oMenu, oApp.Tr(Me, 132871503175505822, "Data ordine"), True)

      ' Tessera sanitaria
      edTm_dianno.NTSSetParam(oMenu, oApp.Tr(Me, 129457950913252579, "Anno dichiarazione"), "0", 4, 0, 2099)
      ' The health card section holds two declarations, each with a year (0 to 2099), a nine-digit
      ' number and an amount.
      edTm_dinumero.NTSSetParam(oMenu, oApp.Tr(Me, 129457950913252580, "Numero dichiarazione"), "0", 9, 0, 999999999)
      edTm_diimporto.NTSSetParam(oMenu, oApp.Tr(Me, 132724677421347509, "Importo dichiarazione"), oApp.FormatImporti)
      edTm_di2anno.NTSSetParam(oMenu, oApp.Tr(Me, 132724677382310223, "Anno seconda dichiarazione"), "0", 4, 0, 2099)
      edTm_di2numero.NTSSetParam(oMenu, oApp.Tr(Me, 132724677395432604, "Numero seconda dichiarazione"), "0", 9, 0, 999999999)
      edTm_di2importo.NTSSetParam(oMenu, oApp.Tr(Me, 132724677405837523, "Importo seconda dichiarazione"), oApp.FormatImporti)
      edTm_azzsco.NTSSetParam(oMenu, oApp.Tr(Me, 132211362265895997, "Numero azzeramento"), "0")
      edTm_regcasmatr.NTSSetParam(oMenu, oApp.Tr(Me, 132211362265905997, "Matricola Registratore di Cassa"), 50, True)
      ' Receipt and promotion times reuse the "00.00" hour.minute format but, unlike the transport
      ' start time, pass no upper limit.
      edTm_orascoX.NTSSetParam(oMenu, oApp.Tr(Me, 132211362266195984, "Ora stampa scontrino"), "00.00")
      edTm_datscoX.NTSSetParam(oMenu, oApp.Tr(Me, 132211362266205981, "Data stampa scontrino"), False)
      edTm_azzscoX.NTSSetParam(oMenu, oApp.Tr(Me, 132211362266255966, "Numero azzeramento"), "0")
      edTm_regcasmatrX.NTSSetParam(oMenu, oApp.Tr(Me, 132211362266265995, "Matricola Registratore di Cassa"), 50, True)
      edTm_numscoX.NTSSetParam(oMenu, oApp.Tr(Me, 132211362266275985, "Numero scontrino"), "0")

      ' Cash point, extended document number and the receipt register serials are text editors;
      ' their lengths are 0, 20 and 50.
      edTm_codrepc.NTSSetParam(oMenu, oApp.Tr(Me, 131085540701648845, "Punto cassa"), 0, True)
      edTm_numsco.NTSSetParam(oMenu, oApp.Tr(Me, 131085540701805118, "Numero scontrino"), "0")
      edTm_orasco.NTSSetParam(oMenu, oApp.Tr(Me, 131085540701961388, "Ora scontrino"), "00.00")
      edTm_orpromoGPV.NTSSetParam(oMenu, oApp.Tr(Me, 131085540702117662, "Ora promozione"), "00.00")
      edTm_progchiu.NTSSetParam(oMenu, oApp.Tr(Me, 131085540702273932, "Progressivo chiusura"), "0")
      edTm_codstab.NTSSetParam(oMenu, oApp.Tr(Me, 131085540702430206, "Negozio"), "0")
      edTm_codtesGPV.NTSSetParam(oMenu, oApp.Tr(Me, 131085540702586484, "Tessera"), "0")
      edTm_datpromoGPV.NTSSetParam(oMenu, oApp.Tr(Me, 131085540702742758, "Data promozioni"), True)
      edTm_datsco.NTSSetParam(oMenu, oApp.Tr(Me, 131085540702899027, "Data scontrino"), True)
      ckTm_scostp.NTSSetParam(oMenu, oApp.Tr(Me, 131085540703524110, "Scontrino stampato il"), "S", "N")
      edTm_datpromo.NTSSetParam(oMenu, oApp.Tr(Me, 131085540740873063, "Data promozioni"), True)
      edTm_orpromo.NTSSetParam(oMenu, oApp.Tr(Me, 131085540741498159, "Ora promozioni"), "00.00")
      ' Six contract editors take only the "0" format, in the same way as the store and card
      ' numbers.
      edTm_codtes.NTSSetParam(oMenu, oApp.Tr(Me, 131085540741029329, "Contratto 1"), "0")
      edTm_codtes2.NTSSetParam(oMenu, oApp.Tr(Me, 131085540742592047, "Contratto 2"), "0")
      edTm_codtes3.NTSSetParam(oMenu, oApp.Tr(Me, 131085540742748321, "Contratto 3"), "0")
      edTm_codtes4.NTSSetParam(oMenu, oApp.Tr(Me, 131085540742904590, "Contratto 4"), "0")
      edTm_codtes5.NTSSetParam(oMenu, oApp.Tr(Me, 131085540743060868, "Contratto 5"), "0")
      edTm_codtes6.NTSSetParam(oMenu, oApp.Tr(Me, 131085540743373408, "Contratto 6"), "0")
      ckEt_tsnocomun.NTSSetParam(oMenu, oApp.Tr(Me, 131230912248763080, "Opposizione alla comunicazione dati Tessera Sanitaria"), "S", "N")
      edTm_numdocex.NTSSetParam(oMenu, oApp.Tr(Me, 131230912248763999, "Numero documento esteso"), 20, True)

      cbEt_tipoprzstp.NTSSetParam(oApp.Tr(Me, 128738065950770001, "Tipo Stampa prezzo"))
      cbEt_przstp.NTSSetParam(oApp.Tr(Me, 128738065950770002, "Stampa prezzo"))

      ' lotteria scontrini
      edEt_lotteria.NTSSetParam(oMenu, oApp.Tr(Me, 132186496450517861, "Codice lotteria scontrini"), 20, True)

      ' unificazione DRM - ENASARCO - ALTRI PREVIDENZIALI
      edEt_codrtac.NTSSetParamTabe(oMenu, oApp.Tr(Me, 131822921139352664, "Tipo ass. riten. acconto"), VS__TIPORIT)
      ' The certification year follows the 0 to 2099 year rule. The compensation and withholding
      ' percentages use the discount format and ±100.
      edEt_annoc.NTSSetParam(oMenu, oApp.Tr(Me, 131822920895277620, "Anno compet. certificaz."), "0", 4, 0, 2099)
      edEt_percomp.NTSSetParam(oMenu, oApp.Tr(Me, 131822920536321365, "Percentuale compenso"), oApp.FormatSconti, 6, -100, 100)
      edEt_perrite.NTSSetParam(oMenu, oApp.Tr(Me, 131822920548245805, "Percentuale ritenuta"), oApp.FormatSconti, 6, -100, 100)
      ' The enasarco and pension-fund percentages use a fixed "0.000" format limited to 0 to 100,
      ' whereas the withholding percentages allow negatives.
      edEt_perenas.NTSSetParam(oMenu, oApp.Tr(Me, 131822922119027277, "Percentuale enasarco/altri previdenziali"), "0.000", 6, 0, 100)
      edEt_compens.NTSSetParam(oMenu, oApp.Tr(Me, 131822961694936796, "Compenso totale"), oApp.FormatImporti)
      edEt_baserit.NTSSetParam(oMenu, oApp.Tr(Me, 131822815807404127, "Ritenuta base"), oApp.FormatImporti)
      edEt_ritenut.NTSSetParam(oMenu, oApp.Tr(Me, 131822815821163085, "Ritenuta"), oApp.FormatImporti)
      edEt_altriprev.NTSSetParam(oMenu, oApp.Tr(Me, 131822815993879692, "Enasarco/altri previdenziali"), oApp.FormatImporti)
      ckEt_enasman.NTSSetParam(oMenu, oApp.Tr(Me, 131981680915617967, "Enasarco gestito manualmente"), "S", "N")

      ' cassa di previdenza
      edEt_percdp.NTSSetParam(oMenu, oApp.Tr(Me, 133359766017074223, "Percentuale cassa di previdenza"), "0.000", 6, 0, 100)
      edEt_basecdp.NTSSetParam(oMenu, oApp.Tr(Me, 133359767777358949, "Imponibile CDP"), oApp.FormatImporti)
      edEt_cdp.NTSSetParam(oMenu, oApp.Tr(Me, 133359767797511890, "Cassa di providenza"), oApp.FormatImporti)

      ' Campi intercompany
      cbEt_iystato.NTSSetParam(oApp.Tr(Me, 128230023230507584, "Stato del documento (x intercompany)"))
      ' The intercompany company code is a text field of 12 characters. The type editor below gets
      ' length 0 and False.
      edEt_iycodditt.NTSSetParam(oMenu, oApp.Tr(Me, 131139098170712308, "Ditta documento di origine/destinazione"), 12, False)
      edXx_iytipo.NTSSetParam(oMenu, oApp.Tr(Me, 131139098170712408, "Tipo documento di origine/destinazione"), 0, False)
      ' The intercompany year alone goes up to 9999 instead of 2099.
      edEt_iyanno.NTSSetParam(oMenu, oApp.Tr(Me, 128230023305314551, "Anno documento di origine/destinazione"), "0", 4, 0, 9999)
      edEt_iyserie.NTSSetParam(oMenu, oApp.Tr(Me, 128230023305470724, "Serie documento di origine/destinazione"), CLN__STD.SerieMaxLen, False)
      edEt_iynumero.NTSSetParam(oMenu, oApp.Tr(Me, 128230023305626897, "Numero documento di origine/destinazione"), "0", 9, 0, 999999999)

      ' The foreign standard rate follows the discount pattern: FormatSconti, length 6, -100 to
      ' 100.
      edEt_aliqest.NTSSetParam(oMenu, oApp.Tr(Me, 132699670089695429, "Aliquota estera ordinaria"), oApp.FormatSconti, 6, -100, 100)
      edEt_ydeanumdoc.NTSSetParam(oMenu, oApp.Tr(Me, 133772765417446433, "N ° documento Ydea"), "0")


      'griglia promozioni associate al documento
      grvPromo.NTSSetParam(oMenu, oApp.Tr(Me, 130596793633372742, "Promozioni"))
      ' Grid columns are configured with NTSSetParamNUM and NTSSetParamSTR, which take the same
      ' arguments as the editor calls minus the control kind. The contract and priority columns
      ' share the nine-digit limits.
      tb_codrepr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130596799814020605, "Promozione"), "0", 9, 0, 999999999)
      tb_desrepr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130596799814176876, "Descr. Promozione"), 0, True)
      xx_contratto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130596799814333130, "Contratto"), "0", 9, 0, 999999999)
      xx_prior.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130621647260883454, "Contratto"), "0", 9, 0, 999999999)
      ' The promotions grid reads its row colour from a backcolor_row column, and is then disabled
      ' with insert, update and delete all switched off, so the user can view promotions but not
      ' edit them.
      grvPromo.AddColumnBackColor("backcolor_row")
      grvPromo.Enabled = False
      grvPromo.NTSAllowDelete = False
      grvPromo.NTSAllowInsert = False
      grvPromo.NTSAllowUpdate = False


      ' Delivery and invoice notes, like the general notes field, are text editors given length 0.
      edTestoNotCons.NTSSetParam(oMenu, oApp.Tr(Me, 131032888685681348, "Note di consegna"), 0)
      edTestoNotFat.NTSSetParam(oMenu, oApp.Tr(Me, 131032888685681349, "Note di fattura"), 0)

      ' TIPO-ANNO-SERIE-NUMERO FATTURA PROFORMA
      cbEt_protipo.NTSSetParam(oApp.Tr(Me, 129055173884392805, "Tipo fattura proforma"))
      ' The proforma number block follows the usual year and nine-digit rules. Its series,
      ' however, uses length 0 and True instead of SerieMaxLen.
      edEt_proanno.NTSSetParam(oMenu, oApp.Tr(Me, 129055173884392806, "Anno fattura proforma"), "0", 4, 0, 2099)
      edEt_proserie.NTSSetParam(oMenu, oApp.Tr(Me, 129055173884392807, "Serie fattura proforma"), 0, True)
      edEt_pronum.NTSSetParam(oMenu, oApp.Tr(Me, 129055173884392808, "Numero fattura proforma"), "0", 9, 0, 999999999)

      ' Totale colli riempita in batch o in sincronizzazione al piede del picking
      edEt_totColliPicking.NTSSetParam(oMenu, "Totale colli picking", "0", 0, 0, 99999)
      edEt_totColliPicking.Enabled = False

      grvPromo.AddColumnBackColor("backcolor_row")
      grvPromo.Enabled = False
      grvPromo.NTSAllowDelete = False
      grvPromo.NTSAllowInsert = False
      grvPromo.NTSAllowUpdate = False

    Catch ex As System.Exception
      ' Any exception from the calls above ends up here and is passed to CLN__STD.GestErr with
      ' this form and an empty string. Execution then leaves the method, so the controls after the
      ' failing call keep their default state.
      CLN__STD.GestErr(ex, Me, "")
    End Try

  End Sub

End Class
