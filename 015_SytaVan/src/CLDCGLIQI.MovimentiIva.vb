Imports SytaVan.CLN__STD

''' <summary>
''' Members of the VAT settlement data class that CLECGLIQI (223) calls: the
''' reads of the VAT movements (moviva, through the activity's registers in tabduri), the
''' settlement rows (liqiva) and the postings of the run (prinot/moviva marked BSCGLIQI).
''' </summary>
Partial Public Class CLDCGLIQI

  ' The VAT movements of one activity and year: moviva joined to the registers (tabduri).
  Private Const MOVATT As String = " FROM moviva INNER JOIN tabduri ON moviva.codditt = tabduri.codditt" &
    " AND moviva.mi_tregiva = tabduri.tb_utipreg AND moviva.mi_nregiva = tabduri.tb_unumreg"

  Private Function Dati(ByVal strSQL As String, ByVal ParamArray valori() As Object) As DataTable
    Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, valori)
  End Function

  Private Function Esegui(ByVal strSQL As String, ByVal ParamArray valori() As Object) As Integer
    Return ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, valori)
  End Function

  ''' <summary>The movements registered in the period (mi_datreg3), with their VAT code and causale, in order.</summary>
  Public Overridable Function GetDATIFromMovivaQ3(ByVal strDitta As String, ByVal strDataregini As String, ByVal strDataregfin As String,
                                                  ByVal strPnint As String, ByVal nLcodatti As Integer, ByVal nAnno As Integer,
                                                  ByVal bIvaedintegr As Boolean, ByRef dttTmp As DataTable, ByVal bIvaDiCassa As Boolean) As Boolean
    ' The cash-basis rows ('O', 'P') count only when the activity settles on a cash basis, the
    ' deferred ones ('P' of paid invoices) only when deferred VAT is kept.
    Dim strTipi As String = ""
    If Not bIvaDiCassa Then strTipi &= " AND mi_tipoivaed <> 'O'"
    If Not bIvaDiCassa And Not bIvaedintegr Then strTipi &= " AND mi_tipoivaed <> 'P'"
    dttTmp = Dati("SELECT moviva.*, tabciva.tb_codciva, tabciva.tb_desciva, tabciva.tb_tipiva, tabciva.tb_aliq, tabciva.tb_inded," &
                  " tabciva.tb_codagr, tabciva.tb_art73t, tabciva.tb_nocalcint, tabcauc.tb_tipmov" &
                  MOVATT & " LEFT JOIN tabciva ON moviva.mi_codiva = tabciva.tb_codciva" &
                  " LEFT JOIN tabcauc ON moviva.mi_causale = tabcauc.tb_codcauc" &
                  " WHERE moviva.codditt = @p0 AND tabduri.tb_anno = @p1 AND tabduri.tb_ucodatti = @p2" &
                  " AND mi_datreg3 >= @p3 AND mi_datreg3 <= @p4 AND COALESCE(mi_integr, 'N') = @p5" & strTipi & EscludiRegIvaVendite() &
                  " ORDER BY mi_datreg, mi_numreg, mi_riga",
                  strDitta, nAnno, nLcodatti, NTSCDate(strDataregini), NTSCDate(strDataregfin), IIf(strPnint = "", "N", strPnint))
    Return dttTmp.Rows.Count > 0
  End Function

  ''' <summary>Writes the amounts of one settlement row (one VAT code) back to liqiva; gives the rows changed.</summary>
  Public Overridable Function UpdateLIQIVAQ2(ByVal dtrLiqiva As DataRow) As Integer
    Return Esegui("UPDATE liqiva SET li_imponac = @p0, li_imposac = @p1, li_imponve = @p2, li_imposve = @p3, li_imponco = @p4," &
                  " li_imposco = @p5, li_imponacind = @p6, li_imposacind = @p7" &
                  " WHERE codditt = @p8 AND instid = @p9 AND li_codatti = @p10 AND li_codiva = @p11",
                  NTSCDec(dtrLiqiva!li_imponac), NTSCDec(dtrLiqiva!li_imposac), NTSCDec(dtrLiqiva!li_imponve), NTSCDec(dtrLiqiva!li_imposve),
                  NTSCDec(dtrLiqiva!li_imponco), NTSCDec(dtrLiqiva!li_imposco), NTSCDec(dtrLiqiva!li_imponacind), NTSCDec(dtrLiqiva!li_imposacind),
                  NTSCStr(dtrLiqiva!codditt), NTSCInt(dtrLiqiva!instid), NTSCInt(dtrLiqiva!li_codatti), NTSCInt(dtrLiqiva!li_codiva))
  End Function

  ''' <summary>Adds one deferred-VAT row (ttincsosp: ti_codiva, ti_tregiva, ti_imponib, ti_imposta) to its liqiva row; 0 when there is none.</summary>
  Public Overridable Function UpdateLIQIVAQ1(ByVal strDitta As String, ByVal lIILiqiva As Integer, ByVal nLcodatti As Integer, ByVal dtrP As DataRow) As Integer
    Dim strCol As String = IIf(NTSCStr(dtrP!ti_tregiva) = "V", "ve", "ac").ToString
    Return Esegui("UPDATE liqiva SET li_impon" & strCol & " = li_impon" & strCol & " + @p0, li_impos" & strCol & " = li_impos" & strCol & " + @p1" &
                  " WHERE codditt = @p2 AND instid = @p3 AND li_codatti = @p4 AND li_codiva = @p5",
                  NTSCDec(dtrP!ti_imponib), NTSCDec(dtrP!ti_imposta), strDitta, lIILiqiva, nLcodatti, NTSCInt(dtrP!ti_codiva))
  End Function

  ''' <summary>Adds the ventilated takings of one VAT code (sommaimpon, sommaimpos of tt_codiva) to its liqiva row; 0 when there is none.</summary>
  Public Overridable Function UpdateLIQIVAQ4(ByVal strDitta As String, ByVal lIILiqiva As Integer, ByVal nLcodatti As Integer, ByVal dtrP As DataRow) As Integer
    Return Esegui("UPDATE liqiva SET li_imponco = li_imponco + @p0, li_imposco = li_imposco + @p1" &
                  " WHERE codditt = @p2 AND instid = @p3 AND li_codatti = @p4 AND li_codiva = @p5",
                  NTSCDec(dtrP!sommaimpon), NTSCDec(dtrP!sommaimpos), strDitta, lIILiqiva, nLcodatti, NTSCInt(dtrP!tt_codiva))
  End Function

  Public Overridable Function InsertIntoLIQIVAQ4(ByVal strDitta As String, ByVal lIILiqiva As Integer, ByVal nLcodatti As Integer, ByVal dtrP As DataRow) As Boolean
    Esegui("INSERT INTO liqiva (codditt, instid, li_codatti, li_codiva, li_desiva, li_aliq, li_imponac, li_imposac, li_imponve, li_imposve," &
           " li_imponco, li_imposco, li_imponacind, li_imposacind) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 0, 0, 0, 0, @p6, @p7, 0, 0)",
           strDitta, lIILiqiva, nLcodatti, NTSCInt(dtrP!tt_codiva), NTSCStr(dtrP!tt_desiva), NTSCDec(dtrP!tt_aliq),
           NTSCDec(dtrP!sommaimpon), NTSCDec(dtrP!sommaimpos))
    Return True
  End Function

  ''' <summary>Purchases for resale of the year up to strDataRegFin, by VAT code, with the code the takings are ventilated on (tb_mvcodiva).</summary>
  Public Overridable Function GetDATIFromMovivaQ4(ByVal strDitta As String, ByVal nLcodatti As Integer, ByVal nAnno As Integer, ByVal strDataRegFin As String,
                                                  ByVal strPnint As String, ByRef dttTmp As DataTable) As Boolean
    dttTmp = Dati("SELECT mi_codiva, MAX(c.tb_desciva) AS tb_desciva, MAX(c.tb_aliq) AS tb_aliq, MAX(COALESCE(c.tb_mvcodiva, 0)) AS tb_mvcodiva," &
                  " MAX(n.tb_aliq) AS aliqN, MAX(n.tb_desciva) AS desN, SUM(mi_imponib) AS IMPONIB, SUM(mi_importo) AS Iva" &
                  MOVATT & " INNER JOIN tabciva c ON moviva.mi_codiva = c.tb_codciva LEFT JOIN tabciva n ON c.tb_mvcodiva = n.tb_codciva" &
                  " WHERE moviva.codditt = @p0 AND tabduri.tb_anno = @p1 AND tabduri.tb_ucodatti = @p2 AND mi_tregiva = 'A'" &
                  " AND mi_rivend = 'S' AND mi_datreg3 >= @p3 AND mi_datreg3 <= @p4 AND COALESCE(mi_integr, 'N') = @p5" &
                  " GROUP BY mi_codiva ORDER BY mi_codiva",
                  strDitta, nAnno, nLcodatti, New Date(nAnno, 1, 1), NTSCDate(strDataRegFin), IIf(strPnint = "", "N", strPnint))
    Return dttTmp.Rows.Count > 0
  End Function

  ''' <summary>The period's takings to ventilate, one row per receipts register (TOTCORR: taxable plus VAT).</summary>
  Public Overridable Function GetDATIFromMovivaQ5(ByVal strDitta As String, ByVal nLcodatti As Integer, ByVal nAnno As Integer, ByVal strDatini As String,
                                                  ByVal strDatfin As String, ByVal strPnint As String, ByVal bSemplificata As Boolean,
                                                  ByVal nCodivaSemp As Integer, ByRef dttTmp As DataTable) As Boolean
    ' In simplified accounting the takings stand on the simplified regime's own VAT code.
    dttTmp = Dati("SELECT mi_nregiva, SUM(mi_imponib + mi_importo) AS TOTCORR" & MOVATT &
                  " INNER JOIN tabatti ON tabduri.codditt = tabatti.codditt AND tabduri.tb_ucodatti = tabatti.tb_codatti AND tabduri.tb_anno = tabatti.tb_anno" &
                  " WHERE moviva.codditt = @p0 AND tabduri.tb_anno = @p1 AND tabduri.tb_ucodatti = @p2 AND mi_tregiva = 'C' AND tb_ventilcorr = 'S'" &
                  " AND mi_datreg3 >= @p3 AND mi_datreg3 <= @p4 AND COALESCE(mi_integr, 'N') = @p5" &
                  IIf(bSemplificata, " AND mi_codiva = @p6", "").ToString & " GROUP BY mi_nregiva ORDER BY mi_nregiva",
                  strDitta, nAnno, nLcodatti, NTSCDate(strDatini), NTSCDate(strDatfin), IIf(strPnint = "", "N", strPnint), nCodivaSemp)
    Return dttTmp.Rows.Count > 0
  End Function

  ''' <summary>Taxable amount of the year's exempt operations (codes marked tb_espror) for the pro-rata.</summary>
  Public Overridable Function GetDATIFromMovivaQ9(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nCodatti As Integer, ByVal strDatini As String,
                                                  ByVal strDatfin As String, ByVal nEscomp As Integer, ByVal strPnint As String, ByRef dttTmp As DataTable) As Boolean
    Return ImponVendite(strDitta, nAnno, nCodatti, strDatini, strDatfin, strPnint, " AND tabciva.tb_espror = 'S'", dttTmp)
  End Function

  ''' <summary>Taxable amount of all the year's sales and takings for the pro-rata.</summary>
  Public Overridable Function GetDATIFromMovivaQ10(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nCodatti As Integer, ByVal strDatini As String,
                                                   ByVal strDatfin As String, ByVal nEscomp As Integer, ByVal strPnint As String, ByRef dttTmp As DataTable) As Boolean
    Return ImponVendite(strDitta, nAnno, nCodatti, strDatini, strDatfin, strPnint, "", dttTmp)
  End Function

  Private Function ImponVendite(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nCodatti As Integer, ByVal strDatini As String,
                                ByVal strDatfin As String, ByVal strPnint As String, ByVal strFiltro As String, ByRef dttTmp As DataTable) As Boolean
    dttTmp = Dati("SELECT SUM(mi_imponib) AS impon" & MOVATT & " INNER JOIN tabciva ON moviva.mi_codiva = tabciva.tb_codciva" &
                  " WHERE moviva.codditt = @p0 AND tabduri.tb_anno = @p1 AND tabduri.tb_ucodatti = @p2 AND mi_tregiva IN ('V', 'C')" &
                  " AND mi_dtcomiva >= @p3 AND mi_dtcomiva <= @p4 AND COALESCE(mi_integr, 'N') = @p5" & strFiltro,
                  strDitta, nAnno, nCodatti, NTSCDate(strDatini), NTSCDate(strDatfin), IIf(strPnint = "", "N", strPnint))
    Return dttTmp.Rows.Count > 0
  End Function

  ''' <summary>The VAT movements of an invoice (registration strDatregr/nNumregr), by VAT code (IMP, Iva), for its paid share.</summary>
  Public Overridable Function GetDATIFromMovivaQ1(ByVal strDitta As String, ByVal nCodatti As Integer, ByVal strPnint As String, ByVal strDatregr As String,
                                                  ByVal nNumregr As Integer, ByVal strDtfin As String, ByVal nAnno As Integer, ByRef dttTmp As DataTable) As Boolean
    dttTmp = Dati("SELECT mi_codiva, MAX(mi_riga) AS mi_riga, SUM(mi_imponib) AS IMP, SUM(mi_importo) AS Iva" & MOVATT &
                  " WHERE moviva.codditt = @p0 AND tabduri.tb_ucodatti = @p1 AND mi_datreg = @p2 AND mi_numreg = @p3" &
                  " AND mi_dtcomiva <= @p4 AND COALESCE(mi_tipoivaed, ' ') NOT IN ('O', 'P') AND COALESCE(mi_integr, 'N') = @p5" &
                  " GROUP BY mi_codiva HAVING SUM(mi_imponib) <> 0 ORDER BY mi_codiva",
                  strDitta, nCodatti, NTSCDate(strDatregr), nNumregr, NTSCDate(strDtfin), IIf(strPnint = "", "N", strPnint))
    Return dttTmp.Rows.Count > 0
  End Function

  ''' <summary>
  ''' Writes the paid share (dtrIva: IMP, Iva of mi_codiva) of an invoice as a movement of the
  ''' payment (dtrDati: pn_datreg, pn_numreg, pn_ieddatregr, pn_iednumregr) of type 'P', a copy of
  ''' the invoice's movement of that code with the paid amounts, so the settlement picks it up.
  ''' </summary>
  Public Overridable Function InsertIntoMovivaQ1(ByVal strDitta As String, ByVal dtrDati As DataRow, ByVal dtrIva As DataRow, ByRef lRighe As Integer,
                                                 ByVal nSegno As Integer, ByVal strPnint As String) As Boolean
    lRighe += 1
    Esegui("INSERT INTO moviva (codditt, mi_datreg, mi_numreg, mi_riga, mi_datreg3, mi_tregiva, mi_nregiva, mi_codiva, mi_aliqiva, mi_indetr," &
           " mi_conto, mi_contocf, mi_annpar, mi_alfpar, mi_numpar, mi_causale, mi_darave, mi_imponib, mi_importo, mi_dtcomiva, mi_escomp," &
           " mi_integr, mi_tipoivaed, mi_ieddatregr, mi_iednumregr, mi_iedrigaregr, mi_prodef)" &
           " SELECT codditt, @p0, @p1, 10000 + @p2, @p0, mi_tregiva, mi_nregiva, mi_codiva, mi_aliqiva, mi_indetr, mi_conto, mi_contocf," &
           " mi_annpar, mi_alfpar, mi_numpar, mi_causale, mi_darave, @p3, @p4, @p0, mi_escomp, mi_integr, 'P', mi_datreg, mi_numreg, mi_riga, 'N'" &
           " FROM moviva WHERE codditt = @p5 AND mi_datreg = @p6 AND mi_numreg = @p7 AND mi_riga = @p8",
           NTSCDate(dtrDati!pn_datreg), NTSCInt(dtrDati!pn_numreg), lRighe, NTSCDec(dtrIva!IMP) * nSegno, NTSCDec(dtrIva!Iva) * nSegno,
           strDitta, NTSCDate(dtrDati!pn_ieddatregr), NTSCInt(dtrDati!pn_iednumregr), NTSCInt(dtrIva!mi_riga))
    Return True
  End Function

  ''' <summary>Removes the paid-share movements ('P') that an earlier run of the period wrote for the activity.</summary>
  Public Overridable Function DeleteMovivaQ1(ByVal strDitta As String, ByVal nCodatti As Integer, ByVal strDtini As String, ByVal strDtfin As String,
                                             ByVal nAnno As Integer, ByVal strPnint As String) As Boolean
    EliminaMovivaPeriodo("mi_tipoivaed = 'P' AND mi_ieddatregr IS NOT NULL", strDitta, nCodatti, strDtini, strDtfin, nAnno)
    Return True
  End Function

  ''' <summary>Deletes the activity's VAT movements of the period (by mi_datreg3, in its registers of the year) that strFiltro picks.</summary>
  Private Sub EliminaMovivaPeriodo(ByVal strFiltro As String, ByVal strDitta As String, ByVal nCodatti As Integer, ByVal strDtini As String,
                                   ByVal strDtfin As String, ByVal nAnno As Integer)
    Esegui("DELETE FROM moviva WHERE codditt = @p0 AND " & strFiltro & " AND mi_datreg3 >= @p1 AND mi_datreg3 <= @p2" &
           " AND EXISTS (SELECT 1 FROM tabduri WHERE tabduri.codditt = moviva.codditt AND tb_utipreg = mi_tregiva AND tb_unumreg = mi_nregiva" &
           " AND tb_anno = @p3 AND tb_ucodatti = @p4)",
           strDitta, NTSCDate(strDtini), NTSCDate(strDtfin), nAnno, nCodatti)
  End Sub

  ''' <summary>The paid-share ('P', or with bIvaCassa the cash-basis 'O') movements of the period, for ttincsosp.</summary>
  Public Overridable Function GetDATIFromMovivaQ2(ByVal strDitta As String, ByVal nCodatti As Integer, ByVal strDtini As String, ByVal strDtfin As String,
                                                  ByVal nAnno As Integer, ByVal strPnint As String, ByRef dttTmp As DataTable, ByVal bIvaCassa As Boolean) As Boolean
    dttTmp = Dati("SELECT moviva.*" & MOVATT &
                  " WHERE moviva.codditt = @p0 AND tabduri.tb_ucodatti = @p1 AND tabduri.tb_anno = @p2 AND mi_datreg3 >= @p3 AND mi_datreg3 <= @p4" &
                  " AND mi_tipoivaed = @p5 AND COALESCE(mi_integr, 'N') = @p6 ORDER BY mi_datreg, mi_numreg, mi_riga",
                  strDitta, nCodatti, nAnno, NTSCDate(strDtini), NTSCDate(strDtfin), IIf(bIvaCassa, "O", "P"), IIf(strPnint = "", "N", strPnint))
    Return dttTmp.Rows.Count > 0
  End Function

  ''' <summary>The invoices of the last year up to strDtfin with a reference (partita), one row per registration, to find references used twice.</summary>
  Public Overridable Function IvaCassaCheckCompensaz(ByVal strDitta As String, ByVal nCodatti As Integer, ByVal strDtini As String, ByVal strDtfin As String,
                                                     ByVal nAnno As Integer, ByVal strPnint As String, ByRef dttTmp As DataTable) As Boolean
    dttTmp = Dati("SELECT mi_datreg, mi_numreg, MAX(mi_dtcomiva) AS mi_dtcomiva, mi_contocf, mi_annpar, mi_alfpar, mi_numpar" & MOVATT &
                  " WHERE moviva.codditt = @p0 AND tabduri.tb_ucodatti = @p1 AND mi_annpar <> 0 AND mi_dtcomiva > @p2 AND mi_dtcomiva <= @p3" &
                  " AND COALESCE(mi_tipoivaed, ' ') NOT IN ('O', 'P') AND COALESCE(mi_integr, 'N') = @p4" &
                  " GROUP BY mi_datreg, mi_numreg, mi_contocf, mi_annpar, mi_alfpar, mi_numpar",
                  strDitta, nCodatti, NTSCDate(strDtfin).AddYears(-1), NTSCDate(strDtfin), IIf(strPnint = "", "N", strPnint))
    Return True
  End Function

  ''' <summary>Removes the cash-basis rows ('O', 'P') that an earlier run of the period wrote for the activity.</summary>
  Public Overridable Function IvaCassaDeleteRk(ByVal strDitta As String, ByVal nCodatti As Integer, ByVal strDtini As String, ByVal strDtfin As String,
                                               ByVal nAnno As Integer, ByVal strPnint As String) As Boolean
    EliminaMovivaPeriodo("mi_tipoivaed IN ('O', 'P')", strDitta, nCodatti, strDtini, strDtfin, nAnno)
    Return True
  End Function

  ''' <summary>The period's registrations whose causale is a cash-basis one (tabcauc.tb_tipiva 'C').</summary>
  Public Overridable Function IvaCassacheckCausali(ByVal strDitta As String, ByVal nCodatti As Integer, ByVal strDtini As String, ByVal strDtfin As String,
                                                   ByVal nAnno As Integer, ByVal strPnint As String, ByRef dttTmp As DataTable) As Boolean
    Return IvaCassacheckCausaliEx(strDitta, nCodatti, strDtini, strDtfin, nAnno, strPnint, dttTmp, "=")
  End Function

  ''' <summary>The period's registrations whose causale compares with the cash-basis type 'C' by strOp ("=" or "&lt;&gt;").</summary>
  Public Overridable Function IvaCassacheckCausaliEx(ByVal strDitta As String, ByVal nCodatti As Integer, ByVal strDtini As String, ByVal strDtfin As String,
                                                     ByVal nAnno As Integer, ByVal strPnint As String, ByRef dttTmp As DataTable, ByVal strOp As String) As Boolean
    If strOp <> "=" Then strOp = "<>"
    dttTmp = Dati("SELECT mi_datreg, mi_numreg, mi_causale, MAX(tabcauc.tb_descauc) AS tb_descauc, MAX(COALESCE(tabcauc.tb_tipmov, ' ')) AS tb_tipmov," &
                  " SUM(mi_imponib) AS xx_imponib, SUM(mi_importo) AS xx_importo" & MOVATT &
                  " INNER JOIN tabcauc ON moviva.mi_causale = tabcauc.tb_codcauc" &
                  " WHERE moviva.codditt = @p0 AND tabduri.tb_ucodatti = @p1 AND tabduri.tb_anno = @p2 AND mi_datreg3 >= @p3 AND mi_datreg3 <= @p4" &
                  " AND COALESCE(tabcauc.tb_tipiva, ' ') " & strOp & " 'C' AND COALESCE(mi_integr, 'N') = @p5" &
                  " GROUP BY mi_datreg, mi_numreg, mi_causale ORDER BY mi_datreg, mi_numreg",
                  strDitta, nCodatti, nAnno, NTSCDate(strDtini), NTSCDate(strDtfin), IIf(strPnint = "", "N", strPnint))
    Return dttTmp.Rows.Count > 0
  End Function

  ''' <summary>Removes the VAT movements of one posting of the run (causale, date, number).</summary>
  Public Overridable Function DeleteMovivaQ2(ByVal strDitta As String, ByVal nCausale As Integer, ByVal strDatreg As String, ByVal strMentriinput As String,
                                             ByVal lNumreg As Integer) As Boolean
    Esegui("DELETE FROM moviva WHERE codditt = @p0 AND mi_causale = @p1 AND mi_datreg = @p2 AND mi_numreg = @p3",
           strDitta, nCausale, NTSCDate(strDatreg), lNumreg)
    Return True
  End Function

  ' One journal row of a posting of the run (pn_opnome BSCGLIQI, as DeletePrinotQ1/Q2 find them).
  Private Sub RigaPrinot(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal nRiga As Integer, ByVal nCausale As Integer,
                         ByVal lConto As Integer, ByVal dImporto As Decimal, ByVal strDescr As String, ByVal nEscomp As Integer, ByVal strPnint As String,
                         ByVal strTregiva As String, ByVal nNregiva As Integer, ByVal nCodiva As Integer, ByVal dImponib As Decimal, ByVal nNumpro As Integer)
    Esegui("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_causale, pn_conto, pn_dare, pn_avere, pn_importo, pn_darave, pn_descr," &
           " pn_escomp, pn_integr, pn_tregiva, pn_nregiva, pn_codiva, pn_imponib, pn_numpro, pn_datdoc, pn_dtcomiva, pn_opnome, pn_ultagg)" &
           " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p1, @p1, 'BSCGLIQI', @p18)",
           strDitta, NTSCDate(strDatreg), lNumreg, nRiga, nCausale, lConto, IIf(dImporto > 0, dImporto, 0D), IIf(dImporto < 0, -dImporto, 0D), Math.Abs(dImporto),
           IIf(dImporto >= 0, "D", "A"), strDescr, nEscomp, IIf(strPnint = "", "N", strPnint), strTregiva, nNregiva, nCodiva, dImponib, nNumpro, Now)
  End Sub

  ''' <summary>
  ''' Posts the VAT of the ventilated takings of register nRegCorr: the takings to ventilate
  ''' (lcontoTotCorr) in debit for the gross, the ventilated takings (lContoImp) and their VAT
  ''' (lContoIva) in credit, with its VAT movement on the receipts register.
  ''' </summary>
  Public Overridable Function WriPnCorrispVentilaz(ByVal strDitta As String, ByVal strMentriinput As String, ByVal dTotImposcorvent As Decimal,
                                                   ByVal dTotIva As Decimal, ByVal dTotimponib As Decimal, ByVal lContoImp As Integer,
                                                   ByVal lContoIva As Integer, ByVal lcontoTotCorr As Integer, ByVal dTotLordo As Decimal,
                                                   ByVal strDatreg As String, ByVal lNumReg As Integer, ByVal nCausale As Integer, ByVal strDescr As String,
                                                   ByVal nEscomp As Integer, ByVal strPnint As String, ByVal bSemplificata As Boolean,
                                                   ByVal nCodivaSemp As Integer, ByVal nRegCorr As Integer, ByRef strErr As String) As Boolean
    strErr = ""
    RigaPrinot(strDitta, strDatreg, lNumReg, 1, nCausale, lcontoTotCorr, dTotLordo, strDescr, nEscomp, strPnint, "C", nRegCorr, 0, 0, 0)
    RigaPrinot(strDitta, strDatreg, lNumReg, 2, nCausale, lContoImp, -dTotimponib, strDescr, nEscomp, strPnint, "C", nRegCorr, 0, 0, 0)
    RigaPrinot(strDitta, strDatreg, lNumReg, 3, nCausale, lContoIva, -dTotIva, strDescr, nEscomp, strPnint, "C", nRegCorr,
               IIf(bSemplificata, nCodivaSemp, 0), dTotimponib, 0)
    Esegui("INSERT INTO moviva (codditt, mi_datreg, mi_numreg, mi_riga, mi_datreg3, mi_dtcomiva, mi_tregiva, mi_nregiva, mi_codiva, mi_conto," &
           " mi_causale, mi_darave, mi_imponib, mi_importo, mi_escomp, mi_integr, mi_prodef)" &
           " VALUES (@p0, @p1, @p2, 3, @p1, @p1, 'C', @p3, @p4, @p5, @p6, 'A', 0, 0, @p7, @p8, 'N')",
           strDitta, NTSCDate(strDatreg), lNumReg, nRegCorr, IIf(bSemplificata, nCodivaSemp, 0), lContoIva, nCausale, nEscomp,
           IIf(strPnint = "", "N", strPnint))
    Return True
  End Function

  ''' <summary>
  ''' Posts the settlement's transfer to the VAT authority account (nConterario): each account of
  ''' dttRegErario (conto, importo) is closed by its amount, the interest (dInteressi) goes to
  ''' nContinter and the split-payment VAT to nContivasplit; the authority account takes the
  ''' balance. strErr tells what could not be posted.
  ''' </summary>
  Public Overridable Function WriPnErario(ByVal strDitta As String, ByVal dttRegErario As DataTable, ByVal dInteressi As Decimal, ByVal bSemplificata As Boolean,
                                          ByVal nCodivaSemp As Integer, ByVal nCauerario As Integer, ByVal nEscomp As Integer, ByVal strDatreg As String,
                                          ByVal lNumreg As Integer, ByVal strPnint As String, ByVal nConterario As Integer, ByVal nContinter As Integer,
                                          ByVal strTipreg As String, ByVal nNregi As Integer, ByVal strDescr As String, ByVal nNumpro As Integer,
                                          ByRef strErr As String, ByVal nContivasplit As Integer, ByVal dTotIvasplit As Decimal) As Boolean
    Dim nRiga As Integer = 0
    Dim dSaldo As Decimal = 0
    strErr = ""
    If nConterario = 0 Then
      strErr = "ATTENZIONE: registrazione di giroconto ad 'Erario c/to IVA' non generata: manca il conto 'Erario c/to IVA' in personalizzazione CG"
      Return False
    End If
    If nNumpro < 0 Then nNumpro = 0
    For Each dtr As DataRow In dttRegErario.Rows
      If NTSCDec(dtr!importo) = 0 Then Continue For
      nRiga += 1
      RigaPrinot(strDitta, strDatreg, lNumreg, nRiga, nCauerario, NTSCInt(dtr!conto), NTSCDec(dtr!importo), strDescr, nEscomp, strPnint, strTipreg, nNregi, 0, 0, nNumpro)
      dSaldo += NTSCDec(dtr!importo)
    Next
    If dInteressi <> 0 Then
      nRiga += 1
      RigaPrinot(strDitta, strDatreg, lNumreg, nRiga, nCauerario, nContinter, dInteressi, strDescr, nEscomp, strPnint, strTipreg, nNregi, 0, 0, nNumpro)
      dSaldo += dInteressi
    End If
    If dTotIvasplit <> 0 Then
      nRiga += 1
      RigaPrinot(strDitta, strDatreg, lNumreg, nRiga, nCauerario, nContivasplit, -dTotIvasplit, strDescr, nEscomp, strPnint, strTipreg, nNregi, 0, 0, nNumpro)
      dSaldo -= dTotIvasplit
    End If
    If dSaldo <> 0 Then
      nRiga += 1
      RigaPrinot(strDitta, strDatreg, lNumreg, nRiga, nCauerario, nConterario, -dSaldo, strDescr, nEscomp, strPnint, strTipreg, nNregi, 0, 0, nNumpro)
    End If
    Return True
  End Function

End Class
