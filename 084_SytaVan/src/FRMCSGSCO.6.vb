' Sets up every control on a contract form that has a renewals grid and a detail-row grid. It does
' this once, inside one method. The method sets toolbar images and tooltips, then the header
' fields, then the renewals grid columns, then the detail grid columns, then the remaining header
' fields. Each control gets its label from oApp.Tr and, for most of them, a format, length, range
' or table code. All setup is bracketed by two InitControlsBeginEndInit calls, and an external
' script hook runs at the end. An error from the setup calls is passed to CLN__STD.GestError, so a
' failure stops the remaining setup without propagating out of the method.
Partial Public Class FRMCSGSCO
    Inherits FRM__CHIL

  ''' <summary>
  ''' Overridable, so a derived form can replace the whole setup. All control configuration happens
  ''' in this one pass, and the order of the calls below is the order in which the controls are
  ''' configured.
  ''' </summary>
  Overridable Sub InitControls()
    ' Opens the bracket with False before any control is touched. It is matched by the call with
    ' True after the outer Try, which still runs when the Catch below has handled an error.
    InitControlsBeginEndInit(Me, False)

    ' Any exception raised from here to the script call skips every remaining setup line and goes
    ' to the Catch at the end. Controls configured before the failure keep their settings.
    Try
      ' Inner guard only for the toolbar glyphs. If one assignment fails, the later glyph
      ' assignments in this block are skipped, but control setup continues at the tooltip line.
      Try
        ' Each glyph path is ChildImageDir followed by a backslash and a file name. For example, a
        ' directory value X gives X\new.gif.
        tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
        tlbDuplica.GlyphPath = oApp.ChildImageDir & "\duplica.gif"
        tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"

        tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
        tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
        tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
        tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"

        tlbRecordNuovo.GlyphPath = oApp.ChildImageDir & "\recnew.gif"
        tlbRecordSalva.GlyphPath = oApp.ChildImageDir & "\recagg.gif"
        tlbRecordCancella.GlyphPath = oApp.ChildImageDir & "\recdelete.gif"
        tlbRecordRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.gif"

        tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
        tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
        tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
        tlbWord.GlyphPath = oApp.ChildImageDir & "\word.gif"
        tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
        tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
      Catch ex As Exception
        'Non interrompe se ci sono errori nel caricamento delle immagini del toolbar
      End Try

      ' Runs after the glyph block whether or not that block failed, because its exception was
      ' caught and discarded.
      tlbMain.NTSSetToolTip()
      '================= CONTROLLI DELLA FINESTRA =====================

      edNnc_dtinibl.NTSSetParam(oMenu, oApp.Tr(Me, 129431272791362963, "Destinazione"), True)
      ' Header date fields all pass True as the third argument.
      edNnc_datdisd.NTSSetParam(oMenu, oApp.Tr(Me, 129431272791519603, "Data disdetta"), True)
      edNnc_dtmaxd.NTSSetParam(oMenu, oApp.Tr(Me, 129431272791676243, "Data massima per recesso"), True)
      edNnc_datascan.NTSSetParam(oMenu, oApp.Tr(Me, 129431272791832883, "Data scadenza finale"), True)
      edNnc_datadec1.NTSSetParam(oMenu, oApp.Tr(Me, 129431272791989523, "Data decorrenza nel primo periodo"), True)

      edNnc_datastip.NTSSetParam(oMenu, oApp.Tr(Me, 129431272792146163, "Data stipula"), True)

      ' Check boxes take the pair of strings stored for the two states. Most use "S"/"N".
      ckNnc_fatratei.NTSSetParam(oMenu, oApp.Tr(Me, 129431272792929363, "Fatturazione ratei nel primo periodo fino al 31/12"), "S", "N")
      ckNnc_assbloc.NTSSetParam(oMenu, oApp.Tr(Me, 129431272793399283, "Assistenza bloccata"), "S", "N")

      ' The width argument matches the number of digits in the upper bound: 3 for 999, and 9 for
      ' 999999999 below.
      edNnc_duranni.NTSSetParam(oMenu, oApp.Tr(Me, 129431272793712563, "Durata anni/periodo"), "0", 3, 0, 999)
      edNnc_opabit.NTSSetParam(oMenu, oApp.Tr(Me, 129431272797158643, "Tecnico abituale"), "0", 9, 0, 999999999)

      ' The Tabe variant takes a numeric table code after the label. The codes are passed as they
      ' stand.
      edNnc_contocontr.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129431272797315283, "Conto CA"), 12)
      edNnc_controp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129431272797471923, "Contropartita"), 127)
      edNnc_codiva.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129431272797628563, "Codice Iva"), 110)
      edNnc_codcena.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129431272797785203, "Centro"), 97)
      edNnc_commeca.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129431272797941843, "Commessa"), 10)

      ' Uses code 1, the same code the nnr_codart and nnr_cartcanas grid columns use, and adds a
      ' True flag the other Tabe header fields omit.
      edNnc_cartcanas.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129431272798098483, "Articolo canone"), 1, True)
      edNnc_newcontr.NTSSetParam(oMenu, oApp.Tr(Me, 129431272798255123, "ID nuovo contratto"), "0", 9, 0, 999999999)

      edNnc_ncontrpr.NTSSetParam(oMenu, oApp.Tr(Me, 129431272798411763, "ID contr. principale"), "0", 9, 0, 999999999)

      ' Unlike the other check boxes, this one maps its two states to "I" and "P".
      ckNnc_tipocon.NTSSetParam(oMenu, oApp.Tr(Me, 130475718661733645, "Contratto integrativo"), "I", "P")

      ' Combo boxes take only a label, with no oMenu argument.
      cbNnc_status.NTSSetParam(oApp.Tr(Me, 129431272798725043, "Status"))


      cbNnc_durata.NTSSetParam(oApp.Tr(Me, 129431272798881683, "Durata per. canone"))
      cbNnc_tpdetcan.NTSSetParam(oApp.Tr(Me, 129431272799038323, "Tipo deter. canone"))

      edNnc_codnntc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129431272799194963, "Tipo contratto"), 208)


      ' Points the destination field at the edNnc_conto control object itself, not at a value. The
      ' field is linked to that control even though edNnc_conto's own parameters are set a few
      ' lines later.
      edNnc_coddest.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129431272799508243, "Destinazione"), 8)
      'DestDiv di controllo
      edNnc_coddest.CliePerDestdiv = edNnc_conto


      edNnc_conto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129431272799821523, "Cliente/Fornitore"), 4)
      'gennaio 2006
      edNnc_opabit.NTSForzaVisZoom = True

      '==============================    RINNOVI   =========================
      grvRinnovi.NTSSetParam(oMenu, oApp.Tr(Me, 129434419114903969, "Rinnovi"))

      'RINNOVI
      xx_rinnid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434419115060758, "ID"), "0", 9, 0, 999999999)
      ' Grid columns use typed variants (NUM, DATA, STR, CHK and their Tabe forms) in place of the
      ' overloads used by the edit controls.
      nnr_datadec.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129434419115217547, "Dal"), True)
      nnr_datascad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129434419115374336, "Al"), True)

      ' With delete, update and insert all turned off, the renewals grid only displays rows.
      grvRinnovi.NTSAllowDelete = False
      grvRinnovi.NTSAllowUpdate = False
      grvRinnovi.NTSAllowInsert = False
      ' The grid is also disabled outright, on top of the three flags above.
      grvRinnovi.Enabled = False

      'New 12.08.2002
      edNnr_note.NTSSetParam(oMenu, oApp.Tr(Me, 129431272800448083, "Note"), 0)
      ' Free-text fields pass a maximum length: 255 here, and 0 for the note fields.
      edNnr_pathfile.NTSSetParam(oMenu, oApp.Tr(Me, 129431272801074643, "File doc associato"), 255)
      edNnr_codpaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129431272801544563, "Codice pagamento"), 215)

      '=======================SCHEDA 4======================
      edNnr_descanf.NTSSetParam(oMenu, oApp.Tr(Me, 129431272801857843, "Descrizione in fattura canone"), 255)

      cbNnr_periodfc.NTSSetParam(oApp.Tr(Me, 129431272802484403, "Periodo fatturazione canone"))
      edNnr_dtfcultf.NTSSetParam(oMenu, oApp.Tr(Me, 129431272802797683, "Data fine comp. ult. fattur. es."), True)
      ' Amount fields share oApp.FormatImporti, width 10 and the symmetric range -9999999999 to
      ' 9999999999, so negative amounts are accepted.
      edNnr_canonefat.NTSSetParam(oMenu, oApp.Tr(Me, 129431272803737523, "Canone del periodo già fatturato"), oApp.FormatImporti, 10, -9999999999, 9999999999)

      ckNnr_fatturato.NTSSetParam(oMenu, oApp.Tr(Me, 129431272803894163, "Fatturato canone del periodo in corso"), "S", "N")
      edNnr_canoneac.NTSSetParam(oMenu, oApp.Tr(Me, 129431272804364083, "Importo da fatturare"), oApp.FormatImporti, 10, -9999999999, 9999999999)
      edNnr_canonean.NTSSetParam(oMenu, oApp.Tr(Me, 129431272804520723, "Importo totale contratto"), oApp.FormatImporti, 10, -9999999999, 9999999999)
      edNnr_datascad.NTSSetParam(oMenu, oApp.Tr(Me, 129431272804990643, "Scadenza attuale"), True)
      edNnr_datadec.NTSSetParam(oMenu, oApp.Tr(Me, 129431272805147283, "Decorrenza attuale"), True)
      edNnr_vprovv2.NTSSetParam(oMenu, oApp.Tr(Me, 129431272805303923, "Valore provvigione"), oApp.FormatImporti, 10, -9999999999, 9999999999)
      edNnr_vprovv.NTSSetParam(oMenu, oApp.Tr(Me, 129431272805460563, "Valore provvigione"), oApp.FormatImporti, 10, -9999999999, 9999999999)
      ' Percentage fields use oApp.FormatSconti, width 6 and a range of 0 to 100.
      edNnr_provv2.NTSSetParam(oMenu, oApp.Tr(Me, 129431272805930483, "%"), oApp.FormatSconti, 6, 0, 100)
      edNnr_provv.NTSSetParam(oMenu, oApp.Tr(Me, 129431272806087123, "%"), oApp.FormatSconti, 6, 0, 100)
      cbNnr_tpdetcan.NTSSetParam(oApp.Tr(Me, 129431272807183603, "Tipo determinazione canoni"))
      cbNnr_statusp.NTSSetParam(oApp.Tr(Me, 129431272807340243, "Status periodo"))
      ' Both agent fields use table code 69.
      edNnr_codcage2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129431272807653523, "Agente 2"), 69)
      edNnr_codcage.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129431272807966803, "Agente"), 69)


      '--------------------CORPO -----------------

      '1
      grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 129434711442320838, "Corpo"))
      ' Detail grid columns start here. codditt is a 12-character string column that passes False.
      codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129434711442476780, "codditt"), 12, False)

      '3
      nnr_numcontr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711442632722, "N. contratto"), "0", 9, 0, 999999999)

      '4
      nnr_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711442788664, "Riga"), "0", 9, 0, 999999999)

      '5
      nnr_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129434711442944606, "Articolo"), 1, True)
      ' Description columns prefixed xx_ pass length 0 and True, like the other xx_ description
      ' columns below.
      xx_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129434718733077164, "Descrizione articolo"), 0, True)

      '5.1 Matricola
      nnr_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129434711443256490, "Matricola"), 30, False)

      '6 NEW
      nnr_descanf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129434711443412432, "Descr. in fattura canone"), 255, True)

      '7
      nnr_cartcanas.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129434711443568374, "Articolo canone"), 1, True)
      xx_cartcanas.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129434718733700932, "Descr. articolo canone"), 0, True)

      '11
      nnr_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711443880258, "Quantità"), "#,##0.00", 15)
      '9
      nnr_prezzoun.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711444036200, "Prz. unit. canone"), oApp.FormatPrzUn, 15)
      '10
      nnr_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711444192142, "Sconto 1"), "#,##0.00", 15)

      ' Discounts 2 to 6 share the "#,##0.00" format and width 15 used by discount 1.
      nnr_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711444348084, "Sconto 2"), "#,##0.00", 15)
      nnr_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711444504026, "Sconto 3"), "#,##0.00", 15)
      nnr_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711444659968, "Sconto 4"), "#,##0.00", 15)
      nnr_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711444815910, "Sconto 5"), "#,##0.00", 15)
      nnr_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711444971852, "Sconto 6"), "#,##0.00", 15)

      ' The grid amount columns use a fixed "#,##0.00" format, whereas the matching header fields
      ' use oApp.FormatImporti.
      nnr_canonean.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711445127794, "Importo Contratto"), "#,##0.00", 15)
      '13
      nnr_canone.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711445283736, "Importo da fatturare"), "#,##0.00", 15)


      '12  NEW da pet. delibera neg. 10/08/1996
      nnr_canonef.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711445439678, "Canone futuro"), "#,##0.00", 15)


      '14-15-16-17
      nnr_datiniz.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129434711445595620, "Data in. val."), True)
      nnr_datdisd.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129434711445751562, "Data fine"), True)
      nnr_fatturato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129434711445907504, "Fatturato"), "S", "N")

      ' Same format and width as the other grid amounts.
      nnr_canonefat.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711446063446, "Importo fatturato"), "#,##0.00", 15)

      '18
      nnr_codiva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129434711446219388, "Codice Iva"), 110)
      ' The Iva column uses code 110, the same code as the header field edNnc_codiva.
      xx_codiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129434718736351946, "Descr. Iva"), 0, True)


      '20
      nnr_controp.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129434711446531272, "Contropartita"), 127)
      ' The contropartita column uses code 127, matching the header field edNnc_controp.
      xx_controp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129434718736663830, "Descr. contropartita"), 0, True)


      '21
      nnr_contocontr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129434711446843156, "Conto CA"), 12)
      ' The conto CA column uses code 12, matching the header field edNnc_contocontr.
      xx_contocontr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129434718736975714, "Descr. conto CA"), 0, True)

      'Modifica 18/080

      nnr_provv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711447155040, "% provv. 1"), "#,##0.00", 15)
      ' The grid percentage columns use "#,##0.00" with no 0–100 range, unlike the header
      ' percentage fields.
      nnr_provv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711447310982, "% provv. 2"), "#,##0.00", 15)

      ' The provision value columns follow the same format and width as the percentage columns.
      nnr_vprovv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711447466924, "Valore provv. 1"), "#,##0.00", 15)
      nnr_vprovv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711447622866, "Valore provv. 2"), "#,##0.00", 15)


      ' The grid note column is the only STR column besides the xx_ descriptions that passes
      ' length 0 with True.
      nnr_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129434711447778808, "Note"), 0, True)
      ' Passes False, while every other date column in both grids passes True.
      nnr_ultagg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129434711447934750, "Ult. aggiornamento"), False)
      ' The operator name is limited to 20 characters and passes False.
      nnr_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129434711448090692, "Operatore"), 20, False)

      'Praticamente inutilizzato
      nnr_tiporiga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129434711448246634, "Tipo riga"), 1, False)

      '11.07.2005
      nnr_rinnid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711448402576, "Id rinnovo"), "0", 9, 0, 999999999)


      'LIVELLO AUMENTATO
      nnr_rigapadre.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711448558518, "Riga padre"), "0", 9, 0, 999999999)


      '*****************   03.12.2010 
      nnr_contsc1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711448714460, "Lim/cont. 1"), "#,##0.00", 15)

      ' Tier unit prices use a four-decimal format, "#,####0.0000". The limits use two decimals.
      nnr_przcont1_1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711448870402, "Prz.un.1(1°scagl)"), "#,####0.0000", 15)

      nnr_przcont2_1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711449026344, "Prz.un.1(2°scagl.)"), "#,####0.0000", 15)

      ' The limit plus two-price group repeats for tiers 2, 3 and 4, all with the same formats and
      ' width.
      nnr_contsc2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711449182286, "Lim/cont. 2"), "#,##0.00", 15)
      nnr_przcont1_2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711449338228, "Prz.un.2(1°scagl.)"), "#,####0.0000", 15)
      nnr_przcont2_2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711449494170, "Prz.un.2(2°scagl.)"), "#,####0.0000", 15)

      nnr_contsc3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711449650112, "Lim/cont. 3"), "#,##0.00", 15)
      nnr_przcont1_3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711449806054, "Prz.un.3(1°scagl.)"), "#,####0.0000", 15)
      nnr_przcont2_3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711449961996, "Prz.un.3(2°scagl.)"), "#,####0.0000", 15)

      nnr_contsc4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711450117938, "Lim/cont. 4"), "#,##0.00", 15)
      nnr_przcont1_4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711450273880, "Prz.un.4(1°scagl.)"), "#,####0.0000", 15)
      nnr_przcont2_4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711450429822, "Prz.un.4(2°scagl.)"), "#,####0.0000", 15)

      ' Uses the two-decimal format of the other amount columns.
      nnr_vriscat.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129434711450585764, "Riscatto"), "#,##0.00", 15)


      '************************   FINE 03.12.2010

      '*************************    FINE SCHEDA RINNOVI *****************************


      '============================================
      '==           FINE Controlli riga di dettaglio
      '============================================



      edNnc_note.NTSSetParam(oMenu, oApp.Tr(Me, 129431272809219923, "Note"), 0)
      ' Despite its name, this field is set up as a 5-digit numeric field labelled Codice CAB,
      ' with a range of 0 to 99999.
      edNnc_vprovv2.NTSSetParam(oMenu, oApp.Tr(Me, 129431272809689843, "Codice CAB"), "0", 5, 0, 99999)
      ' Likewise set up as a table field labelled Codice ABI, with code 48.
      edNnc_vprovv.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129431272809846483, "Codice ABI"), 48)
      'Modifica del 13 Gennaio 2011
      'FATE 370-374
      edNnc_cup.NTSSetParam(oMenu, oApp.Tr(Me, 130471173732093137, "Codice CUP"), 15, True)
      'FATE 370-374
      edNnc_cig.NTSSetParam(oMenu, oApp.Tr(Me, 130471174249952302, "Codice CIG"), 10, True)
      'FATE 370-374
      edNnc_riferimpa.NTSSetParam(oMenu, oApp.Tr(Me, 130471174273813753, "Riferimento ordine"), 100, True)

      'Settembre 2011
      edNnc_vprovv2.NTSForzaVisZoom = True

      '(4.10.2012): zoom anche sulla nnr_pathfile, così si vede anche che cosa è tenuto come documento associato
      edNnr_pathfile.NTSForzaVisZoom = True

      '02/09/2015
      nnr_matric.NTSForzaVisZoom = True
      '16/09/2015
      edNnc_ncontrpr.NTSForzaVisZoom = True


      'gennaio 2016
      edNnc_opabit.NTSForzaVisZoom = True

      ' Runs last inside the Try, after every control above is configured. An exception from the
      ' script goes to the same Catch.
      NTSScriptExec("InitControls", Me, Nothing)

    Catch ex As Exception
      ' The exception, the form and oApp's error settings are passed to GestError. InitControls
      ' itself does not rethrow.
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

    ' Closes the bracket opened at the start. It sits outside the Try, so it runs after both
    ' successful and failed setup.
    InitControlsBeginEndInit(Me, True)

  End Sub


End Class
