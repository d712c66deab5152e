' Sets up every control on the form before it is used: it loads the button images, builds one
' in-memory table of document-type codes, and configures the columns of four grids (headers, rows,
' advance payments and comande), the option buttons and the barcode field. The three document-type
' combo columns share that one table, so they all offer the same codes. The per-size quantity
' columns of the rows grid are configured in a loop that builds each column name from a base name
' plus a suffix supplied by oCleGsre. All work sits between a pair of InitControlsBeginEndInit
' calls, first with False and then with True. Any failure in the main block is passed to
' GestError, and the closing call still runs.
Partial Public Class FRMREIMPE
  Inherits FRM__CHIL

  ''' <summary>
  ''' Runs each configuration step in a fixed order: images, the code table, the four grids, the
  ''' options, the edit permissions and finally the script hook. The hook comes last so that a
  ''' script sees, and can change, the finished defaults.
  ''' </summary>
  Public Overridable Sub InitControls()
    ' One table feeds td_tipork, mo_tipork and tm_tipork. A row added or removed here therefore
    ' changes all three combos together.
    Dim TmpTbl As New DataTable
    ' Paired with the call that passes True at the end of the method. That closing call sits after
    ' the outer Try, so it runs whether or not setup fails.
    Me.InitControlsBeginEndInit(Me, False)
    Try
      ' Image failures are swallowed by this inner Try, so a missing or unreadable file cannot
      ' stop the grid setup that follows.
      Try
        ' Each path is ChildImageDir followed by a backslash and a file name. Image.FromFile
        ' throws on a missing file, and the first throw skips the rest of this block. For example,
        ' if rubber.gif is missing, the OK and exit buttons get no new image either.
        cmdAcquisisci.Image = Image.FromFile(oApp.ChildImageDir & "\barcode.gif")
        cmdCancella.Image = Image.FromFile(oApp.ChildImageDir & "\rubber.gif")
        cmdOk.Image = Image.FromFile(oApp.ChildImageDir & "\ordini.gif")
        cmdEsci.Image = Image.FromFile(oApp.ChildImageDir & "\exit.gif")
      Catch ex As Exception
      End Try
      ' The column names "cod" and "val" are passed by name to every NTSSetParamCMB call below.
      ' Renaming a column here means changing those calls too.
      TmpTbl.Columns.Add("cod", GetType(String))
      TmpTbl.Columns.Add("val", GetType(String))
      TmpTbl.Rows.Add(New Object() {"A", "Fattura immediata emessa"})
      TmpTbl.Rows.Add(New Object() {"B", "DDT emesso"})
      TmpTbl.Rows.Add(New Object() {"C", "Corrispettivo"})
      TmpTbl.Rows.Add(New Object() {"F", "Ricevuta fiscale emessa"})
      TmpTbl.Rows.Add(New Object() {"N", "Nota di accredito emessa"})
      TmpTbl.Rows.Add(New Object() {"Q", "Preventivo"})
      TmpTbl.Rows.Add(New Object() {"R", "Impegno cliente"})
      TmpTbl.Rows.Add(New Object() {"S", "Fattura ricevuta fiscale emessa"})
      TmpTbl.Rows.Add(New Object() {"Z", "Bolla di movimentazione interna"})
      ' The code for this row is a single space, not an empty string. Any stored value must match
      ' that exact character to select this entry.
      TmpTbl.Rows.Add(New Object() {" ", "Comanda"})

      ' Header grid setup starts here. Most numeric fields use format "0", a length, and a minimum
      ' and maximum that fit that length. For example, length 9 allows 0 to 999999999 and length 4
      ' allows 0 to 9999.
      grvTesta.NTSSetParam(oMenu, oApp.Tr(Me, 129422410035292231, "Griglia"))

      ' Each xx_ description column follows the code column it describes, mirroring the pairs in
      ' the other grids.
      td_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129422410035448407, "Cliente"), "0", 9, 0, 999999999)
      xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129422410035604583, "Des. cliente"), 0, True)
      td_datord.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129422410035760759, "Data"), True)
      td_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129422410035916935, "Operatore"), 12, True)
      td_codrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129422410036073111, "Postazione"), 12, True)
      xx_codrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129422410036229287, "Des. postazione"), 0, True)
      ' The combo is bound to TmpTbl. It shows whatever rows that table holds when this call runs.
      td_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129422410036385463, "Tipo"), TmpTbl, "val", "cod")
      td_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129422410036541639, "Anno"), "0", 4, 0, 9999)
      ' Every series column on the form takes its length from SerieMaxLen. That keeps the header,
      ' row and advance grids consistent if the limit changes.
      td_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129422410036697815, "Serie"), SerieMaxLen, True)
      td_numord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129422411661311208, "Numero"), "0", 9, 0, 999999999)
      xx_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129460500580937500, "Seleziona"), "S", "N")
      ' Totals use a grouped two-decimal format with length 15 and pass no minimum or maximum,
      ' unlike the code fields.
      td_totdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460500582656250, "Tot. ordine"), "#,##0.00", 15)
      td_datcons.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460500582812500, "Data cons."), True)
      td_coddest.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460500582968750, "Cod. destinaz."), "0", 9, 0, 999999999)
      xx_coddest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460500583125000, "Descr. destinaz."), 0, True)
      td_confermato.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460500583281250, "Confermato"), 0, True)
      td_rilasciato.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460500583437500, "Rilasciato"), 0, True)
      td_aperto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460500583593750, "Aperto"), 0, True)
      td_sospeso.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460500583750000, "Sospeso"), 0, True)
      td_annotco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460500583906250, "Anno TC"), "0", 4, 0, 9999)
      td_codstag.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460500584062500, "Stagione"), "0", 4, 0, 9999)
      xx_codstag.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460500584218750, "Descr. stagione"), 0, True)
      td_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460500584375000, "Serie P."), SerieMaxLen, True)
      td_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460500584531250, "Num. P."), "0", 9, 0, 999999999)
      td_riferim.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460500584687500, "Riferimenti"), 0, True)
      td_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460500584843750, "Anno P."), "0", 4, 0, 9999)
      td_datpar.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460500585000000, "Data P."), True)
      td_commeca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460500585156250, "Commessa"), "0", 9, 0, 999999999)
      xx_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460500585312500, "Descr. commessa"), 0, True)
      td_tipobf.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460500585468750, "Tipo BF"), "0", 4, 0, 9999)
      xx_tipobf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460500585625000, "Descr. tipo BF"), 0, True)
      td_magaz2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460500585781250, "Magaz. 2"), "0", 4, 0, 9999)
      xx_magaz2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460500585937500, "Descr. magaz. 2"), 0, True)
      td_magaz.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460500586093750, "Magazzino"), "0", 4, 0, 9999)
      xx_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460500586250000, "Descr. magazzino"), 0, True)
      td_magimp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460500586406250, "Magaz. impegni"), "0", 4, 0, 9999)
      xx_magimp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460500586562500, "Descr. magaz. imp."), 0, True)
      xx_numcom.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129464595140008877, "Comanda"), "0", 9, 0, 999999999)
      td_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129598542595781250, "Note"), 0, True)
      td_scorpo.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129773057228849134, "Scorporo"), "S", "N")

      ' The extra colour column for the selection cell is registered only when IsBis() returns
      ' True. The row colour column below is registered in every case.
      If IsBis() Then
        grvTesta.AddColumnBackColor("backcolor_xx_sel")
      End If
      grvTesta.AddColumnBackColor("backcolor_row")


      ' Rows grid setup. Lookup columns use the Tabe variants, which take a numeric argument
      ' instead of a format and range.
      grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 128230023157574793, "Griglia righe d'ordine"))
      xx_seleziona.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129463751808172445, "Seleziona"), "S", "N")
      xx_contor.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129463751825516195, "Conto"), 3)
      mo_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129463751832703695, "Articolo"), 1, True)
      mo_magaz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129463751840203695, "Magazzino"), 200)
      mo_fase.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129463751847547445, "Fase"), 2)
      ' Links the phase column to the article column configured two lines above, so both belong to
      ' the same grid row.
      mo_fase.ArtiPerFase = mo_codart
      mo_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129463751855359945, "tipo ord."), TmpTbl, "val", "cod")
      mo_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463751862391195, "Anno ord."), "0", 4, 0, 9999)
      mo_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463751872234945, "Serie ord."), SerieMaxLen, True)
      mo_numord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463751880984945, "Num. ord."), "0", 9, 0, 999999999)
      mo_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463751889734945, "Riga ord."), "0", 9, 0, 999999999)
      xx_datord.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129463751897234945, "Data ord."), True)
      mo_datcons.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129463751904422445, "Data cons."), True)
      ' Every quantity column takes its format from oCleGsre.FormatQta(). Changing that format
      ' changes the displayed precision in all of them at once.
      mo_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463751912703695, "Qta ordin."), oCleGsre.FormatQta(), 15)
      mo_quapre.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463751920672445, "Qta pren."), oCleGsre.FormatQta(), 15)
      mo_quaeva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463751928172445, "Qta evasa"), oCleGsre.FormatQta(), 15)
      ' Only the to-be-fulfilled quantity gets an explicit range of 0 to 999999999999999. Its
      ' per-size copies in the loop below get the same range.
      xx_quadaeva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463751935203695, "Qta da evadere"), oCleGsre.FormatQta(), 15, 0, 999999999999999D)
      ' This check column stores "S" when ticked and "C" when not, unlike the S/N pairs used
      ' elsewhere.
      xx_flevasdaeva.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129463751943328695, "Evaso C/S"), "S", "C")
      xx_qtares.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463751956141195, "Qta resid."), oCleGsre.FormatQta(), 15)
      mo_valore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463751962703695, "Valore resid."), oCleGsre.FormatQta(), 15)
      xx_desconto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463751969266195, "Descr. Conto"), 0, True)
      mo_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463751976453695, "Descr. Articolo"), 0, True)
      xx_magazr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463751982703695, "Descr. magazzino"), 0, True)
      xx_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463751988641195, "Anno P."), "0", 4, 0, 9999)
      xx_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463751999891195, "Serie P."), SerieMaxLen, True)
      xx_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463752006922445, "Num. P."), "0", 9, 0, 999999999)
      xx_riferim.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463752014734945, "Riferimenti"), 0, True)
      mo_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463752021766195, "Note riga"), 0, True)
      ' Price and discount formats come from oApp. Discounts use length 6 and prices use length
      ' 15.
      mo_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463752030203695, "Prezzo unitario"), oApp.FormatPrzUn, 15)
      mo_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463752038328695, "Sc. 1"), oApp.FormatSconti, 6)
      mo_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463752071141195, "Sc. 2"), oApp.FormatSconti, 6)
      mo_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463752063016195, "Sc. 3"), oApp.FormatSconti, 6)
      mo_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463752055047445, "Sc. 4"), oApp.FormatSconti, 6)
      mo_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463752092078695, "Sc. 5"), oApp.FormatSconti, 6)
      mo_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463752105047445, "Sc. 6"), oApp.FormatSconti, 6)
      xx_prezzonetto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463752113797445, "Prezzo netto"), oApp.FormatPrzUn, 15)
      mo_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129463752121922445, "Commessa"), 10)
      mo_subcommeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463752136297445, "S. comm."), 0, True)
      xx_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463752128953695, "Descr. commessa"), 0, True)
      xx_articopadre.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129463752142547445, "Articolo padre"), 1, True)
      xx_desarticopadre.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463752156609945, "Descr. articolo padre"), 0, True)
      xx_agente.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129463752148641195, "Agente"), 69)
      xx_desagente.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463752167547445, "Descr. agente"), 0, True)
      xx_codappr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129463752177703695, "Approvvig."), 57)
      xx_desappr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463752191766195, "Descr. approvvig."), 0, True)
      mo_desint.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463752197703695, "Descr. interna art"), 0, True)
      xx_codalt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129463752207703695, "Cod. alternativo articolo"), 0, True)
      xx_commecar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129464595115788577, "Descr. commessa"), 0, True)
      xx_comanda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129464595117194917, "Comanda"), "0", 9, 0, 999999999)
      xx_scorpo.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129773059140012166, "Scorporo"), "S", "N")
      grvRighe.AddColumnBackColor("backcolor_xx_seleziona")

      ' Advance-payment grid setup. It reuses the header grid's numeric patterns and the shared
      ' document-type table.
      grvAcc.NTSSetParam(oMenu, oApp.Tr(Me, 129628964220098740, "Acconti"))
      xxa_seleziona.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129628964220254878, "Seleziona"), "S", "N")
      tm_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129628964220411016, "Tipo"), TmpTbl, "val", "cod")
      tm_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964220567154, "Anno"), "0", 4, 0, 9999)
      tm_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129628964220723292, "Serie"), SerieMaxLen, True)
      tm_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964220879430, "Numero"), "0", 9, 0, 999999999)
      tm_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129628964221035568, "Data doc."), True)
      tm_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964221191706, "Conto"), "0", 9, 0, 999999999)
      xxa_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129628964221347844, "Descr. Conto"), 0, True)
      tm_totdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964221503982, "Totale documento"), "#,##0.00", 15)
      tm_totacceva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964221660120, "Acconto evaso"), "#,##0.00", 15)
      tm_totaccevav.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964221816258, "Acconto evaso val"), "#,##0.00", 15)
      xxa_accresiduo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964221972396, "Residuo"), "#,##0.00", 15)
      tm_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964222128534, "Anno P."), "0", 4, 0, 9999)
      tm_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129628964222284672, "Serie P."), SerieMaxLen, True)
      tm_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964222440810, "Num. P."), "0", 9, 0, 999999999)
      tm_datpar.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129628964222596948, "Data P."), True)
      tm_riferim.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129628964222753086, "Riferimenti"), 0, True)
      tm_commeca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964222909224, "Commessa"), "0", 9, 0, 999999999)
      xxa_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129628964223065362, "Descr. commessa"), 0, True)
      tm_tipobf.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964223221500, "Tipo BF"), "0", 4, 0, 9999)
      xxa_tipobf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129628964223377638, "Descr. tipo BF"), 0, True)
      tm_magaz.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964223533776, "Magazzino"), "0", 4, 0, 9999)
      xxa_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129628964223689914, "Descr. magazzino"), 0, True)
      tm_magaz2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964223846052, "Magaz. 2"), "0", 4, 0, 9999)
      xxa_magaz2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129628964224002190, "Descr. magaz. 2"), 0, True)
      tm_magimp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964224158328, "Magaz. impegni"), "0", 4, 0, 9999)
      xxa_magimp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129628964224314466, "Descr. magaz. imp."), 0, True)
      tm_coddest.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964224470604, "Cod. destinaz."), "0", 9, 0, 999999999)
      tm_codpaga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964224626742, "Cod. pagamento"), "0", 4, 0, 9999)
      xxa_codpaga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129628964224782880, "Descr. pagamento"), 0)
      xxa_coddest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129628964224939018, "Descr. destinaz."), 0, True)
      tm_vistato.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129628964225095156, "Confermato"), 0, True)
      tm_annotco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964225251294, "Anno TC"), "0", 4, 0, 9999)
      tm_codstag.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129628964225407432, "Stagione"), "0", 4, 0, 9999)
      xxa_codstag.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129628964225563570, "Descr. stagione"), 0, True)

      ' Each option button gets its own one-letter value: "A" here, then "R", "T" and "C" below.
      opAcconti.NTSSetParam(oMenu, oApp.Tr(Me, 129628964268033106, "Acconti"), "A")

      ' Loops over the 24 size positions. For each value of c, it looks up four rows-grid columns
      ' named by appending oCleGsre.strSuffisso00(c) to the base name, such as "mo_quant" and
      ' "mo_quaeva". The same suffix is added to each translated label. If a column with the built
      ' name does not exist, the cast dereferences Nothing. The outer Catch then takes over, and
      ' every later step is skipped, including the comande grid, the option buttons and the edit
      ' permissions.
      For c As Integer = 1 To 24
        CType(grvRighe.Columns("mo_quant" & oCleGsre.strSuffisso00(c)), NTSGridColumn).NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463752216922445, "Q.O.") & _
          oCleGsre.strSuffisso00(c), oCleGsre.FormatQta(), 15)
        CType(grvRighe.Columns("mo_quaeva" & oCleGsre.strSuffisso00(c)), NTSGridColumn).NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463752223797445, "Q.E.") & _
          oCleGsre.strSuffisso00(c), oCleGsre.FormatQta(), 15)
        CType(grvRighe.Columns("mo_quapre" & oCleGsre.strSuffisso00(c)), NTSGridColumn).NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463752230359945, "Q.P.") & _
          oCleGsre.strSuffisso00(c), oCleGsre.FormatQta(), 15)
        CType(grvRighe.Columns("xx_quadaeva" & oCleGsre.strSuffisso00(c)), NTSGridColumn).NTSSetParamNUM(oMenu, oApp.Tr(Me, 129463752238328695, "Q.D.") & _
          oCleGsre.strSuffisso00(c), oCleGsre.FormatQta(), 15, 0, 999999999999999D)
      Next


      'GRIGLIA COMANDE
      grvComm.NTSSetParam(oMenu, oApp.Tr(Me, 130794399123518410, "Comande"))
      ' Comande grid setup. It follows the same pattern of a selection check column plus code and
      ' description pairs.
      xxt_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130794399123674635, "Seleziona"), "S", "N")
      tc_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130794399123830867, "Cliente"), "0", 9, 0, 999999999)
      xxt_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130794399123987112, "Descr. Cliente"), 0, True)
      tc_datcom.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130794399124143357, "Data comanda"), True)
      tc_codrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130794399124299614, "Punto cassa"), 0, True)
      tc_numcom.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130794399124455843, "Numero Comanda"), "0", 9, 0, 999999999)
      tc_andescr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130794399124612100, "Descrizione 1"), 0, True)
      tc_andescr2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130794399124768357, "Descrizione 2"), 0, True)

      ' Values "R" and "T" identify the rows and headers choices. "A" and "C" identify the advance
      ' and comande choices.
      opRighe.NTSSetParam(oMenu, oApp.Tr(Me, 129460500588750000, "Righe degli impegni cliente"), "R")
      opTestate.NTSSetParam(oMenu, oApp.Tr(Me, 129460500588906250, "Testate degli impegni\preventivi"), "T")

      ' The barcode field is configured with 0 as its third argument, the same value passed as the
      ' length for the description columns.
      edBarcode.NTSSetParam(oMenu, oApp.Tr(Me, 129598542610937500, "Barcode"), 0)


      opComande.NTSSetParam(oMenu, oApp.Tr(Me, 130794399184565879, "Comande"), "C")


      ' Insert and delete are turned off on all four grids. Users can only change existing rows,
      ' such as the selection check columns.
      grvRighe.NTSAllowDelete = False
      grvRighe.NTSAllowInsert = False
      grvTesta.NTSAllowDelete = False
      grvTesta.NTSAllowInsert = False
      grvAcc.NTSAllowDelete = False
      grvAcc.NTSAllowInsert = False
      grvComm.NTSAllowDelete = False
      grvComm.NTSAllowInsert = False

      ' Runs the script hook for "InitControls" with the form as its argument, after every default
      ' above has been applied.
      NTSScriptExec("InitControls", Me, Nothing)
    Catch ex As Exception
      ' Failures in any step after the image block end up here, including a per-size column that
      ' cannot be found. GestError receives the exception, the form and the error-log settings
      ' from oApp.
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
    ' Closes the pair opened at the start of the method. It is reached even when the outer Try
    ' failed part way through.
    Me.InitControlsBeginEndInit(Me, True)
  End Sub

End Class
