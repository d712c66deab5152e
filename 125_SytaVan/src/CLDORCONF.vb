''' <summary>
''' Builds the SQL text for printing sales orders (testord headers with movord lines) to Word and
''' PDF, plus a detail query over offers (testoff/movoff), an update that marks orders as printed,
''' and readers for account selection lists and saved filters. ComponiWhereStampaWord turns the
''' selection parameters into one WHERE fragment, and GetQueryStampaWord, ReportExist and
''' GetQueryStampaPDF all reuse it. For Word output, GetQuerySelectFromStampaWord yields a DISTINCT
''' list of line keys, and InglobaQuerySQL wraps that list as a derived table joined back to the
''' full header, line and lookup detail. The public strJoinTabelle field feeds both halves, so any
''' change to it reaches the key query and the detail query at once. Overloads without nCodlsel pass
''' 0, and the full overloads first offer the call to CheckInvokeCustomFunction and return its
''' result when it handles the call.
''' </summary>
Public Class CLDORCONF
	Inherits CLD__BASE

    ''' <summary>
    ''' Lookup joins appended after a FROM that already joins testord and movord. It also refers to
    ''' movord and keyord, so it cannot follow a FROM that lacks them. Order matters: anagra_1 and
    ''' anagra_2 hang off the two agent joins tabcage and tabcage_1, anagra_3 off commess and
    ''' codarfo off keyord, so each must come after the join it references. The INNER joins on
    ''' anagra, artico and keyord drop lines that have no customer, article or key row. Every other
    ''' join is LEFT and only leaves NULL columns. tabciva is joined nine times: once for td_codese
    ''' and once for each header VAT slot 1 to 8.
    ''' </summary>
    Public strJoinTabelle As String = " INNER JOIN anagra ON anagra.an_conto = testord.td_conto AND anagra.codditt = testord.codditt " & _
                                     " LEFT JOIN tabtpbf ON testord.td_tipobf = tabtpbf.tb_codtpbf AND testord.codditt = tabtpbf.codditt " & _
                                     " LEFT JOIN tabpaga ON testord.td_codpaga = tabpaga.tb_codpaga" & _
                                    " LEFT JOIN tabcage ON testord.td_codagen = tabcage.tb_codcage AND testord.codditt = tabcage.codditt " & _
                                     " LEFT JOIN anagra AS anagra_1 ON tabcage.tb_codforn = anagra_1.an_conto AND tabcage.codditt = anagra_1.codditt" & _
                                     " LEFT JOIN tabmaga ON testord.td_magaz = tabmaga.tb_codmaga AND testord.codditt = tabmaga.codditt " & _
                                     " LEFT JOIN tabvalu ON testord.td_valuta = tabvalu.tb_codvalu" & _
                                    " LEFT JOIN tabvett ON testord.td_vettor = tabvett.tb_codvett AND testord.codditt = tabvett.codditt " & _
                                     " LEFT JOIN destdiv ON testord.td_coddest = destdiv.dd_coddest AND testord.td_conto = destdiv.dd_conto AND testord.codditt = destdiv.codditt" & _
                                    " LEFT JOIN destdiv AS destdiv2 ON testord.td_coddest2 = destdiv2.dd_coddest AND testord.td_conto = destdiv2.dd_conto AND testord.codditt = destdiv2.codditt" & _
                                    " LEFT JOIN tabcage AS tabcage_1 ON testord.td_codagen2 = tabcage_1.tb_codcage AND testord.codditt = tabcage_1.codditt " & _
                                     " LEFT JOIN anagra AS anagra_2 ON tabcage_1.tb_codforn = anagra_2.an_conto AND tabcage_1.codditt = anagra_2.codditt" & _
                                    " LEFT JOIN tabport ON testord.td_porto = tabport.tb_codport AND testord.codditt = tabport.codditt  " & _
                                     " LEFT JOIN tabciva ON testord.td_codese = tabciva.tb_codciva" & _
                                     " INNER JOIN artico ON artico.ar_codart = movord.mo_codart AND artico.codditt = movord.codditt" & _
                                     " LEFT JOIN commess ON movord.mo_commeca = commess.co_comme AND movord.codditt = commess.codditt " & _
                                     " LEFT JOIN anagra AS anagra_3 ON commess.co_conto = anagra_3.an_conto AND commess.codditt = anagra_3.codditt" & _
                                    " INNER JOIN keyord ON movord.mo_riga = keyord.ko_riga AND movord.mo_tipork = keyord.ko_tipork AND movord.mo_serie = keyord.ko_serie AND movord.mo_anno = keyord.ko_anno AND movord.mo_numord = keyord.ko_numord AND movord.codditt = keyord.codditt" & _
                                     " LEFT JOIN codarfo ON keyord.ko_codart = codarfo.caf_codart AND keyord.ko_conto = codarfo.caf_conto AND keyord.codditt = codarfo.codditt" & _
                                    " LEFT JOIN analotti ON movord.codditt = analotti.codditt AND movord.mo_codart = analotti.alo_codart AND movord.mo_lotto = analotti.alo_lotto " & _
                                     " LEFT JOIN tabciva AS tabciva_1 ON testord.td_codiva_1 = tabciva_1.tb_codciva" & _
                                     " LEFT JOIN tabciva AS tabciva_2 ON testord.td_codiva_2 = tabciva_2.tb_codciva" & _
                                     " LEFT JOIN tabciva AS tabciva_3 ON testord.td_codiva_3 = tabciva_3.tb_codciva" & _
                                     " LEFT JOIN tabciva AS tabciva_4 ON testord.td_codiva_4 = tabciva_4.tb_codciva" & _
                                     " LEFT JOIN tabciva AS tabciva_5 ON testord.td_codiva_5 = tabciva_5.tb_codciva" & _
                                     " LEFT JOIN tabciva AS tabciva_6 ON testord.td_codiva_6 = tabciva_6.tb_codciva" & _
                                     " LEFT JOIN tabciva AS tabciva_7 ON testord.td_codiva_7 = tabciva_7.tb_codciva" & _
                                     " LEFT JOIN tabciva AS tabciva_8 ON testord.td_codiva_8 = tabciva_8.tb_codciva"

    ''' <summary>
    ''' Wraps strQuery as the derived table tmp. That query must return the columns codditt,
    ''' td_tipork, td_anno, td_serie, td_numord and Riga, which is what GetQuerySelectFromStampaWord
    ''' produces. The extra condition movord.mo_riga = tmp.Riga keeps only the selected lines, not
    ''' every line of a selected order. The result has no WHERE of its own, since all filtering
    ''' lives inside tmp, so a caller can append ORDER BY directly.
    ''' </summary>
    Public Overridable Function InglobaQuerySQL(ByVal strQuery As String) As String
        Dim strSQLInglobaQuerySQL As String = ""
        Try
            ' The select list exposes analotti.alo_lottox under the name mo_lotto and leaves
            ' movord.mo_lotto out, so consumers read the lot code from the lot table under the
            ' line's own column name. xx_cliecom joins the job's account number, two spaces and
            ' that account's name; both parts come from LEFT joins and are NULL when the line has
            ' no matching job. xx_numdoc is just the number when td_serie is the single blank,
            ' otherwise number, slash and series. For example, number 57 with series A gives
            ' Str(57)+'/A', where Str right-aligns the number with leading spaces. Aliq1..Aliq8
            ' and Desciva1..Desciva8 carry the rate and description for each header VAT slot.
            strSQLInglobaQuerySQL = "SELECT testord.*, movord.mo_riga, movord.mo_codart, movord.mo_datcons, movord.mo_unmis, movord.mo_descr, movord.mo_colli, movord.mo_coleva, " & _
                                     "       movord.mo_quant, movord.mo_quaeva, movord.mo_flevas, movord.mo_colpre, movord.mo_quapre, movord.mo_flevapre, movord.mo_prezzo, movord.mo_scont1, " & _
                                     "       movord.mo_scont2, movord.mo_scont3, movord.mo_scont4, movord.mo_scont5, movord.mo_scont6, movord.mo_scontv, movord.mo_scontp, movord.mo_provv, movord.mo_provv2, movord.mo_codiva, " & _
                                     "       movord.mo_preziva, movord.mo_prezvalc, movord.mo_note, movord.mo_stasino, movord.mo_prelist, movord.mo_codcfam, " & _
                                     "       movord.mo_commeca, movord.mo_subcommeca, movord.mo_valore, movord.mo_codcena, movord.mo_desint, movord.mo_codvuo, movord.mo_vprovv, movord.mo_vprovv2, movord.mo_ump, movord.mo_valoremm, " & _
                                     "       movord.mo_confermato, movord.mo_prezivav, movord.mo_valorev, movord.mo_datconsor, movord.mo_codclie, movord.mo_misura1, movord.mo_misura2, movord.mo_misura3, " & _
                                     "       movord.mo_ultagg, movord.mo_flkit, movord.mo_ktriga, movord.mo_perqta, movord.mo_fase, " & _
                                     "      (Str(commess.co_conto)+'  '+(anagra_3.an_descr1)) AS xx_cliecom, " & _
                                     "       tabport.tb_desport, anagra.an_descr1, anagra.an_descr2, anagra.an_indir, anagra.an_cap, anagra.an_citta, anagra.an_prov, anagra.an_stato, " & _
                                     "       anagra.an_telef, anagra.an_faxtlx, anagra.an_email, anagra.an_contatt, anagra.an_website, anagra.an_usaem, anagra.an_pariva, anagra.an_codfis, tabtpbf.tb_destpbf, tabpaga.tb_despaga, tabcage.tb_descage, anagra_1.an_conto AS an_conto_1, " & _
                                     "       anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov_1, " & _
                                     "       anagra_1.an_stato AS an_stato_1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, " & _
                                     "       tabcage_1.tb_descage AS tb_descage_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, " & _
                                     "       anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_stato AS an_stato_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_email AS an_email_2, " & _
                                     "       anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2,tabmaga.tb_desmaga, tabvalu.tb_desvalu, tabvalu.tb_nomvalu, tabvett.tb_desvett, tabvett.tb_desvet2, destdiv.dd_nomdest, " & _
                                     "       destdiv.dd_inddest, destdiv.dd_capdest, destdiv.dd_locdest, destdiv.dd_prodest, destdiv.dd_telef, artico.ar_note, destdiv.dd_stato, artico.ar_descr, artico.ar_desint, artico.ar_ubicaz, artico.ar_sostit, artico.ar_codalt, artico.ar_gif1, artico.ar_gif2, " & _
                                     "      codarfo.caf_codarfo, analotti.alo_lottox as mo_lotto, artico.ar_flmod, " & _
                                     "      CASE WHEN testord.td_serie=' ' THEN Str(testord.td_numord) ELSE Str(testord.td_numord)+'/'+testord.td_serie END AS xx_numdoc, tabciva.tb_desciva As tb_desciva, " & _
                                     "       tabciva_1.tb_aliq As Aliq1, tabciva_1.tb_desciva As Desciva1, " & _
                                     "      tabciva_2.tb_aliq As Aliq2, tabciva_2.tb_desciva As Desciva2, " & _
                                     "      tabciva_3.tb_aliq As Aliq3, tabciva_3.tb_desciva As Desciva3, " & _
                                     "      tabciva_4.tb_aliq As Aliq4, tabciva_4.tb_desciva As Desciva4, " & _
                                     "      tabciva_5.tb_aliq As Aliq5, tabciva_5.tb_desciva As Desciva5, " & _
                                     "      tabciva_6.tb_aliq As Aliq6, tabciva_6.tb_desciva As Desciva6, " & _
                                     "      tabciva_7.tb_aliq As Aliq7, tabciva_7.tb_desciva As Desciva7, " & _
                                     "      tabciva_8.tb_aliq As Aliq8, tabciva_8.tb_desciva As Desciva8, destdiv2.dd_nomdest AS dd_nomdest2, destdiv2.dd_inddest AS dd_inddest2, destdiv2.dd_capdest AS dd_capdest2, destdiv2.dd_locdest AS dd_locdest2, destdiv2.dd_prodest AS dd_prodest2, destdiv2.dd_telef AS dd_telef2, destdiv2.dd_stato AS dd_stato2 FROM testord  " & _
                                     "  INNER JOIN movord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork AND testord.td_anno = movord.mo_anno " & _
                                     "                   AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord  " & _
                                     "  INNER JOIN (" & strQuery & ") AS tmp ON testord.codditt = tmp.codditt AND testord.td_tipork = tmp.td_tipork AND testord.td_anno = tmp.td_anno AND testord.td_serie = tmp.td_serie AND testord.td_numord = tmp.td_numord AND movord.mo_riga = tmp.Riga" & strJoinTabelle

            Return strSQLInglobaQuerySQL
        Catch Err As Exception
            ' Errors go through GestError and are rethrown as NTSException. Here an empty string
            ' is passed where the other builders pass the query text built so far.
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    '*** 20049 - stampa in word ordini
    Public Overridable Function GetQuerySelectFromStampaWord() As String
        ' Produces the inner key query for Word printing: one row per order line key, with no
        ' WHERE; GetQueryStampaWord appends the WHERE. Because strJoinTabelle is included, that
        ' WHERE can test columns such as an_zona or ko_magaz. The same joins also decide which
        ' lines can appear at all.
        Dim strSQLInglobaQuerySQL As String = ""
        Try
            ' DISTINCT collapses repeats that one-to-many lookups in strJoinTabelle could produce,
            ' such as several codarfo or analotti rows for one line. This way each line key
            ' reaches InglobaQuerySQL once. The alias Riga is the exact name InglobaQuerySQL joins
            ' on.
            strSQLInglobaQuerySQL = "SELECT DISTINCT testord.codditt, testord.td_tipork, testord.td_anno, testord.td_serie, testord.td_numord, movord.mo_riga AS Riga"
            ' GetQueryStampaPDF cuts this string at the first " FROM ". That is the one opening
            ' this FROM clause, because the select list above contains none. Adding a column or
            ' alias containing " FROM " to that select list would move the cut.
            strSQLInglobaQuerySQL = strSQLInglobaQuerySQL + " FROM testord " & _
                            " INNER JOIN movord ON testord.td_tipork = movord.mo_tipork AND testord.td_serie = movord.mo_serie  " & _
                            "                  AND testord.td_anno = movord.mo_anno AND testord.td_numord = movord.mo_numord AND testord.codditt = movord.codditt " & strJoinTabelle

            Return strSQLInglobaQuerySQL
        Catch Err As Exception
            ' The partial query text is handed to GestError, so a failure report shows what had
            ' been built.
            Throw New NTSException(GestError(Err, Me, strSQLInglobaQuerySQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Builds a complete, self-contained detail query for order lines, with no key subquery and no
    ''' WHERE, so any filtering must be appended by the caller. Its select list mirrors
    ''' InglobaQuerySQL's, while its FROM spells the joins out in nested form instead of using
    ''' strJoinTabelle.
    ''' </summary>
    Public Overridable Function GsorGetQuerySelectFromStampaWord() As String
        Dim strSQLInglobaQuerySQL As String = ""
        Try
            ' In the nested form, each ON clause closes the innermost join still open. "anagra
            ' INNER JOIN testord LEFT JOIN ..." is closed only by "ON anagra.an_conto =
            ' testord.td_conto", after the tabport join. "artico INNER JOIN movord ... INNER JOIN
            ' keyord" is closed by the codarfo, keyord, artico and then testord conditions, in
            ' that order. A join inserted into such a chain must go before its matching ON, or the
            ' conditions pair with the wrong tables. Here destdiv2 and the eight tabciva aliases
            ' come last, after analotti.
            strSQLInglobaQuerySQL = "SELECT testord.*, movord.mo_riga, movord.mo_codart, movord.mo_datcons, movord.mo_unmis, movord.mo_descr, movord.mo_colli, movord.mo_coleva, " & _
                                    " movord.mo_quant, movord.mo_quaeva, movord.mo_flevas, movord.mo_colpre, movord.mo_quapre, movord.mo_flevapre, movord.mo_prezzo, movord.mo_scont1, " & _
                                    " movord.mo_scont2, movord.mo_scont3, movord.mo_scont4, movord.mo_scont5, movord.mo_scont6, movord.mo_scontv, movord.mo_scontp, movord.mo_provv, movord.mo_provv2, movord.mo_codiva, " & _
                                    " movord.mo_preziva, movord.mo_prezvalc, movord.mo_note, movord.mo_stasino, movord.mo_prelist, movord.mo_codcfam, " & _
                                    "(Str(commess.co_conto)+'  '+(anagra_3.an_descr1)) AS xx_cliecom, " & _
                                    " movord.mo_commeca, movord.mo_subcommeca, movord.mo_valore, movord.mo_codcena, movord.mo_desint, movord.mo_codvuo, movord.mo_vprovv, movord.mo_vprovv2, movord.mo_ump, movord.mo_valoremm, " & _
                                    " movord.mo_confermato, analotti.alo_lottox as mo_lotto, movord.mo_prezivav, movord.mo_valorev, movord.mo_datconsor, movord.mo_codclie, movord.mo_misura1, movord.mo_misura2, movord.mo_misura3, " & _
                                    " movord.mo_ultagg, movord.mo_flkit, movord.mo_ktriga, movord.mo_perqta, movord.mo_fase, tabport.tb_desport, anagra.an_descr1, anagra.an_descr2, anagra.an_indir, anagra.an_cap, anagra.an_citta, anagra.an_prov, anagra.an_stato, " & _
                                    " anagra.an_telef, anagra.an_faxtlx, anagra.an_email, anagra.an_contatt, anagra.an_website, anagra.an_usaem, anagra.an_pariva, anagra.an_codfis, tabtpbf.tb_destpbf, tabpaga.tb_despaga, tabcage.tb_descage, anagra_1.an_conto AS an_conto_1, " & _
                                    " anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov_1, " & _
                                    " anagra_1.an_stato AS an_stato_1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, " & _
                                    " tabcage_1.tb_descage AS tb_descage_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, " & _
                                    " anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_stato AS an_stato_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_email AS an_email_2, " & _
                                    " anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2,tabmaga.tb_desmaga, tabvalu.tb_desvalu, tabvalu.tb_nomvalu, tabvett.tb_desvett, tabvett.tb_desvet2, destdiv.dd_nomdest, " & _
                                    " destdiv.dd_inddest, destdiv.dd_capdest, destdiv.dd_locdest, destdiv.dd_prodest, destdiv.dd_telef, artico.ar_note, destdiv.dd_stato, artico.ar_descr, artico.ar_desint, artico.ar_ubicaz, artico.ar_sostit, artico.ar_codalt, artico.ar_gif1, artico.ar_gif2, codarfo.caf_codarfo, artico.ar_flmod, " & _
                                    " CASE WHEN td_serie=' ' THEN Str(td_numord) ELSE Str(td_numord)+'/'+td_serie END AS xx_numdoc, tabciva.tb_desciva As tb_desciva, " & _
                                    " tabciva_1.tb_aliq As Aliq1, tabciva_1.tb_desciva As Desciva1, tabciva_2.tb_aliq As Aliq2, tabciva_2.tb_desciva As Desciva2, tabciva_3.tb_aliq As Aliq3, tabciva_3.tb_desciva As Desciva3, tabciva_4.tb_aliq As Aliq4, tabciva_4.tb_desciva As Desciva4, tabciva_5.tb_aliq As Aliq5, tabciva_5.tb_desciva As Desciva5, tabciva_6.tb_aliq As Aliq6, tabciva_6.tb_desciva As Desciva6, tabciva_7.tb_aliq As Aliq7, tabciva_7.tb_desciva As Desciva7, tabciva_8.tb_aliq As Aliq8, tabciva_8.tb_desciva As Desciva8, destdiv2.dd_nomdest AS dd_nomdest2, destdiv2.dd_inddest AS dd_inddest2, destdiv2.dd_capdest AS dd_capdest2, destdiv2.dd_locdest AS dd_locdest2, destdiv2.dd_prodest AS dd_prodest2, destdiv2.dd_telef AS dd_telef2, destdiv2.dd_stato AS dd_stato2" & _
                                    " FROM anagra INNER JOIN testord LEFT JOIN tabtpbf ON testord.td_tipobf = tabtpbf.tb_codtpbf AND testord.codditt = tabtpbf.codditt" & _
                                    " LEFT JOIN tabpaga ON testord.td_codpaga = tabpaga.tb_codpaga LEFT JOIN tabcage ON testord.td_codagen = tabcage.tb_codcage AND testord.codditt = tabcage.codditt" & _
                                    " LEFT JOIN anagra AS anagra_1 ON tabcage.tb_codforn = anagra_1.an_conto AND tabcage.codditt = anagra_1.codditt" & _
                                    " LEFT JOIN tabmaga ON testord.td_magaz = tabmaga.tb_codmaga AND testord.codditt = tabmaga.codditt LEFT JOIN tabvalu ON testord.td_valuta = tabvalu.tb_codvalu LEFT JOIN tabvett ON testord.td_vettor = tabvett.tb_codvett AND testord.codditt = tabvett.codditt LEFT JOIN destdiv ON testord.td_coddest = destdiv.dd_coddest AND testord.td_conto = destdiv.dd_conto AND testord.codditt = destdiv.codditt" & _
                                    " LEFT JOIN tabcage AS tabcage_1 ON testord.td_codagen2 = tabcage_1.tb_codcage AND testord.codditt = tabcage_1.codditt" & _
                                    " LEFT JOIN anagra AS anagra_2 ON tabcage_1.tb_codforn = anagra_2.an_conto AND tabcage_1.codditt = anagra_2.codditt" & _
                                    " LEFT JOIN tabport ON testord.td_porto = tabport.tb_codport AND testord.codditt = tabport.codditt ON anagra.an_conto = testord.td_conto AND anagra.codditt = testord.codditt" & _
                                    " LEFT JOIN tabciva ON testord.td_codese = tabciva.tb_codciva" & _
                                    " INNER JOIN artico INNER JOIN movord LEFT JOIN commess ON movord.mo_commeca = commess.co_comme AND movord.codditt = commess.codditt " & _
                                    " LEFT JOIN anagra AS anagra_3 ON commess.co_conto = anagra_3.an_conto AND commess.codditt = anagra_3.codditt" & _
                                    " INNER JOIN keyord LEFT JOIN codarfo ON keyord.ko_codart = codarfo.caf_codart AND keyord.ko_conto = codarfo.caf_conto AND keyord.codditt = codarfo.codditt" & _
                                    " ON movord.mo_riga = keyord.ko_riga AND movord.mo_tipork = keyord.ko_tipork AND movord.mo_serie = keyord.ko_serie" & _
                                    " AND movord.mo_anno = keyord.ko_anno AND movord.mo_numord = keyord.ko_numord AND movord.codditt = keyord.codditt ON artico.ar_codart = movord.mo_codart" & _
                                    " AND artico.codditt = movord.codditt ON testord.td_tipork = movord.mo_tipork AND testord.td_serie = movord.mo_serie AND testord.td_anno = movord.mo_anno AND testord.td_numord = movord.mo_numord AND testord.codditt = movord.codditt" & _
                                     " LEFT JOIN analotti ON movord.codditt = analotti.codditt AND movord.mo_codart = analotti.alo_codart AND movord.mo_lotto = analotti.alo_lotto " & _
                                    " LEFT JOIN tabciva AS tabciva_1 ON testord.td_codiva_1 = tabciva_1.tb_codciva" & _
                                    " LEFT JOIN tabciva AS tabciva_2 ON testord.td_codiva_2 = tabciva_2.tb_codciva" & _
                                    " LEFT JOIN tabciva AS tabciva_3 ON testord.td_codiva_3 = tabciva_3.tb_codciva" & _
                                    " LEFT JOIN tabciva AS tabciva_4 ON testord.td_codiva_4 = tabciva_4.tb_codciva" & _
                                    " LEFT JOIN tabciva AS tabciva_5 ON testord.td_codiva_5 = tabciva_5.tb_codciva" & _
                                    " LEFT JOIN tabciva AS tabciva_6 ON testord.td_codiva_6 = tabciva_6.tb_codciva" & _
                                    " LEFT JOIN tabciva AS tabciva_7 ON testord.td_codiva_7 = tabciva_7.tb_codciva" & _
                                    " LEFT JOIN tabciva AS tabciva_8 ON testord.td_codiva_8 = tabciva_8.tb_codciva LEFT JOIN destdiv AS destdiv2 ON testord.td_coddest2 = destdiv2.dd_coddest AND testord.td_conto = destdiv2.dd_conto AND testord.codditt = destdiv2.codditt"

            ' Returned as is; no WHERE or ORDER BY is added here.
            Return strSQLInglobaQuerySQL
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQLInglobaQuerySQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Builds the detail query for offers: testoff headers joined to their movoff lines on the full
    ''' key, including the version td_vers/mo_vers. Every other table is LEFT joined, so an offer
    ''' line stays even without a lead, opportunity, contact, customer or article. Like
    ''' GsorGetQuerySelectFromStampaWord, it has no WHERE.
    ''' </summary>
    Public Overridable Function GsofGetQuerySelectFromStampaWord() As String
        Dim strSQLInglobaQuerySQL As String = ""
        Try
            ' xx_valore applies three line discounts and then two header discounts as successive
            ' percentages. For example, price 20, quantity 3, mo_scont1 10, td_scont1 5 and the
            ' rest 0 give 60 × 0.90 × 0.95 = 51.3. xx_valorev and xx_valoreic repeat this with
            ' mo_prezvalc and mo_preziva. xx_numdoc appends the version: number 57, version 2
            ' gives '57 rev. 2', or '57/B rev. 2' with series B. The og_codlead >= 0 test sits in
            ' organig's ON, so it limits which contact row matches without dropping the offer.
            strSQLInglobaQuerySQL = "SELECT testoff.*, movoff.*, organig.*, " & _
                                     "      leads.le_descr1, leads.le_telef, leads.le_faxtlx, leads.le_email, leads.le_website, " & _
                                     "      leads.le_usaem, leads.le_contatt, leads.le_pariva, leads.le_codfis, leads.le_descr1, leads.le_descr2, " & _
                                     "      leads.le_indir, leads.le_cap, leads.le_citta, leads.le_prov, leads.le_stato, " & _
                                     "      opportun.op_oggetto, (organig.og_descont2 + ' ' + organig.og_descont) As Desopinc, " & _
                                     "      tabtpbf.tb_destpbf, tabpaga.tb_despaga, tabcage.tb_descage, " & _
                                     "      tabvalu.tb_desvalu, tabvalu.tb_nomvalu, " & _
                                     "      tabport.tb_desport, anagra.an_descr1, " & _
                                     "      destdiv.dd_nomdest, destdiv.dd_inddest, destdiv.dd_capdest, destdiv.dd_locdest, destdiv.dd_prodest, destdiv.dd_telef, destdiv.dd_stato, " & _
                                     "      destdiv_1.dd_nomdest AS dd_nomdest_1, destdiv_1.dd_inddest AS dd_inddest_1, destdiv_1.dd_capdest AS dd_capdest_1, " & _
                                     "       destdiv_1.dd_locdest AS dd_locdest_1, destdiv_1.dd_prodest AS dd_prodest_1, destdiv_1.dd_telef AS dd_telef_1, destdiv_1.dd_stato AS dd_stato_1, " & _
                                     "       tabciva.tb_desciva, tabcage_1.tb_descage AS tb_descage_1, " & _
                                     "      anagra_1.an_conto As an_conto_1, anagra_1.an_descr1 As an_descr1_1, anagra_1.an_descr2 As an_descr2_1, anagra_1.an_indir As an_indir_1, anagra_1.an_cap As an_cap_1, anagra_1.an_citta As an_citta_1, anagra_1.an_prov As an_prov_1, anagra_1.an_stato As an_stato_1, anagra_1.an_faxtlx As an_faxtlx_1, anagra_1.an_email As an_email_1, anagra_1.an_usaem As an_usaem_1, anagra_1.an_telef As an_telef_1, anagra_1.an_website As an_website_1, " & _
                                     "       anagra_2.an_conto As an_conto_2, anagra_2.an_descr1 As an_descr1_2, anagra_2.an_descr2 As an_descr2_2, anagra_2.an_indir As an_indir_2, anagra_2.an_cap As an_cap_2, anagra_2.an_citta As an_citta_2, anagra_2.an_prov As an_prov_2, anagra_2.an_stato As an_stato_2, anagra_2.an_faxtlx As an_faxtlx_2, anagra_2.an_email As an_email_2, anagra_2.an_usaem As an_usaem_2, anagra_2.an_telef As an_telef_2, anagra_2.an_website As an_website_2, " & _
                                     "       artico.ar_note, artico.ar_descr, artico.ar_desint, artico.ar_ubicaz, artico.ar_sostit, " & _
                                     "      artico.ar_flmod, artico.ar_codalt, artico.ar_gif1, artico.ar_gif2, tabciva.tb_desciva, " & _
                                     "      movoff.mo_prezzo * movoff.mo_quant * (100 - movoff.mo_scont1) / 100 * (100 - movoff.mo_scont2) / 100 * (100 - movoff.mo_scont3) / 100 * (100 - testoff.td_scont1) / 100 * (100 - testoff.td_scont2) / 100 AS xx_valore, " & _
                                     "      movoff.mo_prezvalc * movoff.mo_quant * (100 - movoff.mo_scont1) / 100 * (100 - movoff.mo_scont2) / 100 * (100 - movoff.mo_scont3) / 100*(100 - testoff.td_scont1) / 100 * (100 - testoff.td_scont2) / 100 AS xx_valorev, " & _
                                     "      movoff.mo_preziva * movoff.mo_quant * (100 - movoff.mo_scont1) / 100 * (100 - movoff.mo_scont2) / 100 * (100 - movoff.mo_scont3) / 100*(100 - testoff.td_scont1) / 100 * (100 - testoff.td_scont2) / 100 AS xx_valoreic, " & _
                                     "      CASE WHEN td_serie = ' ' THEN  cast(td_numord as varchar) + ' rev. ' + cast(td_vers as varchar) ELSE cast(td_numord as varchar) + '/' + td_serie + ' rev. ' + cast(td_vers as varchar) END AS xx_numdoc, " & _
                                     "      tb_desruaz, " & _
                                     "       tabciva_1.tb_aliq As Aliq1, tabciva_1.tb_desciva As Desciva1, " & _
                                     "      tabciva_2.tb_aliq As Aliq2, tabciva_2.tb_desciva As Desciva2, " & _
                                     "      tabciva_3.tb_aliq As Aliq3, tabciva_3.tb_desciva As Desciva3, " & _
                                     "      tabciva_4.tb_aliq As Aliq4, tabciva_4.tb_desciva As Desciva4, " & _
                                     "      tabciva_5.tb_aliq As Aliq5, tabciva_5.tb_desciva As Desciva5, " & _
                                     "      tabciva_6.tb_aliq As Aliq6, tabciva_6.tb_desciva As Desciva6, " & _
                                     "      tabciva_7.tb_aliq As Aliq7, tabciva_7.tb_desciva As Desciva7, " & _
                                     "      tabciva_8.tb_aliq As Aliq8, tabciva_8.tb_desciva As Desciva8  FROM testoff   " & _
                                     "  INNER JOIN movoff ON testoff.codditt = movoff.codditt AND testoff.td_tipork = movoff.mo_tipork " & _
                                     "AND testoff.td_anno = movoff.mo_anno AND testoff.td_serie = movoff.mo_serie " & _
                                     "AND testoff.td_numord = movoff.mo_numord AND testoff.td_vers = movoff.mo_vers  " & _
                                     "  LEFT JOIN leads ON testoff.codditt = leads.codditt AND testoff.td_codlead = leads.le_codlead  " & _
                                     "  LEFT JOIN opportun ON testoff.codditt = opportun.codditt AND testoff.td_codoppo = opportun.op_codoppo  " & _
                                     "  LEFT JOIN organig ON testoff.codditt = organig.codditt AND testoff.td_opnomeinc = organig.og_coperat AND og_codlead >= 0  " & _
                                     "  LEFT JOIN tabtpbf ON testoff.codditt = tabtpbf.codditt AND testoff.td_tipobf = tabtpbf.tb_codtpbf  " & _
                                     "  LEFT JOIN tabpaga ON testoff.td_codpaga = tabpaga.tb_codpaga  " & _
                                     "  LEFT JOIN tabcage ON testoff.codditt = tabcage.codditt AND testoff.td_codagen = tabcage.tb_codcage  " & _
                                     "  LEFT JOIN tabvalu ON testoff.td_valuta = tabvalu.tb_codvalu  " & _
                                     "  LEFT JOIN tabport ON testoff.codditt = tabport.codditt AND testoff.td_porto = tabport.tb_codport  " & _
                                     "  LEFT JOIN anagra ON testoff.codditt = anagra.codditt AND testoff.td_conto = anagra.an_conto  " & _
                                     "  LEFT JOIN destdiv ON testoff.codditt = destdiv.codditt AND testoff.td_conto = destdiv.dd_conto AND testoff.td_coddest = destdiv.dd_coddest  " & _
                                     "  LEFT JOIN destdiv As destdiv_1 ON testoff.codditt = destdiv_1.codditt AND testoff.td_conto = destdiv_1.dd_conto AND testoff.td_coddest2 = destdiv_1.dd_coddest  " & _
                                     "  LEFT JOIN tabciva ON testoff.td_codese = tabciva.tb_codciva  " & _
                                     "  LEFT JOIN tabcage As tabcage_1 ON testoff.codditt = tabcage_1.codditt AND testoff.td_codagen2 = tabcage_1.tb_codcage  " & _
                                     "  LEFT JOIN anagra As anagra_1 ON tabcage.codditt = anagra_1.codditt AND tabcage.tb_codforn = anagra_1.an_conto  " & _
                                     "  LEFT JOIN anagra As anagra_2 ON tabcage_1.codditt = anagra_2.codditt AND tabcage_1.tb_codforn = anagra_2.an_conto  " & _
                                     "  LEFT JOIN artico ON movoff.codditt = artico.codditt AND movoff.mo_codart = artico.ar_codart  " & _
                                     "  LEFT JOIN tabruaz ON organig.og_codruaz = tabruaz.tb_codruaz  " & _
                                     "  LEFT JOIN tabciva AS tabciva_1 ON testoff.td_codiva_1 = tabciva_1.tb_codciva  " & _
                                     "  LEFT JOIN tabciva AS tabciva_2 ON testoff.td_codiva_2 = tabciva_2.tb_codciva  " & _
                                     "  LEFT JOIN tabciva AS tabciva_3 ON testoff.td_codiva_3 = tabciva_3.tb_codciva  " & _
                                     "  LEFT JOIN tabciva AS tabciva_4 ON testoff.td_codiva_4 = tabciva_4.tb_codciva  " & _
                                     "  LEFT JOIN tabciva AS tabciva_5 ON testoff.td_codiva_5 = tabciva_5.tb_codciva  " & _
                                     "  LEFT JOIN tabciva AS tabciva_6 ON testoff.td_codiva_6 = tabciva_6.tb_codciva  " & _
                                     "  LEFT JOIN tabciva AS tabciva_7 ON testoff.td_codiva_7 = tabciva_7.tb_codciva  " & _
                                     "  LEFT JOIN tabciva AS tabciva_8 ON testoff.td_codiva_8 = tabciva_8.tb_codciva"

            ' tabruaz is reached through organig's og_codruaz, so its join must stay after
            ' organig's. The string is returned unfiltered and unordered.
            Return strSQLInglobaQuerySQL
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQLInglobaQuerySQL, oApp.InfoError, "", False))
        End Try

    End Function

    '20049
    Public Overridable Function GetQueryStampaWord(ByVal strDitta As String, ByVal strTipork As String, _
                                   ByVal stredSerie As String, _
                                   ByVal stredNumordini As String, ByVal stredNumordfin As String, _
                                   ByVal stredContoini As String, ByVal stredContofin As String, _
                                   ByVal strDatordini As String, ByVal strDatordfin As String, ByVal strConsOrdini As String, ByVal strConsOrdFin As String, _
                                   ByVal stredCommecaini As String, ByVal stredCommecafin As String, _
                                   ByVal strRiga As String, ByVal strRigafin As String, _
                                   ByVal stredAnno As String, _
                                   ByVal bedCoddestini As Boolean, ByVal stredCoddestini As String, ByVal stredCoddestfin As String, ByVal stredCodagen As String, _
                                   ByVal stredZona As String, ByVal bopStorico0 As Boolean, ByVal bopStorico1 As Boolean, ByVal bopStampati0 As Boolean, ByVal bopStampati1 As Boolean, _
                                   ByVal bopRiga0 As Boolean, ByVal bopRiga1 As Boolean, ByVal stredCodcfam As String, _
                                   ByVal bModTCO As Boolean, ByVal bckSelAnnoStag As Boolean, ByVal stredAnnotco As String, ByVal stredCodstag As String, ByVal bUsaKeyOrdWord As Boolean, ByVal bckCliForn As Boolean, _
                                   ByVal strQuery As String, _
                                   ByVal bNonConfermato As Boolean, ByVal bConfermato As Boolean) As String
        ' Overload without a selection list. It forwards every argument unchanged plus nCodlsel 0.
        ' ComponiWhereStampaWord adds the account-list filter only for values above 0, so none is
        ' added.
        Try
            Return GetQueryStampaWord(strDitta, strTipork, stredSerie, stredNumordini, stredNumordfin, stredContoini, stredContofin, strDatordini, strDatordfin, strConsOrdini, strConsOrdFin, stredCommecaini, stredCommecafin, strRiga, strRigafin, stredAnno, bedCoddestini, stredCoddestini, stredCoddestfin, stredCodagen, stredZona, bopStorico0, bopStorico1, bopStampati0, bopStampati1, bopRiga0, bopRiga1, stredCodcfam, bModTCO, bckSelAnnoStag, stredAnnotco, stredCodstag, bUsaKeyOrdWord, bckCliForn, strQuery, bNonConfermato, bConfermato, 0)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    '20047 - riclassificazioni per gestione carta intestata (xx_*)
    Public Overridable Function GetQueryStampaWord(ByVal strDitta As String, ByVal strTipork As String, _
                                   ByVal stredSerie As String, _
                                   ByVal stredNumordini As String, ByVal stredNumordfin As String, _
                                   ByVal stredContoini As String, ByVal stredContofin As String, _
                                   ByVal strDatordini As String, ByVal strDatordfin As String, ByVal strConsOrdini As String, ByVal strConsOrdFin As String, _
                                   ByVal stredCommecaini As String, ByVal stredCommecafin As String, _
                                   ByVal strRiga As String, ByVal strRigafin As String, _
                                   ByVal stredAnno As String, _
                                   ByVal bedCoddestini As Boolean, ByVal stredCoddestini As String, ByVal stredCoddestfin As String, ByVal stredCodagen As String, _
                                   ByVal stredZona As String, ByVal bopStorico0 As Boolean, ByVal bopStorico1 As Boolean, ByVal bopStampati0 As Boolean, ByVal bopStampati1 As Boolean, _
                                   ByVal bopRiga0 As Boolean, ByVal bopRiga1 As Boolean, ByVal stredCodcfam As String, _
                                   ByVal bModTCO As Boolean, ByVal bckSelAnnoStag As Boolean, ByVal stredAnnotco As String, ByVal stredCodstag As String, ByVal bUsaKeyOrdWord As Boolean, ByVal bckCliForn As Boolean, _
                                   ByVal strQuery As String, _
                                   ByVal bNonConfermato As Boolean, ByVal bConfermato As Boolean, _
                                   ByVal nCodlsel As Integer) As String
        ' Full Word query. The WHERE from ComponiWhereStampaWord is applied to the key query of
        ' GetQuerySelectFromStampaWord, InglobaQuerySQL joins that back to the full detail, and an
        ' ORDER BY chosen by bckCliForn is added last.
        Dim strSQLGetQueryStampaWord As String = ""
        ' Holds the condition only, without the WHERE keyword, which is added where it is used.
        Dim strWHERE As String = ""
        Try
            Dim nomevar As Object = Nothing
            ' arrPar lists the arguments in declaration order, so a custom handler reads them by
            ' position. Any new parameter must be inserted here at the same position.
            Dim arrPar As New ArrayList(New Object() {strDitta, strTipork, _
                                                          stredSerie, _
                                                          stredNumordini, stredNumordfin, _
                                                          stredContoini, stredContofin, _
                                                          strDatordini, strDatordfin, strConsOrdini, strConsOrdFin, _
                                                          stredCommecaini, stredCommecafin, _
                                                          strRiga, strRigafin, stredAnno, bedCoddestini, stredCoddestini, stredCoddestfin, stredCodagen, stredZona, bopStorico0, bopStorico1, bopStampati0, bopStampati1, bopRiga0, bopRiga1, stredCodcfam, bModTCO, bckSelAnnoStag, stredAnnotco, stredCodstag, bUsaKeyOrdWord, bckCliForn, strQuery, bNonConfermato, bConfermato, nCodlsel})
            ' When a custom implementation handles the call, its result in nomevar is returned as
            ' the query and none of the standard building below runs.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), arrPar, nomevar) Then Return NTSCStr(nomevar)

            ' bckCliForn is not passed on; it affects only the ordering chosen below.
            strWHERE = ComponiWhereStampaWord(strDitta, strTipork, stredSerie, stredNumordini, stredNumordfin, stredContoini, stredContofin, strDatordini, strDatordfin, strConsOrdini, strConsOrdFin, stredCommecaini, stredCommecafin, strRiga, strRigafin, stredAnno, bedCoddestini, stredCoddestini, stredCoddestfin, stredCodagen, stredZona, bopStorico0, bopStorico1, bopStampati0, bopStampati1, bopRiga0, bopRiga1, stredCodcfam, bModTCO, bckSelAnnoStag, stredAnnotco, stredCodstag, bUsaKeyOrdWord, strQuery, bNonConfermato, bConfermato, nCodlsel)

            ' The WHERE goes into the inner key query, not the outer one. Filters on joined
            ' columns therefore pick lines before InglobaQuerySQL expands them to full detail.
            strSQLGetQueryStampaWord = strSQLGetQueryStampaWord & GetQuerySelectFromStampaWord() & " WHERE  " & strWHERE
            strSQLGetQueryStampaWord = InglobaQuerySQL(strSQLGetQueryStampaWord)

            ' The default order is series, order number, line and line delivery date. With
            ' bckCliForn, orders are first grouped by customer account td_conto and the delivery
            ' date drops out of the sort.
            If Not bckCliForn Then
                strSQLGetQueryStampaWord = strSQLGetQueryStampaWord & " ORDER BY testord.td_serie, testord.td_numord, mo_riga, mo_datcons"
            Else
                strSQLGetQueryStampaWord = strSQLGetQueryStampaWord & " ORDER BY testord.td_conto, testord.td_serie, testord.td_numord, mo_riga"
            End If

            Return strSQLGetQueryStampaWord
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQLGetQueryStampaWord, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Overload without a selection list. It forwards to the full version with nCodlsel 0, so no
    ''' listsel condition is added.
    ''' </summary>
    Public Overridable Function ComponiWhereStampaWord(ByVal strDitta As String, ByVal strTipork As String, ByVal stredSerie As String, ByVal stredNumordini As String, ByVal stredNumordfin As String, ByVal stredContoini As String, ByVal stredContofin As String, ByVal strDatordini As String, ByVal strDatordfin As String, ByVal strConsOrdini As String, ByVal strConsOrdFin As String, ByVal stredCommecaini As String, ByVal stredCommecafin As String, ByVal strRiga As String, ByVal strRigafin As String, ByVal stredAnno As String, ByVal bedCoddestini As Boolean, ByVal stredCoddestini As String, ByVal stredCoddestfin As String, ByVal stredCodagen As String, ByVal stredZona As String, ByVal bopStorico0 As Boolean, ByVal bopStorico1 As Boolean, ByVal bopStampati0 As Boolean, ByVal bopStampati1 As Boolean, ByVal bopRiga0 As Boolean, ByVal bopRiga1 As Boolean, ByVal stredCodcfam As String, ByVal bModTCO As Boolean, ByVal bckSelAnnoStag As Boolean, ByVal stredAnnotco As String, ByVal stredCodstag As String, ByVal bUsaKeyOrdWord As Boolean, ByVal strQuery As String, ByVal bNonConfermato As Boolean, ByVal bConfermato As Boolean) As String
        Try
            Return ComponiWhereStampaWord(strDitta, strTipork, stredSerie, stredNumordini, stredNumordfin, stredContoini, stredContofin, strDatordini, strDatordfin, strConsOrdini, strConsOrdFin, stredCommecaini, stredCommecafin, strRiga, strRigafin, stredAnno, bedCoddestini, stredCoddestini, stredCoddestfin, stredCodagen, stredZona, bopStorico0, bopStorico1, bopStampati0, bopStampati1, bopRiga0, bopRiga1, stredCodcfam, bModTCO, bckSelAnnoStag, stredAnnotco, stredCodstag, bUsaKeyOrdWord, strQuery, bNonConfermato, bConfermato, 0)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    '20047 - riclassificazioni per gestione carta intestata (xx_*)
    Public Overridable Function ComponiWhereStampaWord(ByVal strDitta As String, ByVal strTipork As String, ByVal stredSerie As String, ByVal stredNumordini As String, ByVal stredNumordfin As String, ByVal stredContoini As String, ByVal stredContofin As String, ByVal strDatordini As String, ByVal strDatordfin As String, ByVal strConsOrdini As String, ByVal strConsOrdFin As String, ByVal stredCommecaini As String, ByVal stredCommecafin As String, ByVal strRiga As String, ByVal strRigafin As String, ByVal stredAnno As String, ByVal bedCoddestini As Boolean, ByVal stredCoddestini As String, ByVal stredCoddestfin As String, ByVal stredCodagen As String, ByVal stredZona As String, ByVal bopStorico0 As Boolean, ByVal bopStorico1 As Boolean, ByVal bopStampati0 As Boolean, ByVal bopStampati1 As Boolean, ByVal bopRiga0 As Boolean, ByVal bopRiga1 As Boolean, ByVal stredCodcfam As String, ByVal bModTCO As Boolean, ByVal bckSelAnnoStag As Boolean, ByVal stredAnnotco As String, ByVal stredCodstag As String, ByVal bUsaKeyOrdWord As Boolean, ByVal strQuery As String, ByVal bNonConfermato As Boolean, ByVal bConfermato As Boolean, ByVal nCodlsel As Integer) As String
        ' Composes the shared condition, without the WHERE keyword, over testord, movord and
        ' whatever the caller's FROM joins. Company and order type are always required; each other
        ' fixed condition is appended with a leading " AND " only when its parameter is set.
        ' Columns such as an_zona, mo_flevas and ko_magaz are unqualified, so the caller's FROM
        ' must join anagra and movord, and keyord when bUsaKeyOrdWord is True.
        Dim strSQLComponiWhereStampaWord As String = ""
        Try
            Dim nomevar As Object = Nothing
            Dim arrPar As New ArrayList(New Object() {strDitta, _
                                                        strTipork, _
                                                        stredSerie, _
                                                        stredNumordini, _
                                                        stredNumordfin, _
                                                        stredContoini, _
                                                        stredContofin, _
                                                        strDatordini, strDatordfin, strConsOrdini, strConsOrdFin, _
                                                        stredCommecaini, stredCommecafin, _
                                                        strRiga, strRigafin, _
                                                        stredAnno, _
                                                        bedCoddestini, _
                                                        stredCoddestini, _
                                                        stredCoddestfin, _
                                                        stredCodagen, _
                                                        stredZona, _
                                                        bopStorico0, _
                                                        bopStorico1, _
                                                        bopStampati0, _
                                                        bopStampati1, _
                                                        bopRiga0, _
                                                        bopRiga1, stredCodcfam, bModTCO, bckSelAnnoStag, stredAnnotco, stredCodstag, bUsaKeyOrdWord, strQuery, bNonConfermato, bConfermato, nCodlsel})
            ' A custom handler's result replaces the whole composed condition.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), arrPar, nomevar) Then Return NTSCStr(nomevar)

            ' IIf returns Object and evaluates both branches, hence the .ToString on each part; an
            ' empty branch adds nothing. Paired flags are independent. bopStorico0 alone keeps
            ' td_flevas 'N' and bopStorico1 alone keeps 'S'. Neither keeps both, and both together
            ' add contradictory conditions that match no row. The same holds for the td_flstam,
            ' mo_flevas and td_confermato pairs. td_anno is added when the year is nonzero, and
            ' td_codagen and an_zona only when positive.
            strSQLComponiWhereStampaWord = " testord.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND td_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                                                    IIf(stredSerie <> "", " AND td_serie = " & CLN__STD.CStrSQL(stredSerie), "").ToString & _
                                                    IIf(NTSCInt(stredAnno) <> 0, " AND td_anno = " & NTSCInt(stredAnno), "").ToString & _
                                                    IIf(NTSCInt(stredCodagen) > 0, " AND td_codagen = " & NTSCInt(stredCodagen), "").ToString & _
                                                    IIf(NTSCInt(stredZona) > 0, " AND an_zona = " & NTSCInt(stredZona), "").ToString & _
                                                    IIf(bopStorico0 = True, " AND td_flevas = 'N'", "").ToString & _
                                                    IIf(bopStorico1 = True, " AND td_flevas = 'S'", "").ToString & _
                                                    IIf(bopStampati0 = True, " AND td_flstam = 'N'", "").ToString & _
                                                    IIf(bopStampati1 = True, " AND td_flstam = 'S'", "").ToString & _
                                                    IIf(bopRiga0 = True, " AND mo_flevas = 'C'", "").ToString & _
                                                    IIf(bopRiga1 = True, " AND mo_flevas = 'S'", "").ToString & _
                                                    IIf(bNonConfermato = True, " AND td_confermato = 'N'", "").ToString & _
                                                    IIf(bConfermato = True, " AND td_confermato = 'S'", "").ToString & _
                                                    IIf(stredCodcfam <> "", " AND td_codcfam = " & CLN__STD.CStrSQL(stredCodcfam), "").ToString & _
                                                    IIf(bUsaKeyOrdWord = True, " AND ko_magaz = mo_magaz", "").ToString

            ' A numeric range is skipped when it is the full span 0 to 999999999. Any other bound
            ' writes both ends, so start 100 with the default end gives "td_numord between 100 AND
            ' 999999999".
            If (NTSCInt(stredNumordini) <> 0) Or (NTSCInt(stredNumordfin) <> 999999999) Then
                strSQLComponiWhereStampaWord = strSQLComponiWhereStampaWord & " AND td_numord between " & NTSCInt(stredNumordini) & " AND " & NTSCInt(stredNumordfin)
            End If

            If (NTSCInt(stredContoini) <> 0) Or (NTSCInt(stredContofin) <> 999999999) Then
                ' The customer account range follows the same full-span rule. Combined with the
                ' listsel filter below, both must hold, so a listed account outside the range is
                ' still excluded.
                strSQLComponiWhereStampaWord = strSQLComponiWhereStampaWord & " AND td_conto BETWEEN " & NTSCInt(stredContoini) & " AND " & NTSCInt(stredContofin)
            End If

            If (NTSCInt(stredCommecaini) <> 0) Or (NTSCInt(stredCommecafin) <> 999999999) Then
                ' The job range is tested on the header field td_commeca, not on the line's
                ' mo_commeca.
                strSQLComponiWhereStampaWord = strSQLComponiWhereStampaWord & " AND td_commeca BETWEEN " & NTSCInt(stredCommecaini) & " AND " & NTSCInt(stredCommecafin)
            End If

            ' A date range is skipped only when it equals the 01/01/1900 to 31/12/2099 defaults,
            ' compared as dates through NTSCDate. Otherwise both bounds are written with CDataSQL.
            If (NTSCDate(strDatordini) <> NTSCDate(IntSetDate("01/01/1900"))) Or (NTSCDate(strDatordfin) <> NTSCDate(IntSetDate("31/12/2099"))) Then
                strSQLComponiWhereStampaWord = strSQLComponiWhereStampaWord & " AND td_datord BETWEEN " & CDataSQL(strDatordini) & " AND " & CDataSQL(strDatordfin)
            End If

            If (NTSCDate(strConsOrdini) <> NTSCDate(IntSetDate("01/01/1900"))) Or (NTSCDate(strConsOrdFin) <> NTSCDate(IntSetDate("31/12/2099"))) Then
                ' Filters the header delivery date td_datcons; the line delivery date has its own
                ' range below.
                strSQLComponiWhereStampaWord = strSQLComponiWhereStampaWord & " AND td_datcons BETWEEN " & CDataSQL(strConsOrdini) & " AND " & CDataSQL(strConsOrdFin)
            End If

            ' strRiga and strRigafin are dates and filter the line delivery date
            ' movord.mo_datcons. This range can therefore select some lines of an order and not
            ' others.
            If (NTSCDate(strRiga) <> NTSCDate(IntSetDate("01/01/1900"))) Or (NTSCDate(strRigafin) <> NTSCDate(IntSetDate("31/12/2099"))) Then
                strSQLComponiWhereStampaWord = strSQLComponiWhereStampaWord & " AND movord.mo_datcons BETWEEN " & CDataSQL(strRiga) & " AND " & CDataSQL(strRigafin)
            End If

            ' The destination range applies only when bedCoddestini is True, and even then is
            ' skipped at the full span.
            If bedCoddestini = True Then
                If (NTSCInt(stredCoddestini) <> 0) Or (NTSCInt(stredCoddestfin) <> 999999999) Then
                    strSQLComponiWhereStampaWord = strSQLComponiWhereStampaWord & " AND td_coddest BETWEEN " & NTSCInt(stredCoddestini) & " AND " & NTSCInt(stredCoddestfin)
                End If
            End If

            ' A positive nCodlsel restricts orders to accounts listed in listsel under that code
            ' for the same company. RitornaLISTSEL reads the same rows.
            If nCodlsel > 0 Then
                strSQLComponiWhereStampaWord = strSQLComponiWhereStampaWord & " AND td_conto IN (SELECT lse_conto FROM listsel WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND lse_codlsel = " & nCodlsel & ")"
            End If

            ' Season filters need both bModTCO and bckSelAnnoStag. Each value is then added only
            ' when positive, so a year of 0 still lets the season code filter apply on its own.
            If bModTCO And bckSelAnnoStag Then
                If NTSCInt(stredAnnotco) > 0 Then strSQLComponiWhereStampaWord = strSQLComponiWhereStampaWord & " AND td_annotco = " & NTSCInt(stredAnnotco)
                If NTSCInt(stredCodstag) > 0 Then strSQLComponiWhereStampaWord = strSQLComponiWhereStampaWord & " AND td_codstag = " & NTSCInt(stredCodstag)
            End If

            ' TraduciWhere receives strQuery and the composed condition as the last step, after
            ' all fixed filters are in place.
            TraduciWhere(strQuery, strSQLComponiWhereStampaWord)

            ' Returned without a leading WHERE; callers add " WHERE " themselves.
            Return strSQLComponiWhereStampaWord
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQLComponiWhereStampaWord, oApp.InfoError, "", False))
        End Try
    End Function
    '*** 20049 - stampa in word ordini

    '*** Custom = 20024 - Selezione/Deselezione/Preview 
    Public Overridable Function ReportExist(ByVal strDitta As String, ByVal stredDatordini As String, ByVal stredDatordfin As String, ByVal stredDataCons As String, ByVal stredDataConsfin As String, ByVal stredRiga As String, ByVal stredRigafin As String, ByVal strcbTipork As String, ByVal stredSerie As String, ByVal stredNumordini As String, ByVal stredNumordfin As String, ByVal stredContoini As String, ByVal stredContofin As String, ByVal stredCommecaini As String, ByVal stredCommecafin As String, ByVal stredAnno As String, ByVal bedCoddestini As Boolean, ByVal stredCoddestini As String, ByVal stredCoddestfin As String, ByVal nTipostampa As Integer, ByVal stredCodagen As String, ByVal stredZona As String, ByVal bopStorico0 As Boolean, ByVal bopStorico1 As Boolean, ByVal bopStampati0 As Boolean, ByVal bopStampati1 As Boolean, ByVal bopRiga0 As Boolean, ByVal bopRiga1 As Boolean, ByVal stredCodcfam As String, ByVal bModTCO As Boolean, ByVal bckSelAnnoStag As Boolean, ByVal stredAnnotco As String, ByVal stredCodstag As String, ByVal strQuery As String, ByRef ds As System.Data.DataSet, ByVal bNonConfermato As Boolean, ByVal bConfermato As Boolean) As Boolean
        Try
            ' Overload without a selection list; forwards with nCodlsel 0.
            Return ReportExist(strDitta, stredDatordini, stredDatordfin, stredDataCons, stredDataConsfin, stredRiga, stredRigafin, strcbTipork, stredSerie, stredNumordini, stredNumordfin, stredContoini, stredContofin, stredCommecaini, stredCommecafin, stredAnno, bedCoddestini, stredCoddestini, stredCoddestfin, nTipostampa, stredCodagen, stredZona, bopStorico0, bopStorico1, bopStampati0, bopStampati1, bopRiga0, bopRiga1, stredCodcfam, bModTCO, bckSelAnnoStag, stredAnnotco, stredCodstag, strQuery, ds, bNonConfermato, bConfermato, 0)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    '20049 - Stampa in word ordini
    Public Overridable Function ReportExist(ByVal strDitta As String, ByVal stredDatordini As String, ByVal stredDatordfin As String, _
                                                ByVal stredDataCons As String, ByVal stredDataConsfin As String, _
                                                ByVal stredRiga As String, ByVal stredRigafin As String, _
                                            ByVal strcbTipork As String, ByVal stredSerie As String, ByVal stredNumordini As String, ByVal stredNumordfin As String, _
                                            ByVal stredContoini As String, ByVal stredContofin As String, _
                                            ByVal stredCommecaini As String, ByVal stredCommecafin As String, _
                                            ByVal stredAnno As String, ByVal bedCoddestini As Boolean, ByVal stredCoddestini As String, ByVal stredCoddestfin As String, _
                                            ByVal nTipostampa As Integer, ByVal stredCodagen As String, ByVal stredZona As String, ByVal bopStorico0 As Boolean, ByVal bopStorico1 As Boolean, ByVal bopStampati0 As Boolean, ByVal bopStampati1 As Boolean, ByVal bopRiga0 As Boolean, ByVal bopRiga1 As Boolean, ByVal stredCodcfam As String, ByVal bModTCO As Boolean, ByVal bckSelAnnoStag As Boolean, ByVal stredAnnotco As String, ByVal stredCodstag As String, _
                                            ByVal strQuery As String, ByRef ds As System.Data.DataSet, _
                                            ByVal bNonConfermato As Boolean, ByVal bConfermato As Boolean, _
                                            ByVal nCodlsel As Integer) As Boolean
        ' Finds the order headers that match the selection, one row per order, and puts them in
        ' ds. The caller decides from ds whether anything exists.
        Dim strSQLReportExist As String = ""
        Dim strWHERE As String = ""
        Try
            Dim nomevar As Object = Nothing
            ' In arrPar, ds sits at index 34, which the next line relies on.
            Dim arrPar As New ArrayList(New Object() {strDitta, _
                                         stredDatordini, stredDatordfin, _
                                         stredDataCons, stredDataConsfin, _
                                         stredRiga, stredRigafin, _
                                         strcbTipork, stredSerie, _
                                         stredNumordini, stredNumordfin, _
                                         stredContoini, stredContofin, _
                                         stredCommecaini, stredCommecafin, _
                                         stredAnno, bedCoddestini, _
                                         stredCoddestini, stredCoddestfin, _
                                         nTipostampa, stredCodagen, _
                                         stredZona, bopStorico0, _
                                         bopStorico1, bopStampati0, _
                                         bopStampati1, _
                                         bopRiga0, bopRiga1, stredCodcfam, bModTCO, bckSelAnnoStag, stredAnnotco, stredCodstag, strQuery, ds, bNonConfermato, bConfermato, nCodlsel})
            ' A custom handler may replace the DataSet inside arrPar, since a ByRef parameter
            ' cannot travel through an ArrayList. Reading index 34 back hands that DataSet to the
            ' caller along with the handler's result.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), arrPar, nomevar) Then ds = CType(arrPar(34), System.Data.DataSet) : Return CBool(nomevar)


            ' Arguments are reordered to fit ComponiWhereStampaWord's signature, where the order
            ' type comes before the date ranges. bUsaKeyOrdWord is forced to False because this
            ' query joins no keyord, so ko_magaz could not be resolved.
            strWHERE = ComponiWhereStampaWord(strDitta, strcbTipork, stredSerie, stredNumordini, stredNumordfin, stredContoini, stredContofin, stredDatordini, stredDatordfin, stredDataCons, stredDataConsfin, stredCommecaini, stredCommecafin, stredRiga, stredRigafin, stredAnno, bedCoddestini, stredCoddestini, stredCoddestfin, stredCodagen, stredZona, bopStorico0, bopStorico1, bopStampati0, bopStampati1, bopRiga0, bopRiga1, stredCodcfam, bModTCO, bckSelAnnoStag, stredAnnotco, stredCodstag, False, strQuery, bNonConfermato, bConfermato, nCodlsel)

            ' nTipostampa adds a header condition on td_valuta and td_scorpo. Value 1 means
            ' td_valuta 0 with td_scorpo 'N', 2 means td_valuta 0 with 'S', and 3 means nonzero
            ' td_valuta with 'N'. Any other value, such as 0, adds nothing. AggiornaTestord
            ' applies the same mapping.
            Select Case nTipostampa
                Case 1
                    strWHERE = strWHERE & " AND TESTORD.td_valuta = 0 AND TESTORD.td_scorpo = 'N'"
                Case 2
                    strWHERE = strWHERE & " AND TESTORD.td_valuta = 0 AND TESTORD.td_scorpo = 'S'"
                Case 3
                    strWHERE = strWHERE & " AND TESTORD.td_valuta <> 0 AND TESTORD.td_scorpo = 'N'"
            End Select

            ' Joins only movord and anagra, enough for the line conditions and an_zona. DISTINCT
            ' reduces the matching lines to one row per order key, sorted by that key.
            strSQLReportExist = "SELECT DISTINCT testord.codditt, td_tipork, td_anno, td_serie, td_numord " & _
                                 " FROM testord  " & _
                                 " INNER JOIN movord ON testord.codditt = movord.codditt AND " & _
                                 "testord.td_tipork = movord.mo_tipork AND " & _
                                 "testord.td_anno = movord.mo_anno AND " & _
                                 "testord.td_serie = movord.mo_serie AND " & _
                                 "testord.td_numord = movord.mo_numord " & _
                                 "INNER JOIN anagra ON anagra.codditt = testord.codditt AND anagra.an_conto = testord.td_conto WHERE " & strWHERE & " ORDER BY td_tipork, td_anno, td_serie, td_numord"

            ' The recordset is assigned straight to the ByRef ds, replacing whatever the caller
            ' passed in.
            ds = OpenRecordset(strSQLReportExist, CLE__APP.DBTIPO.DBAZI, "ANAGRA", Nothing, Nothing)
            ' True is returned whenever the query runs, even with no rows; failures surface as
            ' NTSException instead.
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQLReportExist, oApp.InfoError, "", False))
        End Try
    End Function

    '20049 - Stampa in PDF ordini
    Public Overridable Function GetQueryStampaPDF( _
            ByVal strDitta As String, ByVal strTipork As String, _
            ByVal stredSerie As String, _
            ByVal stredNumordini As String, ByVal stredNumordfin As String, _
            ByVal stredContoini As String, ByVal stredContofin As String, _
            ByVal strDatordini As String, ByVal strDatordfin As String, _
            ByVal strConsOrdini As String, ByVal strConsOrdFin As String, _
            ByVal stredCommecaini As String, ByVal stredCommecafin As String, _
            ByVal strRiga As String, ByVal strRigafin As String, _
            ByVal stredAnno As String, _
            ByVal bedCoddestini As Boolean, ByVal stredCoddestini As String, ByVal stredCoddestfin As String, _
            ByVal stredCodagen As String, ByVal stredZona As String, _
            ByVal bopStorico0 As Boolean, ByVal bopStorico1 As Boolean, _
            ByVal bopStampati0 As Boolean, ByVal bopStampati1 As Boolean, _
            ByVal bopRiga0 As Boolean, ByVal bopRiga1 As Boolean, _
            ByVal stredCodcfam As String, _
            ByVal bModTCO As Boolean, ByVal bckSelAnnoStag As Boolean, ByVal stredAnnotco As String, ByVal stredCodstag As String, ByVal bUsaKeyOrdWord As Boolean, ByVal bckCliForn As Boolean, _
            ByRef strQueryGetDocUnico As String, ByVal strQuery As String, _
            ByVal bNonConfermato As Boolean, ByVal bConfermato As Boolean) As String

        Try

            ' Forwards with nCodlsel 0 and passes strQueryGetDocUnico ByRef through to the full
            ' overload, so the caller still receives the second query.
            Dim strSQLGetQueryStampaPDF As String = GetQueryStampaPDF(strDitta, strTipork, stredSerie, stredNumordini, stredNumordfin, stredContoini, stredContofin, strDatordini, strDatordfin, strConsOrdini, strConsOrdFin, stredCommecaini, stredCommecafin, strRiga, strRigafin, stredAnno, bedCoddestini, stredCoddestini, stredCoddestfin, stredCodagen, stredZona, bopStorico0, bopStorico1, bopStampati0, bopStampati1, bopRiga0, bopRiga1, stredCodcfam, bModTCO, bckSelAnnoStag, stredAnnotco, stredCodstag, bUsaKeyOrdWord, bckCliForn, strQueryGetDocUnico, strQuery, bNonConfermato, bConfermato, 0)

            Return strSQLGetQueryStampaPDF
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try
    End Function


    '20049 - Stampa in PDF ordini
    Public Overridable Function GetQueryStampaPDF(ByVal strDitta As String, ByVal strTipork As String, _
                               ByVal stredSerie As String, _
                               ByVal stredNumordini As String, ByVal stredNumordfin As String, _
                               ByVal stredContoini As String, ByVal stredContofin As String, _
                               ByVal strDatordini As String, ByVal strDatordfin As String, _
                               ByVal strConsOrdini As String, ByVal strConsOrdFin As String, _
                               ByVal stredCommecaini As String, ByVal stredCommecafin As String, _
                               ByVal strRiga As String, ByVal strRigafin As String, _
                               ByVal stredAnno As String, _
                               ByVal bedCoddestini As Boolean, ByVal stredCoddestini As String, ByVal stredCoddestfin As String, _
                               ByVal stredCodagen As String, ByVal stredZona As String, _
                               ByVal bopStorico0 As Boolean, ByVal bopStorico1 As Boolean, _
                               ByVal bopStampati0 As Boolean, ByVal bopStampati1 As Boolean, _
                               ByVal bopRiga0 As Boolean, ByVal bopRiga1 As Boolean, _
                               ByVal stredCodcfam As String, _
                               ByVal bModTCO As Boolean, ByVal bckSelAnnoStag As Boolean, ByVal stredAnnotco As String, ByVal stredCodstag As String, ByVal bUsaKeyOrdWord As Boolean, ByVal bckCliForn As Boolean, _
                               ByRef strQueryGetDocUnico As String, ByVal strQuery As String, _
                               ByVal bNonConfermato As Boolean, ByVal bConfermato As Boolean, _
                               ByVal nCodlsel As Integer) As String

        ' Returns a query listing each matching order once, with its currency, scorpo flag,
        ' customer and agent. Through strQueryGetDocUnico, it also hands back a second query with
        ' one row per combination of order type, currency and scorpo.
        Dim strSQLGetQueryStampaPDF As String = ""
        ' The condition is built once and used in both queries, so the two always cover the same
        ' orders.
        Dim strWHERE As String = ""
        Try
            Dim nomevar As Object = Nothing
            Dim arrPar As New ArrayList(New Object() {strDitta, strTipork, _
                                                          stredSerie, _
                                                          stredNumordini, stredNumordfin, _
                                                          stredContoini, stredContofin, _
                                                          strDatordini, strDatordfin, strConsOrdini, strConsOrdFin, _
                                                          stredCommecaini, stredCommecafin, _
                                                          strRiga, strRigafin, stredAnno, bedCoddestini, stredCoddestini, stredCoddestfin, stredCodagen, stredZona, bopStorico0, bopStorico1, bopStampati0, bopStampati1, bopRiga0, bopRiga1, stredCodcfam, bModTCO, bckSelAnnoStag, stredAnnotco, stredCodstag, bUsaKeyOrdWord, bckCliForn, strQueryGetDocUnico, strQuery, bNonConfermato, bConfermato, nCodlsel})
            ' A custom handler may set strQueryGetDocUnico through arrPar index 34 as well as
            ' return the main query.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), arrPar, nomevar) Then strQueryGetDocUnico = NTSCStr(arrPar(34)) : Return NTSCStr(nomevar)

            ' Unlike ReportExist, bUsaKeyOrdWord is passed on, because the FROM reused below
            ' includes strJoinTabelle and so keyord.
            strWHERE = ComponiWhereStampaWord(strDitta, strTipork, stredSerie, stredNumordini, stredNumordfin, stredContoini, stredContofin, strDatordini, strDatordfin, strConsOrdini, strConsOrdFin, stredCommecaini, stredCommecafin, strRiga, strRigafin, stredAnno, bedCoddestini, stredCoddestini, stredCoddestfin, stredCodagen, stredZona, bopStorico0, bopStorico1, bopStampati0, bopStampati1, bopRiga0, bopRiga1, stredCodcfam, bModTCO, bckSelAnnoStag, stredAnnotco, stredCodstag, bUsaKeyOrdWord, strQuery, bNonConfermato, bConfermato, nCodlsel)


            ' Taking the substring from the first " FROM " drops the DISTINCT key list of
            ' GetQuerySelectFromStampaWord but keeps its FROM with all of strJoinTabelle. Joins
            ' and filters therefore match the Word query exactly.
            strSQLGetQueryStampaPDF = " SELECT td_tipork as tipork, td_anno as anno, td_serie as serie, td_numord as numero, td_conto as conto, td_valuta as valuta, td_scorpo as scorpo, td_codagen as agente " & _
                GetQuerySelectFromStampaWord().Substring(GetQuerySelectFromStampaWord().IndexOf(" FROM "))
            ' GROUP BY folds the order lines into one row per order, replacing the dropped
            ' DISTINCT. Ordering by td_valuta and td_scorpo first keeps orders of the same
            ' combination together, matching the grouping of strQueryGetDocUnico.
            strSQLGetQueryStampaPDF = strSQLGetQueryStampaPDF & " WHERE  " & strWHERE & " GROUP BY td_valuta, td_scorpo, td_tipork, td_anno, td_serie, td_numord, td_conto, td_codagen  ORDER BY td_valuta, td_scorpo, td_tipork, td_anno, td_serie, td_numord "

            ' The constant 0 and ' ' columns give this query the same column names as the main one
            ' while discarding per-order values.
            strQueryGetDocUnico = " SELECT td_tipork as tipork, 0 as anno, ' ' as serie, 0 as numero, 0 as conto, td_valuta as valuta, td_scorpo as scorpo, 0 as agente " & _
                GetQuerySelectFromStampaWord().Substring(GetQuerySelectFromStampaWord().IndexOf(" FROM "))

            ' Example: three matching orders of one type, two with td_valuta 0 and td_scorpo 'N'
            ' and one with td_valuta 0 and 'S'. The main query returns three rows and this one
            ' returns two.
            strQueryGetDocUnico = strQueryGetDocUnico & " WHERE  " & strWHERE & " GROUP BY td_tipork, td_valuta, td_scorpo  ORDER BY td_tipork, td_valuta, td_scorpo "

            ' Only the main query is returned; the second reaches the caller through its ByRef
            ' parameter.
            Return strSQLGetQueryStampaPDF
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQLGetQueryStampaPDF, oApp.InfoError, "", False))
        End Try
    End Function

    '20049 - Stampa in PDF ordini
    Public Overridable Function AggiornaTestord(ByVal strDitta As String, ByVal stredDatordini As String, ByVal stredDatordfin As String, _
                                                ByVal stredDataCons As String, ByVal stredDataConsfin As String, _
                                                ByVal stredRiga As String, ByVal stredRigafin As String, _
                                            ByVal strcbTipork As String, ByVal stredSerie As String, ByVal stredNumordini As String, ByVal stredNumordfin As String, _
                                            ByVal stredContoini As String, ByVal stredContofin As String, _
                                            ByVal stredCommecaini As String, ByVal stredCommecafin As String, _
                                            ByVal stredAnno As String, ByVal bedCoddestini As Boolean, ByVal stredCoddestini As String, ByVal stredCoddestfin As String, _
                                            ByVal nTipostampa As Integer, ByVal stredCodagen As String, ByVal stredZona As String, ByVal bopStorico0 As Boolean, ByVal bopStorico1 As Boolean, ByVal bopStampati0 As Boolean, ByVal bopStampati1 As Boolean, ByVal bopRiga0 As Boolean, ByVal bopRiga1 As Boolean, ByVal stredCodcfam As String, ByVal bModTCO As Boolean, ByVal bckSelAnnoStag As Boolean, ByVal stredAnnotco As String, ByVal stredCodstag As String) As Boolean
        ' Marks matching headers as printed, setting td_flstam from 'N' to 'S' in one UPDATE.
        ' Returns True when the statement runs; errors are rethrown.
        Dim strSQLAggiornaTestord As String = ""
        Dim strStampatoDalAL As String
        Dim strStampatoAlAL As String
        Dim StrSQLAggStampati As String
        Try
            ' Date bounds are written as given, with no full-span skip. The account and number
            ' ranges are likewise always applied, so the caller must pass real bounds for all of
            ' them.
            strStampatoDalAL = CLN__STD.CDataSQL(stredDatordini)
            strStampatoAlAL = CLN__STD.CDataSQL(stredDatordfin)
            StrSQLAggStampati = strcbTipork

            ' UPDATE ... FROM with a join to anagra lets the an_zona filter below refer to the
            ' customer. The td_flstam = 'N' test leaves already printed headers untouched. It
            ' works on headers only: there is no movord join, so line-level selections have no
            ' counterpart here.
            strSQLAggiornaTestord = "UPDATE testord SET td_flstam = 'S' FROM testord INNER JOIN anagra ON testord.td_conto = anagra.an_conto AND testord.codditt = anagra.codditt WHERE testord.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND td_flstam = 'N' AND td_conto BETWEEN " & NTSCInt(stredContoini) & " AND " & NTSCInt(stredContofin) & " AND td_tipork = " & CLN__STD.CStrSQL(StrSQLAggStampati) & " AND td_numord BETWEEN " & NTSCInt(stredNumordini) & " AND " & NTSCInt(stredNumordfin) & " AND td_datord BETWEEN " & strStampatoDalAL & " AND " & strStampatoAlAL

            If stredSerie <> "" Then
                ' The series is added only when nonempty, as in ComponiWhereStampaWord.
                strSQLAggiornaTestord = strSQLAggiornaTestord & " AND td_serie = " & CLN__STD.CStrSQL(stredSerie)
            End If

            If NTSCInt(stredAnno) <> 0 Then
                ' The year is added only when nonzero.
                strSQLAggiornaTestord = strSQLAggiornaTestord & " AND td_anno = " & NTSCInt(stredAnno)
            End If

            ' Unlike ComponiWhereStampaWord, the destination range is added whenever bedCoddestini
            ' is True, even at the full span.
            If bedCoddestini = True Then
                strSQLAggiornaTestord = strSQLAggiornaTestord & " AND td_coddest BETWEEN " & NTSCInt(stredCoddestini) & " AND " & NTSCInt(stredCoddestfin)
            End If

            ' Same nTipostampa mapping as ReportExist, written with unqualified column names.
            Select Case nTipostampa
                Case 1
                    strSQLAggiornaTestord = strSQLAggiornaTestord & " AND td_valuta = 0 AND td_scorpo = 'N'"
                Case 2
                    strSQLAggiornaTestord = strSQLAggiornaTestord & " AND td_valuta = 0 AND td_scorpo = 'S'"
                Case 3
                    strSQLAggiornaTestord = strSQLAggiornaTestord & " AND td_valuta <> 0 AND td_scorpo = 'N'"
            End Select

            If NTSCInt(stredCodagen) > 0 Then
                strSQLAggiornaTestord = strSQLAggiornaTestord & " AND td_codagen = " & NTSCInt(stredCodagen)
            End If

            If NTSCInt(stredZona) > 0 Then
                ' an_zona resolves through the anagra join of the UPDATE.
                strSQLAggiornaTestord = strSQLAggiornaTestord & " AND an_zona = " & NTSCInt(stredZona)
            End If

            ' As in the WHERE builder, each flag adds its own condition, so setting both flags of
            ' the pair matches nothing.
            If bopStorico0 = True Then
                strSQLAggiornaTestord = strSQLAggiornaTestord & " AND td_flevas = 'N'"
            End If

            If bopStorico1 = True Then
                strSQLAggiornaTestord = strSQLAggiornaTestord & " AND td_flevas = 'S'"
            End If

            ' The family code is compared as quoted text through CStrSQL, like the other string
            ' filters.
            If stredCodcfam <> "" Then
                strSQLAggiornaTestord = strSQLAggiornaTestord & " AND td_codcfam = " & CLN__STD.CStrSQL(stredCodcfam)
            End If

            ' Season filters follow the same rule as ComponiWhereStampaWord: both flags are
            ' required, and each value only when positive.
            If bModTCO And bckSelAnnoStag Then
                If NTSCInt(stredAnnotco) > 0 Then strSQLAggiornaTestord = strSQLAggiornaTestord & " AND td_annotco = " & NTSCInt(stredAnnotco)
                If NTSCInt(stredCodstag) > 0 Then strSQLAggiornaTestord = strSQLAggiornaTestord & " AND td_codstag = " & NTSCInt(stredCodstag)
            End If

            Execute(strSQLAggiornaTestord)
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQLAggiornaTestord, oApp.InfoError, "", False))
        End Try
    End Function

    '20048 - Controllo stampato (td_flstm) con più riporti a file
    '20049 - Stampa Word Ordini
    Public Overridable Function RitornaLISTSEL(ByVal strDitta As String, ByVal nCodlsel As Integer, ByRef dttOut As DataTable) As Boolean
        ' Reads the accounts of selection list nCodlsel for the company, sorted by account, and
        ' numbers them 1, 2, 3 … in that order in the progressivo column.
        Dim strSQLRitornaLISTSEL As String
        Dim nCont As Integer
        Try
            ' 0 AS progressivo creates the column in the result, so the loop below can fill it
            ' without changing the table's columns.
            strSQLRitornaLISTSEL = "SELECT lse_conto, 0 AS progressivo " & _
                "FROM listsel WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND lse_codlsel = " & nCodlsel & _
                " ORDER BY lse_conto"
            dttOut = OpenRecordset(strSQLRitornaLISTSEL)

            ' With no rows, the table is cleared and disposed and False is returned, so the caller
            ' must not use dttOut in that case.
            If dttOut.Rows.Count = 0 Then
                dttOut.Clear()
                dttOut.Dispose()
                Return False

            Else
                ' Example: accounts 105, 210 and 330 get progressivo 1, 2 and 3, following the
                ' ORDER BY lse_conto of the query.
                For nCont = 0 To dttOut.Rows.Count - 1
                    dttOut.Rows(nCont).Item("progressivo") = nCont + 1
                Next

                ' AcceptChanges makes the numbering the table's current state rather than pending
                ' modifications.
                dttOut.AcceptChanges()

                Return True

            End If


        Catch Err As Exception
            ' Errors are logged to the error log file and not rethrown. The function then ends
            ' without a Return and so yields False.
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    '*** Fine custom = 20024

    '*** Inizio custom = 20068

    '20068 - Filtri libero impiego
    Public Overridable Function CaricaFiltri(ByVal strDitta As String, ByVal strChild As String, ByRef dttOut As DataTable) As Boolean

        ' Loads the saved filters, as code and description, that strChild offers to the current
        ' user and company.
        Dim strSQLCaricaFiltri As String = ""

        Try

            ' tb_filtriut ' ' shows a filter to everyone, 'S' only to users in tb_users, and 'N'
            ' to everyone except them; tb_filtriditta and tb_ditte work the same way for
            ' companies. Spaces are removed and the list is wrapped in ';' so only whole entries
            ' match. For example, 'USR1; USR2' becomes ';USR1;USR2;', which matches '%;USR2;%' but
            ' not '%;USR;%'. A flag with any other value matches no branch, so that filter stays
            ' hidden.
            strSQLCaricaFiltri = "SELECT tb_codifil AS cod, tb_desifil AS val FROM tabifil " & _
             " WHERE tb_child = " & CLN__STD.CStrSQL(strChild) & _
             " AND (tb_filtriut = ' ' " & _
             " OR (tb_filtriut = 'S' AND ';' + REPLACE(tb_users, ' ', '') + ';' LIKE " & CLN__STD.CStrSQL("%;" & oApp.User.Nome & ";%") & ") " & _
             " OR (tb_filtriut = 'N' AND ';' + REPLACE(tb_users, ' ', '') + ';' NOT LIKE " & CLN__STD.CStrSQL("%;" & oApp.User.Nome & ";%") & "))" & _
             "  AND (tb_filtriditta = ' ' " & _
             " OR (tb_filtriditta = 'S' AND ';' + REPLACE(tb_ditte, ' ', '') + ';' LIKE " & CLN__STD.CStrSQL("%;" & strDitta & ";%") & ") " & _
             " OR (tb_filtriditta = 'N' AND ';' + REPLACE(tb_ditte, ' ', '') + ';' NOT LIKE " & CLN__STD.CStrSQL("%;" & strDitta & ";%") & ")) "

            dttOut = OpenRecordset(strSQLCaricaFiltri)

            ' Returns True whenever the query runs, even when no filter matches.
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQLCaricaFiltri, oApp.InfoError, "", False))
        End Try

    End Function

    '20068 - Filtri libero impiego
    Public Overridable Function LeggiFiltro(ByVal lCod As Integer, ByVal strChild As String, ByVal strForm As String, ByRef dttOut As DataTable) As Boolean

        ' Reads the stored rows of filter lCod for the given child and form, in mo_ordin order. An
        ' empty result still returns True.
        Dim strSQLLeggiFiltro As String = ""

        Try

            strSQLLeggiFiltro = "SELECT movifil.* FROM movifil " & _
             " WHERE mo_codifil = " & lCod & _
             " AND mo_child = " & CLN__STD.CStrSQL(strChild) & _
             " AND mo_form = " & CLN__STD.CStrSQL(strForm) & _
             " ORDER BY mo_ordin"

            dttOut = OpenRecordset(strSQLLeggiFiltro)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQLLeggiFiltro, oApp.InfoError, "", False))
        End Try

    End Function

    '*** Fine custom = 20068


End Class
