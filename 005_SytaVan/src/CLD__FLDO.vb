''' <summary>
''' Builds and runs the SQL behind a document search over offers, orders, pick notes, warehouse
''' documents, invoices, journal entries and due dates. A caller passes one filter string whose
''' '§'-separated segments begin with a table name and a dot. SpezzaFiltri sorts those segments into
''' one group per table. Each GetData method passes the groups it needs to TraduciWhere and appends
''' the resulting condition to a fixed SELECT. GetDataTesta and GetDataCorpo stack one SELECT per
''' enabled family with UNION ALL, and GetDataCorpo calls GetDataCorpo_GetTipoGriglia so that only
''' the family of a chosen head row runs.
''' </summary>
Public Class CLD__FLDO
    Inherits CLD__BASE

    ''' <summary>
    ''' Restituisce tutti filtri settati nella tabella dei campi nella chiave normale
    ''' </summary>
    ''' <param name="dttOut">Tabella da pesono gestiti i filtri</param>
    ''' <returns>Valore Booleano</returns>
    ''' <remarks></remarks>
    Overridable Overloads Function GetTableFiltri(ByRef dttOut As DataTable) As Boolean

        ' Builds the list of fields a user can filter on as rows of tipo (cb_tipocampo), val
        ' (field reference) and cod (readable description), read from the campi dictionary of the
        ' company database. The first SELECT lists every testmag field a second time, with an f in
        ' front of the name and 'Fattura' in place of 'testmag' in the description. SpezzaFiltri
        ' recognises that leading f and routes such filters to the invoice group. The second
        ' SELECT covers the thirteen tables SpezzaFiltri knows and skips field types 11 and 12.
        Dim strSql As String = ""

        ' UNION ALL takes its column names from the first SELECT, so the unaliased cb_nomcampo of
        ' the second part also comes out as val. ORDER BY cod sorts the merged list by
        ' description, which places the Fattura entries among the others. The REPLACE calls are
        ' nested, so each one works on the output of the call inside it: a description holding
        ' 'testmag' reads 'Doc. testa' before the outer replacements see it.
        Try
            'Inizializzo
            strSql = "select cb_tipocampo as tipo, 'f' + cb_nomcampo as val, replace(cb_descampo, 'testmag', 'Fattura') as cod " &
                " from campi " &
                " where cb_nomtab = 'testmag' " &
                " union all " &
                " select cb_tipocampo as tipo, cb_nomcampo, replace(replace(replace(replace(replace(replace(replace(replace(replace(replace(replace(replace(replace(cb_descampo, 'testmag', 'Doc. testa'), 'movmag', 'Doc. corpo'), 'testord', 'Ord. testa'), 'movord', 'Ord. corpo'), 'anagra', 'Cli/forn'), 'leads', 'Lead'), " &
                " 'artico', 'Articoli'), 'prinot', 'Prima nota'), 'scaden', 'Scadenze'), 'testoff', 'Off. testa'), 'movoff', 'Off. corpo'), 'testprb', 'Nota prel. testa'), 'movprb', 'Nota prel. corpo') " &
                " from campi where cb_nomtab in ('testmag', 'movmag', 'testord', 'movord', 'testoff', 'movoff', 'prinot', 'scaden', 'anagra', 'leads', 'artico', 'testprb', 'movprb') " &
                " and cb_tipocampo <> 11 and cb_tipocampo <> 12 order by cod"

            'Apro il recordset
            dttOut = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Success always returns True; no partial table is returned on failure, because any
            ' exception leaves through the Catch below.
            Return True
        Catch ex As Exception
            ' GestError receives the SQL text, so the error report carries the statement that
            ' failed; the wrapped NTSException then propagates to the caller instead of a False
            ' result.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Suddivide il filtro nelle varie tabelle
    ''' </summary>
    ''' <param name="strQuery">Query originale</param>
    ''' <returns>Valore Booleano</returns>
    ''' <remarks></remarks>
    Overridable Overloads Function SpezzaFiltri(ByVal strQuery As String, _
                                                ByRef strFiltriTestoff As String, _
                                                ByRef strFiltriMovoff As String, _
                                                ByRef strFiltriTestord As String, _
                                                ByRef strFiltriMovord As String, _
                                                ByRef strFiltriTestprb As String, _
                                                ByRef strFiltriMovprb As String, _
                                                ByRef strFiltriTestmag As String, _
                                                ByRef strFiltriMovmag As String, _
                                                ByRef strFiltriTestmagf As String, _
                                                ByRef strFiltriprinot As String, _
                                                ByRef strFiltriScaden As String, _
                                                ByRef strFiltriAnagra As String, _
                                                ByRef strFiltriLeads As String, _
                                                ByRef strFiltriArtico As String) As Boolean

        ' Splits strQuery on '§' and appends each segment to the ByRef output whose table prefix
        ' (name plus dot) it starts with, joining segments of one group again with '§'. Segments
        ' that match no prefix are dropped. For example,
        ' 'testmag.tm_anno§movmag.mm_codart§ftestmag.tm_conto§testmag.tm_serie' yields Testmag
        ' 'testmag.tm_anno§testmag.tm_serie', Movmag 'movmag.mm_codart' and Testmagf
        ' 'testmag.tm_conto', and leaves every other output empty. Callers stop with False if an
        ' override returns False.
        Dim arrFiltri() As String = Nothing
        Dim i As Integer = 0

        Try

            ' All fourteen outputs are cleared first, so values the caller passed in never leak
            ' into the groups, and an early return leaves every group empty.
            strFiltriTestoff = ""
            strFiltriMovoff = ""
            strFiltriTestord = ""
            strFiltriMovord = ""
            strFiltriTestprb = ""
            strFiltriMovprb = ""
            strFiltriTestmag = ""
            strFiltriMovmag = ""
            strFiltriTestmagf = ""
            strFiltriprinot = ""
            strFiltriScaden = ""
            strFiltriAnagra = ""
            strFiltriLeads = ""
            strFiltriArtico = ""

            ' An empty filter ends here with True and fourteen empty groups. GetDataTesta,
            ' GetDataPrinot and GetDataScaden then run no query, because each of them discards its
            ' SELECT when no condition was produced.
            If strQuery = "" Then Return True
            ' The separator is the single character '§', so a segment cannot itself contain that
            ' character without being cut in two.
            arrFiltri = strQuery.Split("§"c)

            For i = 0 To arrFiltri.Length - 1

                ' Each test compares the start of the segment with one prefix that includes the
                ' dot, so 'testoff.' and 'testord.' are never confused. A segment can satisfy at
                ' most one of the tests, because no prefix is the start of another.
                If arrFiltri(i).Substring(0, 8) = "testoff." Then
                    strFiltriTestoff = strFiltriTestoff & arrFiltri(i) & "§"
                End If

                If arrFiltri(i).Substring(0, 7) = "movoff." Then
                    strFiltriMovoff = strFiltriMovoff & arrFiltri(i) & "§"
                End If

                If arrFiltri(i).Substring(0, 8) = "testord." Then
                    strFiltriTestord = strFiltriTestord & arrFiltri(i) & "§"
                End If

                If arrFiltri(i).Substring(0, 7) = "movord." Then
                    strFiltriMovord = strFiltriMovord & arrFiltri(i) & "§"
                End If

                If arrFiltri(i).Substring(0, 8) = "testprb." Then
                    strFiltriTestprb = strFiltriTestprb & arrFiltri(i) & "§"
                End If

                If arrFiltri(i).Substring(0, 7) = "movprb." Then
                    strFiltriMovprb = strFiltriMovprb & arrFiltri(i) & "§"
                End If

                If arrFiltri(i).Substring(0, 8) = "testmag." Then
                    strFiltriTestmag = strFiltriTestmag & arrFiltri(i) & "§"
                End If

                If arrFiltri(i).Substring(0, 7) = "movmag." Then
                    strFiltriMovmag = strFiltriMovmag & arrFiltri(i) & "§"
                End If

                ' Invoice-field segments, which GetTableFiltri lists with a leading f, are stored
                ' with that first character cut off. The group therefore reads 'testmag.…' and can
                ' be applied to the testmag alias that the invoice queries use for the invoice
                ' head.
                If arrFiltri(i).Substring(0, 9) = "ftestmag." Then
                    strFiltriTestmagf = strFiltriTestmagf & arrFiltri(i).Substring(1) & "§"
                End If

                If arrFiltri(i).Substring(0, 7) = "prinot." Then
                    strFiltriprinot = strFiltriprinot & arrFiltri(i) & "§"
                End If

                If arrFiltri(i).Substring(0, 7) = "scaden." Then
                    strFiltriScaden = strFiltriScaden & arrFiltri(i) & "§"
                End If

                If arrFiltri(i).Substring(0, 7) = "anagra." Then
                    strFiltriAnagra = strFiltriAnagra & arrFiltri(i) & "§"
                End If

                If arrFiltri(i).Substring(0, 6) = "leads." Then
                    strFiltriLeads = strFiltriLeads & arrFiltri(i) & "§"
                End If

                If arrFiltri(i).Substring(0, 7) = "artico." Then
                    strFiltriArtico = strFiltriArtico & arrFiltri(i) & "§"
                End If

            Next

            ' Every segment was appended with a trailing '§'. Removing the last character leaves
            ' the separator only between segments, so 'anagra.an_conto§anagra.an_descr1§' becomes
            ' 'anagra.an_conto§anagra.an_descr1'.
            If strFiltriTestoff <> "" Then strFiltriTestoff = strFiltriTestoff.Substring(0, strFiltriTestoff.Length - 1)
            If strFiltriMovoff <> "" Then strFiltriMovoff = strFiltriMovoff.Substring(0, strFiltriMovoff.Length - 1)
            If strFiltriTestord <> "" Then strFiltriTestord = strFiltriTestord.Substring(0, strFiltriTestord.Length - 1)
            If strFiltriMovord <> "" Then strFiltriMovord = strFiltriMovord.Substring(0, strFiltriMovord.Length - 1)
            If strFiltriTestprb <> "" Then strFiltriTestprb = strFiltriTestprb.Substring(0, strFiltriTestprb.Length - 1)
            If strFiltriMovprb <> "" Then strFiltriMovprb = strFiltriMovprb.Substring(0, strFiltriMovprb.Length - 1)
            If strFiltriTestmag <> "" Then strFiltriTestmag = strFiltriTestmag.Substring(0, strFiltriTestmag.Length - 1)
            If strFiltriMovmag <> "" Then strFiltriMovmag = strFiltriMovmag.Substring(0, strFiltriMovmag.Length - 1)
            If strFiltriTestmagf <> "" Then strFiltriTestmagf = strFiltriTestmagf.Substring(0, strFiltriTestmagf.Length - 1)
            If strFiltriprinot <> "" Then strFiltriprinot = strFiltriprinot.Substring(0, strFiltriprinot.Length - 1)
            If strFiltriScaden <> "" Then strFiltriScaden = strFiltriScaden.Substring(0, strFiltriScaden.Length - 1)
            If strFiltriAnagra <> "" Then strFiltriAnagra = strFiltriAnagra.Substring(0, strFiltriAnagra.Length - 1)
            If strFiltriLeads <> "" Then strFiltriLeads = strFiltriLeads.Substring(0, strFiltriLeads.Length - 1)
            If strFiltriArtico <> "" Then strFiltriArtico = strFiltriArtico.Substring(0, strFiltriArtico.Length - 1)

            Return True
        Catch ex As Exception
            ' strQuery, not a SQL statement, is handed to GestError here, so the report shows the
            ' raw filter string that could not be split.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strQuery, oApp.InfoError, "", False))

        End Try

    End Function

#Region " DataSet Testata "

    ''' <summary>
    '''  GetDataTesta
    ''' </summary>
    ''' <param name="strDitta">  stringa ditta</param>
    ''' <param name="bOfferte">booleano offerte</param>
    ''' <param name="bOrdini">booleano ordini</param>
    ''' <param name="bNote">booleano note prelievo</param>
    ''' <param name="bMagaz">booleano magazzino</param>
    ''' <param name="bFatture">booleano fatture</param>
    ''' <param name="strQuery">stringa query</param>
    ''' <param name="dsGri">dataset griglia</param>
    ''' <returns>BOOLEAN</returns>
    ''' <remarks>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="28/01/2010"></revision>
    ''' </revisionHistory>
    Public Overridable Overloads Function GetDataTesta( _
        ByVal strDitta As String, _
        ByVal bOfferte As Boolean, _
        ByVal bOrdini As Boolean, _
        ByVal bNote As Boolean, _
        ByVal bMagaz As Boolean, _
        ByVal bFatture As Boolean, _
        ByVal strQuery As String, _
        ByRef dsGri As DataSet) As Boolean

        ' Fills the TESTA table of dsGri with one row per matching document head. Each family is
        ' switched on by its Boolean: offers (testoff), orders (testord), pick notes (testprb),
        ' warehouse documents other than invoice types (testmag) and invoices. Every SELECT
        ' renames its columns to the same et_ names for stored values and xx_ names for lookup
        ' text. Columns a family lacks are filled with constants such as 0, '', 'N' or null, so
        ' the families can be stacked with UNION ALL. strMySqlAppo collects the union, strMySql
        ' holds the current family and strMySqlNTS holds its translated conditions.
        Dim strMySql As String = ""
        Dim strMySqlAppo As String = ""
        Dim strMySqlNTS As String = ""

        Dim strFiltriTestoff As String = ""
        Dim strFiltriMovoff As String = ""

        Dim strFiltriTestord As String = ""
        Dim strFiltriMovord As String = ""

        Dim strFiltriTestmag As String = ""
        Dim strFiltriMovmag As String = ""
        Dim strFiltriTestmagf As String = ""
        Dim strFiltriPrinot As String = ""
        Dim strFiltriScaden As String = ""

        Dim strFiltriTestprb As String = ""
        Dim strFiltriMovprb As String = ""

        Dim strFiltriLeads As String = ""
        Dim strFiltriAnagra As String = ""
        Dim strFiltriArtico As String = ""

        ' The filter is split once and the same groups are reused by every family below. Each
        ' family translates only the groups of tables it joins. For example, a leads filter
        ' reaches only the offers SELECT, and a testoff filter never touches orders.
        Try

            'Spezzo il filtro nelle varie tabelle
            If SpezzaFiltri(strQuery, _
                    strFiltriTestoff, _
                    strFiltriMovoff, _
                    strFiltriTestord, _
                    strFiltriMovord, _
                    strFiltriTestprb, _
                    strFiltriMovprb, _
                    strFiltriTestmag, _
                    strFiltriMovmag, _
                    strFiltriTestmagf, _
                    strFiltriPrinot, _
                    strFiltriScaden, _
                    strFiltriAnagra, _
                    strFiltriLeads, _
                    strFiltriArtico) = False Then Return False

            '----------------------------------------------------------------------------------------
            '  Offerte
            '----------------------------------------------------------------------------------------
            If bOfferte Then

                ' Offers are joined to leads with INNER JOIN and to anagra with LEFT JOIN, so an
                ' offer needs a lead but not an account. movoff and artico are joined so that line
                ' and article filters can narrow the heads. DISTINCT then collapses the copies of
                ' a head that its several lines produce. Offers are the only family with a
                ' version, so td_vers feeds et_vers. td_oggetto and td_note are cast to
                ' varchar(255), so at most 255 characters of each reach the grid.
                strMySql = "SELECT distinct " & _
                    "td_tipork as et_tipork, td_anno as et_anno, td_serie as et_serie, td_numord as et_numdoc, td_vers as et_vers, " & _
                    "td_codlead as et_codlead, td_datord as et_datdoc, td_riferim as et_riferim, " & _
                    "td_opinc as et_opinc, cast(td_oggetto as varchar(255)) as et_oggetto, td_tipobf as et_tipobf, td_datcons as et_datcons, " & _
                    "td_codpaga as et_codpaga, td_codagen as et_codagen, td_listino as et_listino, td_scont1 as et_scont1, td_scont2 as et_scont2, " & _
                    "td_scopag as et_scopag, td_valuta as et_valuta, td_cambio as et_cambio, cast(td_note as varchar(255)) as et_note, " & _
                    "td_flevas as et_flevas, td_confermato as et_confermato, td_rilasciato as et_rilasciato, td_conto as et_conto, " & _
                    "td_coddest as et_coddest, td_coddest2 as et_coddest2, td_totdoc as et_totdoc, td_totdocv as et_totdocv, " & _
                    "td_abi as et_abi, td_cab as et_cab, td_banc1 as et_banc1, td_banc2 as et_banc2, td_opnome as et_opnome, " & _
                    "td_contfatt as et_contfatt, 0 as et_codese, 0 as et_controp, 0 as et_magaz, 0 as et_magaz2, 0 as et_magimp, " & _
                    "0 as et_causale, 0 as et_numpar, null as et_datpar, le_descr1 as xx_codlead, tb_destpbf as xx_tipobf, " & _
                    "tb_despaga as xx_codpaga, tb_descage as xx_codagen, tb_desvalu as xx_valuta, an_descr1 as xx_conto, " & _
                    "dd_nomdest as xx_coddest, '' as xx_codese, '' as xx_controp, '' as xx_magaz, '' as xx_magaz2, " & _
                    "'' as xx_causale " & _
                    " FROM (((((((((testoff INNER JOIN leads ON " & _
                      "testoff.codditt = leads.codditt AND " & _
                      "testoff.td_codlead = leads.le_codlead) " & _
                    " INNER JOIN movoff ON " & _
                    "testoff.codditt = movoff.codditt AND " & _
                    "testoff.td_tipork = movoff.mo_tipork  AND " & _
                    "testoff.td_anno = movoff.mo_anno AND " & _
                    "testoff.td_serie = movoff.mo_serie  AND " & _
                    "testoff.td_numord = movoff.mo_numord AND " & _
                    "testoff.td_vers = movoff.mo_vers) " & _
                    " INNER JOIN artico ON " & _
                      "movoff.codditt = artico.codditt  AND " & _
                      "movoff.mo_codart = artico.ar_codart) " & _
                    " LEFT JOIN anagra ON " & _
                    "testoff.codditt = anagra.codditt AND " & _
                    "testoff.td_conto = anagra.an_conto) " & _
                    " LEFT JOIN tabtpbf ON testoff.codditt = tabtpbf.codditt AND testoff.td_tipobf = tabtpbf.tb_codtpbf) " & _
                    " LEFT JOIN tabpaga ON testoff.td_codpaga = tabpaga.tb_codpaga) " & _
                    " LEFT JOIN tabcage ON testoff.codditt = tabcage.codditt AND testoff.td_codagen = tabcage.tb_codcage) " & _
                    " LEFT JOIN tabvalu ON testoff.td_valuta = tabvalu.tb_codvalu) " & _
                    " LEFT JOIN destdiv ON testoff.codditt = destdiv.codditt AND testoff.td_conto = destdiv.dd_conto AND testoff.td_coddest = destdiv.dd_coddest)" & _
                    " WHERE testoff.codditt = " & CLN__STD.CStrSQL(strDitta)

                'Costruisco la query che mi serve per aprire il recordset
                If strFiltriLeads <> "" Then
                    ' Each non-empty group relevant to offers is passed to TraduciWhere together
                    ' with strMySqlNTS, in the order leads, anagra, artico, testoff, movoff.
                    TraduciWhere(strFiltriLeads, strMySqlNTS)
                End If

                If strFiltriAnagra <> "" Then
                    TraduciWhere(strFiltriAnagra, strMySqlNTS)
                End If

                If strFiltriArtico <> "" Then
                    TraduciWhere(strFiltriArtico, strMySqlNTS)
                End If

                If strFiltriTestoff <> "" Then
                    TraduciWhere(strFiltriTestoff, strMySqlNTS)
                End If

                If strFiltriMovoff <> "" Then
                    TraduciWhere(strFiltriMovoff, strMySqlNTS)
                End If

                ' When no group produced a condition, the offers SELECT is thrown away instead of
                ' running unfiltered, so enabling a family without filtering on its tables adds
                ' nothing. For example, bOfferte True with only a testord filter leaves
                ' strMySqlNTS empty here, and no offer rows are returned.
                If strMySqlNTS = "" Then strMySql = ""

                strMySql = strMySql & strMySqlNTS
                ' Offers are the first family, so this plain assignment starts the union. When
                ' bOfferte is False, strMySqlAppo stays empty and the next non-empty family
                ' becomes the first part.
                strMySqlAppo = strMySql

            End If

            '----------------------------------------------------------------------------------------
            '  Ordini
            '----------------------------------------------------------------------------------------
            If bOrdini Then

                ' strMySqlNTS must be cleared for each family; otherwise conditions built for the
                ' previous family, naming that family's tables, would be appended to this SELECT.
                strMySqlNTS = ""
                strMySql = ""

                ' Orders carry no version or lead, so et_vers and et_codlead are 0 and et_opinc
                ' and et_oggetto are empty. They expose two warehouses through tabmaga and its
                ' alias tabmaga_1, the VAT code through tabciva and the counterpart through
                ' tabcove. The account is an INNER JOIN here, so an order whose td_conto has no
                ' anagra row never appears. Lines and articles are joined, as for offers, only so
                ' that their filters can narrow the heads.
                strMySql = "SELECT distinct " & _
                    "td_tipork as et_tipork, td_anno as et_anno, td_serie as et_serie, td_numord as et_numdoc, 0 as et_vers, " & _
                    "0 as et_codlead, td_datord as et_datdoc, td_riferim as et_riferim, " & _
                    "'' as et_opinc, '' as et_oggetto, td_tipobf as et_tipobf, td_datcons as et_datcons, " & _
                    "td_codpaga as et_codpaga, td_codagen as et_codagen, td_listino as et_listino, td_scont1 as et_scont1, td_scont2 as et_scont2, " & _
                    "td_scopag as et_scopag, td_valuta as et_valuta, td_cambio as et_cambio, cast(td_note as varchar(255)) as et_note, " & _
                    "td_flevas as et_flevas, td_confermato as et_confermato, td_rilasciato as et_rilasciato, td_conto as et_conto, " & _
                    "td_coddest as et_coddest, td_coddest2 as et_coddest2, td_totdoc as et_totdoc, td_totdocv as et_totdocv, " & _
                    "td_abi as et_abi, td_cab as et_cab, td_banc1 as et_banc1, td_banc2 as et_banc2, td_opnome as et_opnome, " & _
                    "td_contfatt as et_contfatt, td_codese as et_codese, td_controp as et_controp, td_magaz as et_magaz, td_magaz2 as et_magaz2, td_magimp as et_magimp, " & _
                    "0 as et_causale, td_numpar as et_numpar, td_datpar as et_datpar, '' as xx_codlead, tb_destpbf as xx_tipobf, " & _
                    "tb_despaga as xx_codpaga, tb_descage as xx_codagen, tb_desvalu as xx_valuta, an_descr1 as xx_conto, " & _
                    "dd_nomdest as xx_coddest, tb_desciva as xx_codese, tb_descove as xx_controp, tabmaga.tb_desmaga as xx_magaz, " & _
                    "tabmaga_1.tb_desmaga as xx_magaz2, " & _
                    "'' as xx_causale " & _
                    " FROM ((((((((((testord INNER JOIN movord ON " & _
                      "testord.codditt = movord.codditt AND " & _
                      "testord.td_tipork = movord.mo_tipork  AND " & _
                      "testord.td_anno = movord.mo_anno AND " & _
                      "testord.td_serie = movord.mo_serie  AND " & _
                      "testord.td_numord = movord.mo_numord) " & _
                    " INNER JOIN artico ON " & _
                      "movord.codditt = artico.codditt  AND " & _
                      "movord.mo_codart = artico.ar_codart) " & _
                    " INNER JOIN anagra ON testord.codditt = anagra.codditt AND testord.td_conto = anagra.an_conto) " & _
                    " LEFT JOIN tabcove ON testord.codditt = tabcove.codditt AND testord.td_controp = tabcove.tb_codcove) " & _
                    " LEFT JOIN tabciva ON testord.td_codese = tabciva.tb_codciva) " & _
                    " LEFT JOIN tabtpbf ON testord.codditt = tabtpbf.codditt AND testord.td_tipobf = tabtpbf.tb_codtpbf) " & _
                    " LEFT JOIN tabpaga ON testord.td_codpaga = tabpaga.tb_codpaga) " & _
                    " LEFT JOIN tabcage ON testord.codditt = tabcage.codditt AND testord.td_codagen = tabcage.tb_codcage) " & _
                    " LEFT JOIN tabvalu ON testord.td_valuta = tabvalu.tb_codvalu) " & _
                    " LEFT JOIN destdiv ON testord.codditt = destdiv.codditt AND testord.td_conto = destdiv.dd_conto AND testord.td_coddest = destdiv.dd_coddest) " & _
                    " LEFT JOIN tabmaga ON testord.codditt = tabmaga.codditt AND testord.td_magaz = tabmaga.tb_codmaga" & _
                    " LEFT JOIN tabmaga AS tabmaga_1 ON testord.codditt = tabmaga_1.codditt AND testord.td_magaz2 = tabmaga_1.tb_codmaga" & _
                    " WHERE testord.codditt = " & CLN__STD.CStrSQL(strDitta)

                'Costruisco la query che mi serve per aprire il recordset
                If strFiltriAnagra <> "" Then
                    ' Orders take the anagra, artico, testord and movord groups; a leads filter
                    ' has no table to act on in this SELECT and is not passed on.
                    TraduciWhere(strFiltriAnagra, strMySqlNTS)
                End If

                If strFiltriArtico <> "" Then
                    TraduciWhere(strFiltriArtico, strMySqlNTS)
                End If

                If strFiltriTestord <> "" Then
                    TraduciWhere(strFiltriTestord, strMySqlNTS)
                End If

                If strFiltriMovord <> "" Then
                    TraduciWhere(strFiltriMovord, strMySqlNTS)
                End If

                If strMySqlNTS = "" Then strMySql = ""
                strMySql = strMySql & strMySqlNTS

                If strMySql <> "" Then

                    ' A separator is added only when the union already holds a family, so the
                    ' first non-empty family starts without a leading UNION ALL. For example,
                    ' offers dropped and orders and notes filtered give 'SELECT …testord…UNION
                    ' ALL' followed by a line break and 'SELECT …testprb…'.
                    If strMySqlAppo.Trim <> "" Then strMySqlAppo = strMySqlAppo & "UNION ALL " & vbCrLf
                    strMySqlAppo = strMySqlAppo & strMySql

                End If

            End If

            '----------------------------------------------------------------------------------------
            '  Note prelievo
            '----------------------------------------------------------------------------------------
            If bNote Then

                strMySqlNTS = ""
                strMySql = ""

                ' Pick notes read testprb and movprb with tm_ and mm_ columns. They have no
                ' delivery date or confirmation flags, so et_datcons is '' and et_confermato and
                ' et_rilasciato are 'N'. Their causale description comes from tabcaum. The column
                ' list matches the warehouse family below column for column.
                strMySql = "SELECT distinct " & _
                    "tm_tipork as et_tipork, tm_anno as et_anno, tm_serie as et_serie, tm_numdoc as et_numdoc, 0 as et_vers, 0 as et_codlead, " & _
                    "tm_datdoc as et_datdoc, tm_riferim as et_riferim, " & _
                    "'' as et_opinc, '' as et_oggetto, tm_tipobf as et_tipobf, '' as et_datcons, " & _
                    "tm_codpaga as et_codpaga, tm_codagen as et_codagen, tm_listino as et_listino, tm_scont1 as et_scont1, tm_scont2 as et_scont2, " & _
                    "tm_scopag as et_scopag, tm_valuta as et_valuta, tm_cambio as et_cambio, cast(tm_note as varchar(255)) as et_note, " & _
                    "tm_flevas as et_flevas, 'N' as et_confermato, 'N' as et_rilasciato, " & _
                    "tm_conto as et_conto, tm_coddest as et_coddest, tm_coddest2 as et_coddest2, tm_totdoc as et_totdoc, tm_totdocv as et_totdocv, " & _
                    "tm_abi as et_abi, tm_cab as et_cab, tm_banc1 as et_banc1, tm_banc2 as et_banc2, tm_opnome as et_opnome, " & _
                    "tm_contfatt as et_contfatt, tm_codese as et_codese, tm_controp as et_controp, tm_magaz as et_magaz, tm_magaz2 as et_magaz2, tm_magimp as et_magimp, " & _
                    "tm_causale as et_causale, tm_numpar as et_numpar, tm_datpar as et_datpar, '' as xx_codlead, tb_destpbf as xx_tipobf, " & _
                    "tb_despaga as xx_codpaga, tb_descage as xx_codagen, tb_desvalu as xx_valuta, an_descr1 as xx_conto, " & _
                    "dd_nomdest as xx_coddest, tb_desciva as xx_codese, tb_descove as xx_controp, tabmaga.tb_desmaga as xx_magaz, " & _
                    "tabmaga2.tb_desmaga as xx_magaz2, " & _
                    "tb_descaum as xx_causale " & _
                    " FROM (((((((((((((testprb INNER JOIN movprb ON " & _
                      "testprb.codditt = movprb.codditt AND " & _
                      "testprb.tm_tipork = movprb.mm_tipork  AND " & _
                      "testprb.tm_anno = movprb.mm_anno AND " & _
                      "testprb.tm_serie = movprb.mm_serie  AND " & _
                      "testprb.tm_numdoc = movprb.mm_numdoc) " & _
                    " INNER JOIN artico ON " & _
                      "movprb.codditt = artico.codditt  AND " & _
                      "movprb.mm_codart = artico.ar_codart) " & _
                    " INNER JOIN anagra ON testprb.codditt = anagra.codditt AND testprb.tm_conto = anagra.an_conto) " & _
                    " LEFT JOIN tabmaga ON testprb.codditt = tabmaga.codditt AND testprb.tm_magaz = tabmaga.tb_codmaga) " & _
                    " LEFT JOIN tabmaga as tabmaga2 ON testprb.codditt = tabmaga2.codditt AND testprb.tm_magaz2 = tabmaga2.tb_codmaga) " & _
                    " LEFT JOIN tabcove ON testprb.codditt = tabcove.codditt AND testprb.tm_controp = tabcove.tb_codcove) " & _
                    " LEFT JOIN tabciva ON testprb.tm_codese = tabciva.tb_codciva) " & _
                    " LEFT JOIN tabcaum ON testprb.tm_causale = tabcaum.tb_codcaum) " & _
                    " LEFT JOIN tabtpbf ON testprb.codditt = tabtpbf.codditt AND testprb.tm_tipobf = tabtpbf.tb_codtpbf) " & _
                    " LEFT JOIN tabpaga ON testprb.tm_codpaga = tabpaga.tb_codpaga) " & _
                    " LEFT JOIN tabcage ON testprb.codditt = tabcage.codditt AND testprb.tm_codagen = tabcage.tb_codcage) " & _
                    " LEFT JOIN tabvalu ON testprb.tm_valuta = tabvalu.tb_codvalu) " & _
                    " LEFT JOIN destdiv ON testprb.codditt = destdiv.codditt AND testprb.tm_conto = destdiv.dd_conto AND testprb.tm_coddest = destdiv.dd_coddest)" & _
                    " WHERE testprb.codditt = " & CLN__STD.CStrSQL(strDitta)

                'Costruisco la query che mi serve per aprire il recordset
                If strFiltriAnagra <> "" Then
                    TraduciWhere(strFiltriAnagra, strMySqlNTS)
                End If

                If strFiltriArtico <> "" Then
                    TraduciWhere(strFiltriArtico, strMySqlNTS)
                End If

                If strFiltriTestprb <> "" Then
                    TraduciWhere(strFiltriTestprb, strMySqlNTS)
                End If

                If strFiltriMovprb <> "" Then
                    TraduciWhere(strFiltriMovprb, strMySqlNTS)
                End If


                ' Same rule as the other families: without any translated condition, the pick-note
                ' SELECT is discarded.
                If strMySqlNTS = "" Then strMySql = ""

                strMySql = strMySql & strMySqlNTS

                If strMySql <> "" Then

                    If strMySqlAppo.Trim <> "" Then strMySqlAppo = strMySqlAppo & "UNION ALL " & vbCrLf
                    strMySqlAppo = strMySqlAppo & strMySql

                End If

            End If

            '----------------------------------------------------------------------------------------
            '  Documenti di magazzino no fatture
            '----------------------------------------------------------------------------------------
            If bMagaz Then

                strMySqlNTS = ""
                strMySql = ""

                ' Warehouse documents have the same testmag/movmag shape as pick notes but exclude
                ' the tipork codes 'D', 'P', 'K', '£' and '('. The invoice family below selects
                ' exactly those codes, so the two families never return the same head.
                strMySql = "SELECT distinct " & _
                    "tm_tipork as et_tipork, tm_anno as et_anno, tm_serie as et_serie, tm_numdoc as et_numdoc, 0 as et_vers, 0 as et_codlead, " & _
                    "tm_datdoc as et_datdoc, tm_riferim as et_riferim, " & _
                    "'' as et_opinc, '' as et_oggetto, tm_tipobf as et_tipobf, '' as et_datcons, " & _
                    "tm_codpaga as et_codpaga, tm_codagen as et_codagen, tm_listino as et_listino, tm_scont1 as et_scont1, tm_scont2 as et_scont2, " & _
                    "tm_scopag as et_scopag, tm_valuta as et_valuta, tm_cambio as et_cambio, cast(tm_note as varchar(255)) as et_note, " & _
                    "tm_flevas as et_flevas, 'N' as et_confermato, 'N' as et_rilasciato, " & _
                    "tm_conto as et_conto, tm_coddest as et_coddest, tm_coddest2 as et_coddest2, tm_totdoc as et_totdoc, tm_totdocv as et_totdocv, " & _
                    "tm_abi as et_abi, tm_cab as et_cab, tm_banc1 as et_banc1, tm_banc2 as et_banc2, tm_opnome as et_opnome, " & _
                    "tm_contfatt as et_contfatt, tm_codese as et_codese, tm_controp as et_controp, tm_magaz as et_magaz, tm_magaz2 as et_magaz2, tm_magimp as et_magimp, " & _
                    "tm_causale as et_causale, tm_numpar as et_numpar, tm_datpar as et_datpar, '' as xx_codlead, tb_destpbf as xx_tipobf, " & _
                    "tb_despaga as xx_codpaga, tb_descage as xx_codagen, tb_desvalu as xx_valuta, an_descr1 as xx_conto, " & _
                    "dd_nomdest as xx_coddest, tb_desciva as xx_codese, tb_descove as xx_controp, tabmaga.tb_desmaga as xx_magaz, " & _
                    "tabmaga2.tb_desmaga as xx_magaz2, tb_descaum as xx_causale " & _
                    " FROM (((((((((((((testmag INNER JOIN movmag ON " & _
                      "testmag.codditt = movmag.codditt AND " & _
                      "testmag.tm_tipork = movmag.mm_tipork  AND " & _
                      "testmag.tm_anno = movmag.mm_anno AND " & _
                      "testmag.tm_serie = movmag.mm_serie  AND " & _
                      "testmag.tm_numdoc = movmag.mm_numdoc) " & _
                    " INNER JOIN artico ON " & _
                      "movmag.codditt = artico.codditt  AND " & _
                      "movmag.mm_codart = artico.ar_codart) " & _
                    " INNER JOIN anagra ON testmag.codditt = anagra.codditt AND testmag.tm_conto = anagra.an_conto) " & _
                    " LEFT JOIN tabmaga ON testmag.codditt = tabmaga.codditt AND testmag.tm_magaz = tabmaga.tb_codmaga) " & _
                    " LEFT JOIN tabmaga as tabmaga2 ON testmag.codditt = tabmaga2.codditt AND testmag.tm_magaz2 = tabmaga2.tb_codmaga) " & _
                    " LEFT JOIN tabcove ON testmag.codditt = tabcove.codditt AND testmag.tm_controp = tabcove.tb_codcove) " & _
                    " LEFT JOIN tabciva ON testmag.tm_codese = tabciva.tb_codciva) " & _
                    " LEFT JOIN tabcaum ON testmag.tm_causale = tabcaum.tb_codcaum) " & _
                    " LEFT JOIN tabtpbf ON testmag.codditt = tabtpbf.codditt AND testmag.tm_tipobf = tabtpbf.tb_codtpbf) " & _
                    " LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga) " & _
                    " LEFT JOIN tabcage ON testmag.codditt = tabcage.codditt AND testmag.tm_codagen = tabcage.tb_codcage) " & _
                    " LEFT JOIN tabvalu ON testmag.tm_valuta = tabvalu.tb_codvalu) " & _
                    " LEFT JOIN destdiv ON testmag.codditt = destdiv.codditt AND testmag.tm_conto = destdiv.dd_conto AND testmag.tm_coddest = destdiv.dd_coddest)" & _
                    " WHERE testmag.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND (testmag.tm_tipork not IN ('D', 'P', 'K', '£', '('))"

                'Costruisco la query che mi serve per aprire il recordset
                If strFiltriAnagra <> "" Then
                    TraduciWhere(strFiltriAnagra, strMySqlNTS)
                End If

                If strFiltriArtico <> "" Then
                    TraduciWhere(strFiltriArtico, strMySqlNTS)
                End If

                If strFiltriTestmag <> "" Then
                    TraduciWhere(strFiltriTestmag, strMySqlNTS)
                End If

                If strFiltriMovmag <> "" Then
                    TraduciWhere(strFiltriMovmag, strMySqlNTS)
                End If

                If strMySqlNTS = "" Then strMySql = ""
                strMySql = strMySql & strMySqlNTS

                If strMySql <> "" Then
                    If strMySqlAppo.Trim <> "" Then strMySqlAppo = strMySqlAppo & "UNION ALL " & vbCrLf
                    strMySqlAppo = strMySqlAppo & strMySql
                End If

            End If

            '----------------------------------------------------------------------------------------
            '  Fatture
            '----------------------------------------------------------------------------------------
            If bFatture Then

                strMySqlNTS = ""
                strMySql = ""

                ' Here testmag is the invoice head, and testmagf is any testmag document whose
                ' tm_tiporkfat, tm_annfat, tm_alffat and tm_numfat point at that invoice. movmag
                ' is joined to testmagf, so line filters match the lines of the billed documents
                ' rather than lines stored under the invoice. Columns are qualified with testmag
                ' because the self-join makes the tm_ names ambiguous. The query has no artico
                ' join and no warehouse descriptions: xx_magaz and xx_magaz2 are '', and article
                ' filters are not applied.
                strMySql = "SELECT distinct " & _
                    "testmag.tm_tipork as et_tipork, testmag.tm_anno as et_anno, testmag.tm_serie as et_serie, testmag.tm_numdoc as et_numdoc, 0 as et_vers, 0 as et_codlead, " & _
                    "testmag.tm_datdoc as et_datdoc, testmag.tm_riferim as et_riferim, " & _
                    "'' as et_opinc, '' as et_oggetto, testmag.tm_tipobf as et_tipobf, '' as et_datcons, " & _
                    "testmag.tm_codpaga as et_codpaga, testmag.tm_codagen as et_codagen, testmag.tm_listino as et_listino, testmag.tm_scont1 as et_scont1, testmag.tm_scont2 as et_scont2, " & _
                    "testmag.tm_scopag as et_scopag, testmag.tm_valuta as et_valuta, testmag.tm_cambio as et_cambio, cast(testmag.tm_note as varchar(255)) as et_note, " & _
                    "testmag.tm_flevas as et_flevas, 'N' as et_confermato, 'N' as et_rilasciato, " & _
                    "testmag.tm_conto as et_conto, testmag.tm_coddest as et_coddest, testmag.tm_coddest2 as et_coddest2, testmag.tm_totdoc as et_totdoc, testmag.tm_totdocv as et_totdocv, " & _
                    "testmag.tm_abi as et_abi, testmag.tm_cab as et_cab, testmag.tm_banc1 as et_banc1, testmag.tm_banc2 as et_banc2, testmag.tm_opnome as et_opnome, " & _
                    "testmag.tm_contfatt as et_contfatt, testmag.tm_codese as et_codese, testmag.tm_controp as et_controp, testmag.tm_magaz as et_magaz, testmag.tm_magaz2 as et_magaz2, testmag.tm_magimp as et_magimp, " & _
                    "testmag.tm_causale as et_causale, testmag.tm_numpar as et_numpar, testmag.tm_datpar as et_datpar, '' as xx_codlead, tb_destpbf as xx_tipobf, " & _
                    "tb_despaga as xx_codpaga, tb_descage as xx_codagen, tb_desvalu as xx_valuta, an_descr1 as xx_conto, " & _
                    "dd_nomdest as xx_coddest, tb_desciva as xx_codese, tb_descove as xx_controp, '' as xx_magaz, '' as xx_magaz2, " & _
                    "tb_descaum as xx_causale " & _
                    " FROM testmag INNER JOIN anagra ON testmag.codditt = anagra.codditt AND testmag.tm_conto = anagra.an_conto " & _
                    " INNER JOIN testmag AS testmagf ON testmag.codditt = testmagf.codditt AND testmag.tm_tipork = testmagf.tm_tiporkfat " & _
                    " AND testmag.tm_anno = testmagf.tm_annfat AND testmag.tm_serie = testmagf.tm_alffat AND testmag.tm_numdoc = testmagf.tm_numfat " & _
                    " INNER JOIN movmag ON testmagf.codditt = movmag.codditt AND testmagf.tm_tipork = movmag.mm_tipork AND testmagf.tm_anno = movmag.mm_anno " & _
                    " AND testmagf.tm_serie = movmag.mm_serie AND testmagf.tm_numdoc = movmag.mm_numdoc " & _
                    " LEFT JOIN tabcove ON testmag.codditt = tabcove.codditt AND testmag.tm_controp = tabcove.tb_codcove LEFT JOIN tabciva ON testmag.tm_codese = tabciva.tb_codciva " & _
                    " LEFT JOIN tabcaum ON testmag.tm_causale = tabcaum.tb_codcaum LEFT JOIN tabtpbf ON testmag.codditt = tabtpbf.codditt " & _
                    " AND testmag.tm_tipobf = tabtpbf.tb_codtpbf LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga " & _
                    " LEFT JOIN tabcage ON testmag.codditt = tabcage.codditt AND testmag.tm_codagen = tabcage.tb_codcage " & _
                    " LEFT JOIN tabvalu ON testmag.tm_valuta = tabvalu.tb_codvalu" & _
                    " LEFT JOIN destdiv ON testmag.codditt = destdiv.codditt AND testmag.tm_conto = destdiv.dd_conto AND testmag.tm_coddest = destdiv.dd_coddest " & _
                    " WHERE testmag.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND (testmag.tm_tipork IN ('D', 'P', 'K', '£', '('))"

                'Costruisco la query che mi serve per aprire il recordset
                If strFiltriAnagra <> "" Then
                    TraduciWhere(strFiltriAnagra, strMySqlNTS)
                End If

                If strFiltriTestmag <> "" Then
                    TraduciWhere(strFiltriTestmag, strMySqlNTS)
                End If

                ' strFiltriTestmagf holds invoice-field filters whose leading f was removed, so
                ' they read testmag.… and act on the invoice head. Ordinary testmag filters also
                ' land on the invoice head in this query.
                If strFiltriTestmagf <> "" Then
                    TraduciWhere(strFiltriTestmagf, strMySqlNTS)
                End If

                If strFiltriMovmag <> "" Then
                    TraduciWhere(strFiltriMovmag, strMySqlNTS)
                End If

                If strMySqlNTS = "" Then strMySql = ""
                strMySql = strMySql & strMySqlNTS

                If strMySql <> "" Then
                    If strMySqlAppo.Trim <> "" Then strMySqlAppo = strMySqlAppo & "UNION ALL " & vbCrLf
                    strMySqlAppo = strMySqlAppo & strMySql
                End If

            End If

            ' The DataSet is filled only when at least one family survived; otherwise
            ' OpenRecordset is not called and dsGri is left as the caller passed it.
            If strMySqlAppo.Trim <> "" Then
                strMySql = strMySqlAppo
                ' The combined statement goes into the table named TESTA. The et_ key columns
                ' produced here (et_tipork, et_anno, et_serie, et_numdoc, et_vers) are the ones
                ' GetDataCorpo reads from its dtrT row.
                OpenRecordset(strMySql, CLE__APP.DBTIPO.DBAZI, "TESTA", dsGri, Nothing)
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strMySql, oApp.InfoError, "", False))

        End Try

    End Function

#End Region

#Region " DataSet Corpo "

    ''' <summary>
    '''  GetDataCorpo.
    ''' </summary>
    ''' <param name="strDitta">  stringa ditta</param>
    ''' <param name="bOfferte">booleano offerte</param>
    ''' <param name="bOrdini">booleano ordini</param>
    ''' <param name="bNote">booleano note prelievo</param>
    ''' <param name="bMagaz">booleano magazzino</param>
    ''' <param name="strQuery">stringa query</param>
    ''' <param name="dsGri">dataset griglia</param>
    ''' <returns>BOOLEAN</returns>
    ''' <remarks>
    ''' </remarks>
    ''' <revisionHistory><revision date="28/01/2010"></revision></revisionHistory>
    Public Overridable Overloads Function GetDataCorpo( _
        ByVal strDitta As String, _
        ByVal bOfferte As Boolean, _
        ByVal bOrdini As Boolean, _
        ByVal bNote As Boolean, _
        ByVal bMagaz As Boolean, _
        ByVal strQuery As String, _
        ByVal bGriSoloUnDoc As Boolean,
        ByVal bGriSoloArtFiltri As Boolean,
        ByRef dtrT As DataRow, _
        ByRef dsGri As DataSet) As Boolean

        ' Keeps the signature without bFatture by delegating with bFatture False, so callers of
        ' this overload never receive invoice lines. Any error from the full overload is wrapped
        ' again here.
        Try
            Return GetDataCorpo(strDitta, bOfferte, bOrdini, bNote, bMagaz, False, strQuery, bGriSoloUnDoc, bGriSoloArtFiltri, dtrT, dsGri)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function
    ''' <summary>
    ''' Fills the CORPO table of dsGri with document lines, one SELECT per enabled family, stacked
    ''' with UNION ALL under shared ec_ (line values), xxo_ (lookup text) and xx_lottox names. No
    ''' DISTINCT is used, so each stored line gives one row. bGriSoloUnDoc ties the lines to the
    ''' head row dtrT, and bGriSoloArtFiltri changes which filter groups apply. In the
    ''' single-document modes only the family that GetDataCorpo_GetTipoGriglia assigns to dtrT
    ''' builds a SELECT. GoTo jumps over the other families to the next label.
    ''' </summary>
    Public Overridable Overloads Function GetDataCorpo( _
        ByVal strDitta As String, _
        ByVal bOfferte As Boolean, _
        ByVal bOrdini As Boolean, _
        ByVal bNote As Boolean, _
        ByVal bMagaz As Boolean, _
        ByVal bFatture As Boolean,
        ByVal strQuery As String, _
        ByVal bGriSoloUnDoc As Boolean,
        ByVal bGriSoloArtFiltri As Boolean,
        ByRef dtrT As DataRow, _
        ByRef dsGri As DataSet) As Boolean

        Dim strMySql As String = ""
        Dim strMySqlAppo As String = ""
        Dim strMySqlNTS As String = ""

        Dim strFiltriTestoff As String = ""
        Dim strFiltriMovoff As String = ""

        Dim strFiltriTestord As String = ""
        Dim strFiltriMovord As String = ""

        Dim strFiltriTestmag As String = ""
        Dim strFiltriMovmag As String = ""
        Dim strFiltriTestmagf As String = ""
        Dim strFiltriPrinot As String = ""
        Dim strFiltriScaden As String = ""

        Dim strFiltriTestprb As String = ""
        Dim strFiltriMovprb As String = ""

        Dim strFiltriLeads As String = ""
        Dim strFiltriAnagra As String = ""
        Dim strFiltriArtico As String = ""

        ' Encodes the two grid flags as a value from 0 to 3; values below 2 mean the lines are
        ' tied to the single head row dtrT.
        Dim intSoloUnDoc_SoloArtFiltri As Integer = 0

        Try

            '-----------------------------------------------
            'Verifico se esiste una funzione custom
            Dim oResult As Object = Nothing
            Dim oParams As System.Collections.ArrayList

            ' All parameters, including the ByRef row and DataSet, are packed in declaration order
            ' so a custom function can read and replace them. When it handles the call, its result
            ' is returned and nothing below runs. Indices 9 and 10 must remain those of dtrT and
            ' dsGri if the parameter list changes.
            oParams = New System.Collections.ArrayList(New Object() {strDitta, bOfferte, bOrdini, bNote, bMagaz, bFatture, strQuery, bGriSoloUnDoc, bGriSoloArtFiltri, dtrT, dsGri})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, oParams, oResult) Then
                dtrT = oParams(9)
                dsGri = oParams(10)
                Return CBool(oResult)
            End If


            'Setto intSoloUnDoc_SoloArtFiltri che determina i criteri che verrano presi in consierazione nella funzione GetDataCorpo_GetTipoGriglia
            If bGriSoloUnDoc And bGriSoloArtFiltri Then intSoloUnDoc_SoloArtFiltri = 0
            ' The mapping is: both flags True gives 0 (set just above), only bGriSoloUnDoc gives
            ' 1, only bGriSoloArtFiltri gives 2, and neither gives 3.
            If bGriSoloUnDoc And Not bGriSoloArtFiltri Then intSoloUnDoc_SoloArtFiltri = 1
            If Not bGriSoloUnDoc And bGriSoloArtFiltri Then intSoloUnDoc_SoloArtFiltri = 2
            If Not bGriSoloUnDoc And Not bGriSoloArtFiltri Then intSoloUnDoc_SoloArtFiltri = 3
            ' A single-document mode without a head row has nothing to show, so the method returns
            ' True and leaves dsGri untouched. Modes 2 and 3 continue without dtrT, because they
            ' never read its fields.
            If dtrT Is Nothing And intSoloUnDoc_SoloArtFiltri < 2 Then
                Return True
            End If

            'Spezzo il filtro nelle varie tabelle
            If SpezzaFiltri(strQuery, _
                    strFiltriTestoff, _
                    strFiltriMovoff, _
                    strFiltriTestord, _
                    strFiltriMovord, _
                    strFiltriTestprb, _
                    strFiltriMovprb, _
                    strFiltriTestmag, _
                    strFiltriMovmag, _
                    strFiltriTestmagf, _
                    strFiltriPrinot, _
                    strFiltriScaden, _
                    strFiltriAnagra, _
                    strFiltriLeads, _
                    strFiltriArtico) = False Then Return False

            '----------------------------------------------------------------------------------------
            '  Offerte
            '----------------------------------------------------------------------------------------
            If bOfferte Then



                ' VB's And evaluates both sides, so GetDataCorpo_GetTipoGriglia also runs in modes
                ' 2 and 3, where dtrT may be Nothing. It returns '' in that case, and the jump is
                ' not taken because the left side is False. For example, mode 1 with et_tipork 'R'
                ' gives TESTORD, so control jumps past the offers SELECT.
                If intSoloUnDoc_SoloArtFiltri < 2 And GetDataCorpo_GetTipoGriglia(dtrT) <> "TESTOFF" Then GoTo GetDataCorpo_Ordini
                ' Offer lines keep the version and lead code. Columns that only order and
                ' warehouse lines have are filled with 0, '', null or 'C' so the union lines up:
                ' warehouses, evaded and picked quantities, lot, and the ec_or… and ec_np…
                ' references. anagra and leads are LEFT JOINs here, while artico stays INNER, so
                ' only lines whose article exists in artico are listed.
                strMySql = "SELECT td_conto as xxo_conto, td_codlead as xxo_codlead, mo_tipork as ec_tipork, mo_anno as ec_anno, mo_serie as ec_serie, mo_numord as ec_numdoc, " & _
                    " mo_vers as ec_vers, mo_codart as ec_codart, mo_descr as ec_descr, mo_desint as ec_desint, " & _
                    " mo_unmis as ec_unmis, mo_colli as ec_colli, mo_ump as ec_ump, mo_quant as ec_quant, " & _
                    " mo_prezzo as ec_prezzo, mo_prezvalc as ec_prezvalc, mo_preziva as ec_preziva, " & _
                    " mo_scont1 as ec_scont1, mo_scont2 as ec_scont2, mo_scont3 as ec_scont3, mo_scont4 as ec_scont4, " & _
                    " mo_scont5 as ec_scont5, mo_scont6 as ec_scont6, cast(mo_note as varchar(255)) as ec_note, " & _
                    " mo_datcons as ec_datcons, 0 as ec_magaz, 0 as ec_magaz2, 0 as ec_quaeva, " & _
                    " 0 as ec_quapre, mo_flevas as ec_flevas, 'C' as ec_flevapre, 0 as ec_provv, " & _
                    " 0 as ec_controp, mo_codiva as ec_codiva, mo_stasino as ec_stasino, mo_prelist as ec_prelist, " & _
                    " mo_codcfam as ec_codcfam, 0 as ec_commeca, '' as ec_subcommeca, 0 as ec_codcena, " & _
                    " 0 as ec_vprovv, mo_confermato as ec_confermato, mo_rilasciato as ec_rilasciato, 'N' as ec_aperto, " & _
                    " 0 as xx_lottox, mo_fase as ec_fase, mo_misura1 as ec_misura1, mo_misura2 as ec_misura2, mo_misura3 as ec_misura3, " & _
                    " null as ec_datini, null as ec_datfin, '' as ec_ubicaz, 0 as ec_causale, 0 as ec_causale2, mo_valore as ec_valore, " & _
                    " '' as ec_ortipo, 0 as ec_oranno, '' as ec_orserie, 0 as ec_ornum, 0 as ec_orriga, 'C' as ec_salcon, " & _
                    " '' as ec_nptipo, 0 as ec_npanno, '' as ec_npserie, 0 as ec_npnum, 0 as ec_npriga, 0 as ec_npvers, 'C' as ec_pnsalcon, " & _
                    " '' as xxo_magaz, '' as xxo_magaz2, '' as xxo_controp, " & _
                    " tb_desciva as xxo_codiva, tb_descfam as xxo_codcfam, '' as xxo_commeca, '' as xxo_codcena, " & _
                    " af_descr as xxo_fase, '' as xxo_causale " & _
                    " FROM (((((((testoff INNER JOIN movoff ON " & _
                    "testoff.codditt = movoff.codditt AND " & _
                    "testoff.td_tipork = movoff.mo_tipork  AND " & _
                    "testoff.td_anno = movoff.mo_anno AND " & _
                    "testoff.td_serie = movoff.mo_serie  AND " & _
                    "testoff.td_numord = movoff.mo_numord AND " & _
                    "testoff.td_vers = movoff.mo_vers) " & _
                    " INNER JOIN artico ON " & _
                    "movoff.codditt = artico.codditt  AND " & _
                    "movoff.mo_codart = artico.ar_codart) " & _
                    " LEFT JOIN anagra ON testoff.codditt = anagra.codditt AND testoff.td_conto = anagra.an_conto) " & _
                    " LEFT JOIN leads ON testoff.codditt = leads.codditt AND testoff.td_codlead = leads.le_codlead) " & _
                    " LEFT JOIN tabciva ON movoff.mo_codiva = tabciva.tb_codciva) " & _
                    " LEFT JOIN tabcfam ON movoff.codditt = tabcfam.codditt AND movoff.mo_codcfam = tabcfam.tb_codcfam) " & _
                    " LEFT JOIN artfasi ON movoff.codditt = artfasi.codditt AND movoff.mo_codart = artfasi.af_codart " & _
                    " AND movoff.mo_fase = artfasi.af_fase) " & _
                    " WHERE movoff.codditt = " & CLN__STD.CStrSQL(strDitta)

                'Costruisco la query che mi serve per aprire il recordset
                If strFiltriLeads <> "" Then
                    TraduciWhere(strFiltriLeads, strMySqlNTS)
                End If

                If strFiltriAnagra <> "" Then
                    TraduciWhere(strFiltriAnagra, strMySqlNTS)
                End If

                ' Modes 0 and 1 pin the lines to the head row by five key fields. tipork and serie
                ' are quoted with CStrSQL, while anno, numdoc and vers are written as bare
                ' numbers: et_numdoc 15 and et_vers 1 become mo_numord = 15 AND mo_vers = 1. Mode
                ' 0 then adds the movoff and artico groups. Mode 2 applies head, line and article
                ' filters across all offers. Mode 3 applies only head filters, so every line of a
                ' matching head is listed.
                Select Case intSoloUnDoc_SoloArtFiltri
                    Case 0
                        strMySqlNTS = " AND (movoff.mo_tipork = " & CLN__STD.CStrSQL(dtrT.Item("et_tipork").ToString) & " AND movoff.mo_anno = " & dtrT.Item("et_anno").ToString & " AND movoff.mo_serie = " & CLN__STD.CStrSQL(dtrT.Item("et_serie").ToString) & " AND movoff.mo_numord = " & dtrT.Item("et_numdoc").ToString & " AND movoff.mo_vers = " & dtrT.Item("et_vers").ToString & ")"

                        If strFiltriMovoff <> "" Then
                            TraduciWhere(strFiltriMovoff, strMySqlNTS)
                        End If

                        If strFiltriArtico <> "" Then
                            TraduciWhere(strFiltriArtico, strMySqlNTS)
                        End If
                    Case 1
                        strMySqlNTS = " AND (movoff.mo_tipork = " & CLN__STD.CStrSQL(dtrT.Item("et_tipork").ToString) & " AND movoff.mo_anno = " & dtrT.Item("et_anno").ToString & " AND movoff.mo_serie = " & CLN__STD.CStrSQL(dtrT.Item("et_serie").ToString) & " AND movoff.mo_numord = " & dtrT.Item("et_numdoc").ToString & " AND movoff.mo_vers = " & dtrT.Item("et_vers").ToString & ")"
                    Case 2
                        If strFiltriTestoff <> "" Then
                            TraduciWhere(strFiltriTestoff, strMySqlNTS)
                        End If

                        If strFiltriMovoff <> "" Then
                            TraduciWhere(strFiltriMovoff, strMySqlNTS)
                        End If

                        If strFiltriArtico <> "" Then
                            TraduciWhere(strFiltriArtico, strMySqlNTS)
                        End If
                    Case 3
                        If strFiltriTestoff <> "" Then
                            TraduciWhere(strFiltriTestoff, strMySqlNTS)
                        End If
                End Select

                ' In modes 0 and 1 the key condition always exists, so the family of the head row
                ' is always queried; in modes 2 and 3 an empty condition drops the family, as in
                ' GetDataTesta.
                If strMySqlNTS = "" Then strMySql = ""

                strMySql = strMySql & strMySqlNTS
                ' Offers start the union, so this is a plain assignment; when the jump above
                ' skipped the offers, strMySqlAppo is still empty.
                strMySqlAppo = strMySql

            End If

' Target of the jump from the offers section. Each family has a label like this one, so that in
' single-document modes control passes through non-matching families without building their
' SELECT.
GetDataCorpo_Ordini:
            '----------------------------------------------------------------------------------------
            '  Ordini
            '----------------------------------------------------------------------------------------
            If bOrdini Then


                ' Order heads are recognised by the tipork codes listed in
                ' GetDataCorpo_GetTipoGriglia; any other head sends control on to the pick-note
                ' section.
                If intSoloUnDoc_SoloArtFiltri < 2 And GetDataCorpo_GetTipoGriglia(dtrT) <> "TESTORD" Then GoTo GetDataCorpo_Prinote

                strMySqlNTS = ""
                strMySql = ""

                ' Order lines expose evaded and picked quantities, the lot text from analotti, job
                ' (commess) and cost-centre (tabcena) descriptions, and the mo_oa… and mo_oq…
                ' fields under the ec_or… and ec_np… names the other families also use.
                ' mo_valoremm supplies ec_valore. The key has no version, so ec_vers is 0.
                strMySql = "SELECT td_conto as xxo_conto, 0 as xxo_codlead, mo_tipork as ec_tipork, mo_anno as ec_anno, mo_serie as ec_serie, mo_numord as ec_numdoc, " & _
                    " 0 as ec_vers, mo_codart as ec_codart, mo_descr as ec_descr, mo_desint as ec_desint, " & _
                    " mo_unmis as ec_unmis, mo_colli as ec_colli, mo_ump as ec_ump, mo_quant as ec_quant, " & _
                    " mo_prezzo as ec_prezzo, mo_prezvalc as ec_prezvalc, mo_preziva as ec_preziva, " & _
                    " mo_scont1 as ec_scont1, mo_scont2 as ec_scont2, mo_scont3 as ec_scont3, mo_scont4 as ec_scont4, " & _
                    " mo_scont5 as ec_scont5, mo_scont6 as ec_scont6, cast(mo_note as varchar(255)) as ec_note, " & _
                    " mo_datcons as ec_datcons, mo_magaz as ec_magaz, mo_magaz2 as ec_magaz2, mo_quaeva as ec_quaeva, " & _
                    " mo_quapre as ec_quapre, mo_flevas as ec_flevas, mo_flevapre as ec_flevapre, mo_provv as ec_provv, " & _
                    " mo_controp as ec_controp, mo_codiva as ec_codiva, mo_stasino as ec_stasino, mo_prelist as ec_prelist, " & _
                    " mo_codcfam as ec_codcfam, mo_commeca as ec_commeca, mo_subcommeca as ec_subcommeca, mo_codcena as ec_codcena, " & _
                    " mo_vprovv as ec_vprovv, mo_confermato as ec_confermato, mo_rilasciato as ec_rilasciato, mo_aperto as ec_aperto, " & _
                    " alo_lottox as xx_lottox, mo_fase as ec_fase, mo_misura1 as ec_misura1, mo_misura2 as ec_misura2, mo_misura3 as ec_misura3, " & _
                    " mo_datini as ec_datini, mo_datfin as ec_datfin, mo_ubicaz as ec_ubicaz, 0 as ec_causale, 0 as ec_causale2, mo_valoremm as ec_valore, " & _
                    " mo_oatipo as ec_ortipo, mo_oaanno as ec_oranno, mo_oaserie as ec_orserie, mo_oanum as ec_ornum, mo_oariga as ec_orriga, mo_oasalcon as ec_salcon, " & _
                    " mo_oqtipo as ec_nptipo, mo_oqanno as ec_npanno, mo_oqserie as ec_npserie, mo_oqnum as ec_npnum, mo_oqriga as ec_npriga, mo_oqvers as ec_npvers, mo_oqsalcon as ec_pnsalcon, " & _
                    " tabmaga.tb_desmaga as xxo_magaz, tabmaga2.tb_desmaga as xxo_magaz2, tb_descove as xxo_controp, " & _
                    " tb_desciva as xxo_codiva, tb_descfam as xxo_codcfam, co_descr1 as xxo_commeca, tb_descena as xxo_codcena, " & _
                    " af_descr as xxo_fase, '' as xxo_causale " & _
                    " FROM ((((((((((((testord INNER JOIN movord ON " & _
                    "testord.codditt = movord.codditt AND " & _
                    "testord.td_tipork = movord.mo_tipork  AND " & _
                    "testord.td_anno = movord.mo_anno AND " & _
                    "testord.td_serie = movord.mo_serie  AND " & _
                    "testord.td_numord = movord.mo_numord) " & _
                    " INNER JOIN artico ON " & _
                    "movord.codditt = artico.codditt  AND " & _
                    "movord.mo_codart = artico.ar_codart) " & _
                    " INNER JOIN anagra ON testord.codditt = anagra.codditt AND testord.td_conto = anagra.an_conto) " & _
                    " LEFT JOIN tabcove ON movord.codditt = tabcove.codditt AND movord.mo_controp = tabcove.tb_codcove) " & _
                    " LEFT JOIN tabciva ON movord.mo_codiva = tabciva.tb_codciva) " & _
                    " LEFT JOIN tabmaga ON movord.codditt = tabmaga.codditt AND movord.mo_magaz = tabmaga.tb_codmaga) " & _
                    " LEFT JOIN tabmaga as tabmaga2 ON movord.codditt = tabmaga2.codditt AND movord.mo_magaz2 = tabmaga2.tb_codmaga) " & _
                    " LEFT JOIN tabcfam ON movord.codditt = tabcfam.codditt AND movord.mo_codcfam = tabcfam.tb_codcfam) " & _
                    " LEFT JOIN commess ON movord.codditt = commess.codditt AND movord.mo_commeca = commess.co_comme) " & _
                    " LEFT JOIN tabcena ON movord.codditt = tabcena.codditt AND movord.mo_codcena = tabcena.tb_codcena) " & _
                    " LEFT JOIN artfasi ON movord.codditt = artfasi.codditt AND movord.mo_codart = artfasi.af_codart AND movord.mo_fase = artfasi.af_fase) " & _
                    " LEFT JOIN analotti ON movord.codditt = analotti.codditt AND movord.mo_codart = analotti.alo_codart AND movord.mo_lotto = analotti.alo_lotto) " & _
                    " WHERE movord.codditt = " & CLN__STD.CStrSQL(strDitta)

                'Costruisco la query che mi serve per aprire il recordset
                If strFiltriAnagra <> "" Then
                    TraduciWhere(strFiltriAnagra, strMySqlNTS)
                End If

                ' The same four modes as for offers, but the head key has four fields and no
                ' version; mode 3 uses only the testord group.
                Select Case intSoloUnDoc_SoloArtFiltri
                    Case 0
                        strMySqlNTS = " AND (movord.mo_tipork = " & CLN__STD.CStrSQL(dtrT.Item("et_tipork").ToString) & " AND movord.mo_anno = " & dtrT.Item("et_anno").ToString & " AND movord.mo_serie = " & CLN__STD.CStrSQL(dtrT.Item("et_serie").ToString) & " AND movord.mo_numord = " & dtrT.Item("et_numdoc").ToString & ")"
                        If strFiltriMovord <> "" Then
                            TraduciWhere(strFiltriMovord, strMySqlNTS)
                        End If

                        If strFiltriArtico <> "" Then
                            TraduciWhere(strFiltriArtico, strMySqlNTS)
                        End If
                    Case 1
                        strMySqlNTS = " AND (movord.mo_tipork = " & CLN__STD.CStrSQL(dtrT.Item("et_tipork").ToString) & " AND movord.mo_anno = " & dtrT.Item("et_anno").ToString & " AND movord.mo_serie = " & CLN__STD.CStrSQL(dtrT.Item("et_serie").ToString) & " AND movord.mo_numord = " & dtrT.Item("et_numdoc").ToString & ")"
                    Case 2
                        If strFiltriTestord <> "" Then
                            TraduciWhere(strFiltriTestord, strMySqlNTS)
                        End If

                        If strFiltriMovord <> "" Then
                            TraduciWhere(strFiltriMovord, strMySqlNTS)
                        End If

                        If strFiltriArtico <> "" Then
                            TraduciWhere(strFiltriArtico, strMySqlNTS)
                        End If
                    Case 3
                        If strFiltriTestord <> "" Then
                            TraduciWhere(strFiltriTestord, strMySqlNTS)
                        End If
                End Select

                If strMySqlNTS = "" Then strMySql = ""

                strMySql = strMySql & strMySqlNTS

                If strMySql <> "" Then

                    If strMySqlAppo.Trim <> "" Then strMySqlAppo = strMySqlAppo & "UNION ALL " & vbCrLf
                    strMySqlAppo = strMySqlAppo & strMySql

                End If

            End If

GetDataCorpo_Prinote:
            '----------------------------------------------------------------------------------------
            '  Note prelievo
            '----------------------------------------------------------------------------------------
            If bNote Then

                ' 'W' is the only tipork that GetDataCorpo_GetTipoGriglia maps to pick notes, so
                ' any other head skips to the warehouse section.
                If intSoloUnDoc_SoloArtFiltri < 2 And GetDataCorpo_GetTipoGriglia(dtrT) <> "TESTPRB" Then GoTo GetDataCorpo_Magaz

                strMySqlNTS = ""
                strMySql = ""

                ' Pick-note lines take quantities and the evasion flag from mm_nprquaeva and
                ' mm_nprflevas, have no delivery date (null), and carry both causale codes,
                ' mm_causale and mm_causale2. The description of the first one comes from tabcaum.
                strMySql = "SELECT tm_conto as xxo_conto, 0 as xxo_codlead, mm_tipork as ec_tipork, mm_anno as ec_anno, mm_serie as ec_serie, mm_numdoc as ec_numdoc, " & _
                    " 0 as ec_vers, mm_codart as ec_codart, mm_descr as ec_descr, mm_desint as ec_desint, " & _
                    " mm_unmis as ec_unmis, mm_colli as ec_colli, mm_ump as ec_ump, mm_quant as ec_quant, " & _
                    " mm_prezzo as ec_prezzo, mm_prezvalc as ec_prezvalc, mm_preziva as ec_preziva, " & _
                    " mm_scont1 as ec_scont1, mm_scont2 as ec_scont2, mm_scont3 as ec_scont3, mm_scont4 as ec_scont4, " & _
                    " mm_scont5 as ec_scont5, mm_scont6 as ec_scont6, cast(mm_note as varchar(255)) as ec_note, " & _
                    " null as ec_datcons, mm_magaz as ec_magaz, mm_magaz2 as ec_magaz2, mm_nprquaeva as ec_quaeva, " & _
                    " 0 as ec_quapre, mm_nprflevas as ec_flevas, 'C' as ec_flevapre, mm_provv as ec_provv, " & _
                    " mm_controp as ec_controp, mm_codiva as ec_codiva, mm_stasino as ec_stasino, mm_prelist as ec_prelist, " & _
                    " mm_codcfam as ec_codcfam, mm_commeca as ec_commeca, mm_subcommeca as ec_subcommeca, mm_codcena as ec_codcena, " & _
                    " mm_vprovv as ec_vprovv, 'N' as ec_confermato, 'N' as ec_rilasciato, 'N' as ec_aperto, " & _
                    " alo_lottox as xx_lottox, mm_fase as ec_fase, mm_misura1 as ec_misura1, mm_misura2 as ec_misura2, mm_misura3 as ec_misura3, " & _
                    " mm_datini as ec_datini, mm_datfin as ec_datfin, mm_ubicaz as ec_ubicaz, mm_causale as ec_causale, mm_causale2 as ec_causale2, mm_valore as ec_valore, " & _
                    " mm_ortipo as ec_ortipo, mm_oranno as ec_oranno, mm_orserie as ec_orserie, mm_ornum as ec_ornum, mm_orriga as ec_orriga, mm_salcon as ec_salcon, " & _
                    " mm_nptipo as ec_nptipo, mm_npanno as ec_npanno, mm_npserie as ec_npserie, mm_npnum as ec_npnum, mm_npriga as ec_npriga, 0 as ec_npvers, mm_npsalcon as ec_pnsalcon, " & _
                    " tabmaga.tb_desmaga as xxo_magaz, tabmaga2.tb_desmaga as xxo_magaz2, tb_descove as xxo_controp, " & _
                    " tb_desciva as xxo_codiva, tb_descfam as xxo_codcfam, co_descr1 as xxo_commeca, tb_descena as xxo_codcena, " & _
                    " af_descr as xxo_fase, tb_descaum as xxo_causale " & _
                    " FROM (((((((((((((testprb INNER JOIN movprb ON " & _
                    "testprb.codditt = movprb.codditt AND " & _
                    "testprb.tm_tipork = movprb.mm_tipork  AND " & _
                    "testprb.tm_anno = movprb.mm_anno AND " & _
                    "testprb.tm_serie = movprb.mm_serie  AND " & _
                    "testprb.tm_numdoc = movprb.mm_numdoc) " & _
                    " INNER JOIN artico ON " & _
                    "movprb.codditt = artico.codditt  AND " & _
                    "movprb.mm_codart = artico.ar_codart) " & _
                    " INNER JOIN anagra ON testprb.codditt = anagra.codditt AND testprb.tm_conto = anagra.an_conto) " & _
                    " LEFT JOIN tabcove ON movprb.codditt = tabcove.codditt AND movprb.mm_controp = tabcove.tb_codcove) " & _
                    " LEFT JOIN tabciva ON movprb.mm_codiva = tabciva.tb_codciva) " & _
                    " LEFT JOIN tabmaga ON movprb.codditt = tabmaga.codditt AND movprb.mm_magaz = tabmaga.tb_codmaga) " & _
                    " LEFT JOIN tabmaga as tabmaga2 ON movprb.codditt = tabmaga2.codditt AND movprb.mm_magaz2 = tabmaga2.tb_codmaga) " & _
                    " LEFT JOIN tabcfam ON movprb.codditt = tabcfam.codditt AND movprb.mm_codcfam = tabcfam.tb_codcfam) " & _
                    " LEFT JOIN commess ON movprb.codditt = commess.codditt AND movprb.mm_commeca = commess.co_comme) " & _
                    " LEFT JOIN tabcena ON movprb.codditt = tabcena.codditt AND movprb.mm_codcena = tabcena.tb_codcena) " & _
                    " LEFT JOIN artfasi ON movprb.codditt = artfasi.codditt AND movprb.mm_codart = artfasi.af_codart AND movprb.mm_fase = artfasi.af_fase) " & _
                    " LEFT JOIN tabcaum ON movprb.mm_causale = tabcaum.tb_codcaum) " & _
                    " LEFT JOIN analotti ON movprb.codditt = analotti.codditt AND movprb.mm_codart = analotti.alo_codart AND movprb.mm_lotto = analotti.alo_lotto) " & _
                    " WHERE movprb.codditt = " & CLN__STD.CStrSQL(strDitta)

                'Costruisco la query che mi serve per aprire il recordset
                If strFiltriAnagra <> "" Then
                    TraduciWhere(strFiltriAnagra, strMySqlNTS)
                End If

                ' Modes 0 and 1 match movprb on the four key fields of the head row; mode 2 uses
                ' the testprb, movprb and artico groups; mode 3 uses only the testprb group.
                Select Case intSoloUnDoc_SoloArtFiltri
                    Case 0
                        strMySqlNTS = " AND (movprb.mm_tipork = " & CLN__STD.CStrSQL(dtrT.Item("et_tipork").ToString) & " AND movprb.mm_anno = " & dtrT.Item("et_anno").ToString & " AND movprb.mm_serie = " & CLN__STD.CStrSQL(dtrT.Item("et_serie").ToString) & " AND movprb.mm_numdoc = " & dtrT.Item("et_numdoc").ToString & ")"
                        If strFiltriMovprb <> "" Then
                            TraduciWhere(strFiltriMovprb, strMySqlNTS)
                        End If

                        If strFiltriArtico <> "" Then
                            TraduciWhere(strFiltriArtico, strMySqlNTS)
                        End If
                    Case 1
                        strMySqlNTS = " AND (movprb.mm_tipork = " & CLN__STD.CStrSQL(dtrT.Item("et_tipork").ToString) & " AND movprb.mm_anno = " & dtrT.Item("et_anno").ToString & " AND movprb.mm_serie = " & CLN__STD.CStrSQL(dtrT.Item("et_serie").ToString) & " AND movprb.mm_numdoc = " & dtrT.Item("et_numdoc").ToString & ")"
                    Case 2
                        If strFiltriTestprb <> "" Then
                            TraduciWhere(strFiltriTestprb, strMySqlNTS)
                        End If

                        If strFiltriMovprb <> "" Then
                            TraduciWhere(strFiltriMovprb, strMySqlNTS)
                        End If

                        If strFiltriArtico <> "" Then
                            TraduciWhere(strFiltriArtico, strMySqlNTS)
                        End If
                    Case 3
                        If strFiltriTestprb <> "" Then
                            TraduciWhere(strFiltriTestprb, strMySqlNTS)
                        End If
                End Select

                If strMySqlNTS = "" Then strMySql = ""

                strMySql = strMySql & strMySqlNTS

                If strMySql <> "" Then

                    If strMySqlAppo.Trim <> "" Then strMySqlAppo = strMySqlAppo & "UNION ALL " & vbCrLf
                    strMySqlAppo = strMySqlAppo & strMySql

                End If

            End If

GetDataCorpo_Magaz:
            '----------------------------------------------------------------------------------------
            '  Documenti di magazzino
            '----------------------------------------------------------------------------------------
            If bMagaz Then

                ' Every tipork that is not an offer, order or pick-note code counts as TESTMAG,
                ' including the invoice codes. When bMagaz and bFatture are both set, a TESTMAG
                ' head runs both this section and the invoice section, and the tipork clauses
                ' leave lines in only one of them. For example, head tipork 'D' adds mm_tipork =
                ' 'D' to a WHERE that excludes 'D', so this SELECT returns nothing and the invoice
                ' SELECT supplies the lines.
                If intSoloUnDoc_SoloArtFiltri < 2 And GetDataCorpo_GetTipoGriglia(dtrT) <> "TESTMAG" Then GoTo GetDataCorpo_Fatture

                strMySqlNTS = ""
                strMySql = ""

                ' Same column list as the pick-note lines but over testmag and movmag. The WHERE
                ' excludes the invoice tipork codes, matching the warehouse head query in
                ' GetDataTesta.
                strMySql = "SELECT tm_conto as xxo_conto, 0 as xxo_codlead, mm_tipork as ec_tipork, mm_anno as ec_anno, mm_serie as ec_serie, mm_numdoc as ec_numdoc, " & _
                    " 0 as ec_vers, mm_codart as ec_codart, mm_descr as ec_descr, mm_desint as ec_desint, " & _
                    " mm_unmis as ec_unmis, mm_colli as ec_colli, mm_ump as ec_ump, mm_quant as ec_quant, " & _
                    " mm_prezzo as ec_prezzo, mm_prezvalc as ec_prezvalc, mm_preziva as ec_preziva, " & _
                    " mm_scont1 as ec_scont1, mm_scont2 as ec_scont2, mm_scont3 as ec_scont3, mm_scont4 as ec_scont4, " & _
                    " mm_scont5 as ec_scont5, mm_scont6 as ec_scont6, cast(mm_note as varchar(255)) as ec_note, " & _
                    " null as ec_datcons, mm_magaz as ec_magaz, mm_magaz2 as ec_magaz2, mm_nprquaeva as ec_quaeva, " & _
                    " 0 as ec_quapre, mm_nprflevas as ec_flevas, 'C' as ec_flevapre, mm_provv as ec_provv, " & _
                    " mm_controp as ec_controp, mm_codiva as ec_codiva, mm_stasino as ec_stasino, mm_prelist as ec_prelist, " & _
                    " mm_codcfam as ec_codcfam, mm_commeca as ec_commeca, mm_subcommeca as ec_subcommeca, mm_codcena as ec_codcena, " & _
                    " mm_vprovv as ec_vprovv, 'N' as ec_confermato, 'N' as ec_rilasciato, 'N' as ec_aperto, " & _
                    " alo_lottox as xx_lottox, mm_fase as ec_fase, mm_misura1 as ec_misura1, mm_misura2 as ec_misura2, mm_misura3 as ec_misura3, " & _
                    " mm_datini as ec_datini, mm_datfin as ec_datfin, mm_ubicaz as ec_ubicaz, mm_causale as ec_causale, mm_causale2 as ec_causale2, mm_valore as ec_valore, " & _
                    " mm_ortipo as ec_ortipo, mm_oranno as ec_oranno, mm_orserie as ec_orserie, mm_ornum as ec_ornum, mm_orriga as ec_orriga, mm_salcon as ec_salcon, " & _
                    " mm_nptipo as ec_nptipo, mm_npanno as ec_npanno, mm_npserie as ec_npserie, mm_npnum as ec_npnum, mm_npriga as ec_npriga, 0 as ec_npvers, mm_npsalcon as ec_pnsalcon, " & _
                    " tabmaga.tb_desmaga as xxo_magaz, tabmaga2.tb_desmaga as xxo_magaz2, tb_descove as xxo_controp, " & _
                    " tb_desciva as xxo_codiva, tb_descfam as xxo_codcfam, co_descr1 as xxo_commeca, tb_descena as xxo_codcena, " & _
                    " af_descr as xxo_fase, tb_descaum as xxo_causale " & _
                    " FROM (((((((((((((testmag INNER JOIN movmag ON " & _
                    "testmag.codditt = movmag.codditt AND " & _
                    "testmag.tm_tipork = movmag.mm_tipork  AND " & _
                    "testmag.tm_anno = movmag.mm_anno AND " & _
                    "testmag.tm_serie = movmag.mm_serie  AND " & _
                    "testmag.tm_numdoc = movmag.mm_numdoc) " & _
                    " INNER JOIN artico ON " & _
                    "movmag.codditt = artico.codditt  AND " & _
                    "movmag.mm_codart = artico.ar_codart) " & _
                    " INNER JOIN anagra ON testmag.codditt = anagra.codditt AND testmag.tm_conto = anagra.an_conto) " & _
                    " LEFT JOIN tabcove ON movmag.codditt = tabcove.codditt AND movmag.mm_controp = tabcove.tb_codcove) " & _
                    " LEFT JOIN tabciva ON movmag.mm_codiva = tabciva.tb_codciva) " & _
                    " LEFT JOIN tabmaga ON movmag.codditt = tabmaga.codditt AND movmag.mm_magaz = tabmaga.tb_codmaga) " & _
                    " LEFT JOIN tabmaga as tabmaga2 ON movmag.codditt = tabmaga2.codditt AND movmag.mm_magaz2 = tabmaga2.tb_codmaga) " & _
                    " LEFT JOIN tabcfam ON movmag.codditt = tabcfam.codditt AND movmag.mm_codcfam = tabcfam.tb_codcfam) " & _
                    " LEFT JOIN commess ON movmag.codditt = commess.codditt AND movmag.mm_commeca = commess.co_comme) " & _
                    " LEFT JOIN tabcena ON movmag.codditt = tabcena.codditt AND movmag.mm_codcena = tabcena.tb_codcena) " & _
                    " LEFT JOIN artfasi ON movmag.codditt = artfasi.codditt AND movmag.mm_codart = artfasi.af_codart " & _
                    " AND movmag.mm_fase = artfasi.af_fase) " & _
                    " LEFT JOIN analotti ON movmag.codditt = analotti.codditt AND movmag.mm_codart = analotti.alo_codart AND movmag.mm_lotto = analotti.alo_lotto) " & _
                    " LEFT JOIN tabcaum ON movmag.mm_causale = tabcaum.tb_codcaum) " & _
                    " WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND (testmag.tm_tipork not IN ('D', 'P', 'K', '£', '('))"

                'Costruisco la query che mi serve per aprire il recordset
                If strFiltriAnagra <> "" Then
                    TraduciWhere(strFiltriAnagra, strMySqlNTS)
                End If

                ' Modes 0 and 1 match movmag on the head key; mode 2 uses the testmag, movmag and
                ' artico groups; mode 3 applies only the movmag group.
                Select Case intSoloUnDoc_SoloArtFiltri
                    Case 0
                        strMySqlNTS = " AND (movmag.mm_tipork = " & CLN__STD.CStrSQL(dtrT.Item("et_tipork").ToString) & " AND movmag.mm_anno = " & dtrT.Item("et_anno").ToString & " AND movmag.mm_serie = " & CLN__STD.CStrSQL(dtrT.Item("et_serie").ToString) & " AND movmag.mm_numdoc = " & dtrT.Item("et_numdoc").ToString & ")"
                        If strFiltriMovmag <> "" Then
                            TraduciWhere(strFiltriMovmag, strMySqlNTS)
                        End If

                        If strFiltriArtico <> "" Then
                            TraduciWhere(strFiltriArtico, strMySqlNTS)
                        End If
                    Case 1
                        strMySqlNTS = " AND (movmag.mm_tipork = " & CLN__STD.CStrSQL(dtrT.Item("et_tipork").ToString) & " AND movmag.mm_anno = " & dtrT.Item("et_anno").ToString & " AND movmag.mm_serie = " & CLN__STD.CStrSQL(dtrT.Item("et_serie").ToString) & " AND movmag.mm_numdoc = " & dtrT.Item("et_numdoc").ToString & ")"
                    Case 2
                        If strFiltriTestmag <> "" Then
                            TraduciWhere(strFiltriTestmag, strMySqlNTS)
                        End If

                        If strFiltriMovmag <> "" Then
                            TraduciWhere(strFiltriMovmag, strMySqlNTS)
                        End If

                        If strFiltriArtico <> "" Then
                            TraduciWhere(strFiltriArtico, strMySqlNTS)
                        End If
                    Case 3
                        If strFiltriMovmag <> "" Then
                            TraduciWhere(strFiltriMovmag, strMySqlNTS)
                        End If
                End Select

                If strMySqlNTS = "" Then strMySql = ""

                strMySql = strMySql & strMySqlNTS

                If strMySql <> "" Then

                    If strMySqlAppo.Trim <> "" Then strMySqlAppo = strMySqlAppo & "UNION ALL " & vbCrLf
                    strMySqlAppo = strMySqlAppo & strMySql

                End If

            End If

GetDataCorpo_Fatture:
            '----------------------------------------------------------------------------------------
            '  Fatture
            '----------------------------------------------------------------------------------------
            If bFatture Then

                ' Invoice heads are also classified TESTMAG, so this test matches the one for
                ' warehouse documents; with an offer, order or pick-note head, control goes
                ' straight to the end.
                If intSoloUnDoc_SoloArtFiltri < 2 And GetDataCorpo_GetTipoGriglia(dtrT) <> "TESTMAG" Then GoTo GetDataCorpo_Out

                strMySqlNTS = ""
                strMySql = ""

                ' testmagfatt is each document billed by the invoice in testmag, joined through
                ' the tm_…fat fields, and movmag is joined to testmagfatt. The lines therefore
                ' belong to the billed documents: ec_tipork, ec_anno, ec_serie and ec_numdoc
                ' identify the billed document, while xxo_conto comes from the invoice head. The
                ' WHERE keeps only heads whose tipork is an invoice code.
                strMySql = "SELECT testmag.tm_conto as xxo_conto, 0 as xxo_codlead, mm_tipork as ec_tipork, mm_anno as ec_anno, mm_serie as ec_serie, mm_numdoc as ec_numdoc, " & _
                    " 0 as ec_vers, mm_codart as ec_codart, mm_descr as ec_descr, mm_desint as ec_desint, mm_unmis as ec_unmis, mm_colli as ec_colli, mm_ump as ec_ump, mm_quant as ec_quant, mm_prezzo as ec_prezzo, mm_prezvalc as ec_prezvalc, mm_preziva as ec_preziva, mm_scont1 as ec_scont1, mm_scont2 as ec_scont2, mm_scont3 as ec_scont3, mm_scont4 as ec_scont4, mm_scont5 as ec_scont5, mm_scont6 as ec_scont6, cast(mm_note as varchar(255)) as ec_note, " & _
                    " null as ec_datcons, mm_magaz as ec_magaz, mm_magaz2 as ec_magaz2, mm_nprquaeva as ec_quaeva, 0 as ec_quapre, " & _
                    " mm_nprflevas as ec_flevas, 'C' as ec_flevapre, mm_provv as ec_provv, " & _
                    "  mm_controp as ec_controp, mm_codiva as ec_codiva, mm_stasino as ec_stasino, mm_prelist as ec_prelist, " & _
                    "  mm_codcfam as ec_codcfam, mm_commeca as ec_commeca, mm_subcommeca as ec_subcommeca, mm_codcena as ec_codcena, " & _
                    "  mm_vprovv as ec_vprovv, 'N' as ec_confermato, 'N' as ec_rilasciato, 'N' as ec_aperto, " & _
                    "  alo_lottox as xx_lottox, mm_fase as ec_fase, mm_misura1 as ec_misura1, mm_misura2 as ec_misura2, mm_misura3 as ec_misura3, " & _
                    " mm_datini as ec_datini, mm_datfin as ec_datfin, mm_ubicaz as ec_ubicaz, mm_causale as ec_causale, mm_causale2 as ec_causale2, mm_valore as ec_valore, mm_ortipo as ec_ortipo, mm_oranno as ec_oranno, mm_orserie as ec_orserie, mm_ornum as ec_ornum, mm_orriga as ec_orriga, mm_salcon as ec_salcon, mm_nptipo as ec_nptipo, mm_npanno as ec_npanno, mm_npserie as ec_npserie, mm_npnum as ec_npnum, mm_npriga as ec_npriga, 0 as ec_npvers, mm_npsalcon as ec_pnsalcon, " & _
                    "  tabmaga.tb_desmaga as xxo_magaz, tabmaga2.tb_desmaga as xxo_magaz2, tb_descove as xxo_controp, " & _
                    " tb_desciva as xxo_codiva, tb_descfam as xxo_codcfam, co_descr1 as xxo_commeca, tb_descena as xxo_codcena, " & _
                    " af_descr as xxo_fase, tb_descaum as xxo_causale " & _
                    " FROM testmag INNER JOIN testmag AS testmagfatt ON testmag.codditt = testmagfatt.codditt  AND testmag.tm_tipork = testmagfatt.tm_tiporkfat  AND testmag.tm_anno = testmagfatt.tm_annfat  AND testmag.tm_serie = testmagfatt.tm_alffat  AND testmag.tm_numdoc = testmagfatt.tm_numfat INNER JOIN movmag ON testmagfatt.codditt = movmag.codditt  AND testmagfatt.tm_tipork = movmag.mm_tipork  AND testmagfatt.tm_anno = movmag.mm_anno  AND testmagfatt.tm_serie = movmag.mm_serie  AND testmagfatt.tm_numdoc = movmag.mm_numdoc  INNER JOIN artico ON movmag.codditt = artico.codditt  AND movmag.mm_codart = artico.ar_codart  INNER JOIN anagra ON testmag.codditt = anagra.codditt  AND testmag.tm_conto = anagra.an_conto  LEFT JOIN tabcove ON movmag.codditt = tabcove.codditt  AND movmag.mm_controp = tabcove.tb_codcove  LEFT JOIN tabciva ON movmag.mm_codiva = tabciva.tb_codciva  LEFT JOIN tabmaga ON movmag.codditt = tabmaga.codditt  AND movmag.mm_magaz = tabmaga.tb_codmaga  LEFT JOIN tabmaga as tabmaga2 ON movmag.codditt = tabmaga2.codditt  AND movmag.mm_magaz2 = tabmaga2.tb_codmaga  LEFT JOIN tabcfam ON movmag.codditt = tabcfam.codditt  AND movmag.mm_codcfam = tabcfam.tb_codcfam  LEFT JOIN commess ON movmag.codditt = commess.codditt  AND movmag.mm_commeca = commess.co_comme  LEFT JOIN tabcena ON movmag.codditt = tabcena.codditt  AND movmag.mm_codcena = tabcena.tb_codcena  LEFT JOIN artfasi ON movmag.codditt = artfasi.codditt  AND movmag.mm_codart = artfasi.af_codart  AND movmag.mm_fase = artfasi.af_fase  LEFT JOIN analotti ON movmag.codditt = analotti.codditt  AND movmag.mm_codart = analotti.alo_codart  AND movmag.mm_lotto = analotti.alo_lotto  LEFT JOIN tabcaum ON movmag.mm_causale = tabcaum.tb_codcaum  WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND testmag.tm_tipork IN ('D', 'P', 'K', '£', '(')"

                'Costruisco la query che mi serve per aprire il recordset
                If strFiltriAnagra <> "" Then
                    TraduciWhere(strFiltriAnagra, strMySqlNTS)
                End If


                ' Modes 0 and 1 match the head row against testmag, the invoice, because the
                ' lines' own keys belong to the billed documents. Mode 2 uses the invoice-field
                ' group strFiltriTestmagf with the line and article groups; mode 3 uses only the
                ' movmag group.
                Select Case intSoloUnDoc_SoloArtFiltri
                    Case 0
                        strMySqlNTS = " AND (testmag.tm_tipork = " & CLN__STD.CStrSQL(dtrT.Item("et_tipork").ToString) & " AND testmag.tm_anno = " & dtrT.Item("et_anno").ToString & " AND testmag.tm_serie = " & CLN__STD.CStrSQL(dtrT.Item("et_serie").ToString) & " AND testmag.tm_numdoc = " & dtrT.Item("et_numdoc").ToString & ")"
                        If strFiltriMovmag <> "" Then
                            TraduciWhere(strFiltriMovmag, strMySqlNTS)
                        End If

                        If strFiltriArtico <> "" Then
                            TraduciWhere(strFiltriArtico, strMySqlNTS)
                        End If
                    Case 1
                        strMySqlNTS = " AND (testmag.tm_tipork = " & CLN__STD.CStrSQL(dtrT.Item("et_tipork").ToString) & " AND testmag.tm_anno = " & dtrT.Item("et_anno").ToString & " AND testmag.tm_serie = " & CLN__STD.CStrSQL(dtrT.Item("et_serie").ToString) & " AND testmag.tm_numdoc = " & dtrT.Item("et_numdoc").ToString & ")"
                    Case 2
                        If strFiltriTestmagf <> "" Then
                            TraduciWhere(strFiltriTestmagf, strMySqlNTS)
                        End If

                        If strFiltriMovmag <> "" Then
                            TraduciWhere(strFiltriMovmag, strMySqlNTS)
                        End If

                        If strFiltriArtico <> "" Then
                            TraduciWhere(strFiltriArtico, strMySqlNTS)
                        End If

                    Case 3
                        If strFiltriMovmag <> "" Then
                            TraduciWhere(strFiltriMovmag, strMySqlNTS)
                        End If
                End Select

                If strMySqlNTS = "" Then strMySql = ""

                strMySql = strMySql & strMySqlNTS

                If strMySql <> "" Then

                    If strMySqlAppo.Trim <> "" Then strMySqlAppo = strMySqlAppo & "UNION ALL " & vbCrLf
                    strMySqlAppo = strMySqlAppo & strMySql

                End If

            End If


' Every path reaches this label. CORPO is filled only when the union is non-empty; otherwise dsGri
' is untouched, which is also the outcome when every family was skipped.
GetDataCorpo_Out:

            If strMySqlAppo.Trim <> "" Then
                strMySql = strMySqlAppo
                OpenRecordset(strMySql, CLE__APP.DBTIPO.DBAZI, "CORPO", dsGri, Nothing)
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strMySql, oApp.InfoError, "", False))

        End Try

    End Function

#End Region

#Region " Classe astretta "

    ''' <summary>
    '''  GetDataCorpo_GetTipoGriglia
    ''' </summary>
    ''' <param name="dtrT">  dtrT</param>
    ''' <returns>STRING</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overridable Function GetDataCorpo_GetTipoGriglia( _
       ByRef dtrT As DataRow) As String

        ' Classifies a head row by et_tipork: '!' is an offer (TESTOFF); R, O, H, X, Q, #, V, $
        ' and Y are orders (TESTORD); 'W' is a pick note (TESTPRB). Any other value, including the
        ' invoice codes and an empty string, falls to TESTMAG. A Nothing row returns '', which
        ' equals none of these names, so GetDataCorpo can call this method unconditionally. The
        ' row must have an et_tipork column; otherwise Item throws and the error is wrapped.
        Dim strApp As String

        Try

            If dtrT Is Nothing Then Return ""
            strApp = dtrT.Item("et_tipork").ToString

            If strApp = "!" Then Return "TESTOFF"
            If strApp = "R" OrElse _
                    strApp = "O" OrElse _
                    strApp = "H" OrElse _
                    strApp = "X" OrElse _
                    strApp = "Q" OrElse _
                    strApp = "#" OrElse _
                    strApp = "V" OrElse _
                    strApp = "$" OrElse _
                    strApp = "Y" Then Return "TESTORD"

            If strApp = "W" Then Return "TESTPRB"

            Return "TESTMAG"

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    '''  Returns the data
    ''' </summary>
    ''' <param name="strDitta">stringa ditta</param>
    ''' <param name="bPrinot">booleano prima nota</param>
    ''' <param name="strQuery">stringa query</param>
    ''' <param name="dsGri">dataset griglia</param>
    ''' <returns>BOOLEAN</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overridable Function GetDataPrinot(
      ByVal strDitta As String,
      ByVal bPrinot As Boolean, _
      ByVal strQuery As String, _
      ByRef dsGri As DataSet) As Boolean

        ' Fills the PRIN table of dsGri with journal rows from prinot when bPrinot is set and at
        ' least one anagra or prinot filter yields a condition; otherwise no query runs and dsGri
        ' is untouched. anagra is joined three times. The unaliased one serves pn_conto and is
        ' INNER, so the account must exist. anagra2 serves pn_controp and anagra3 serves
        ' pn_contocf, giving the xxp_ descriptions. Filters written as anagra.… therefore refer to
        ' the pn_conto account.
        Dim strMySql As String = ""
        Dim strMySqlNTS As String = ""

        Dim strFiltriTestoff As String = ""
        Dim strFiltriMovoff As String = ""

        Dim strFiltriTestord As String = ""
        Dim strFiltriMovord As String = ""

        Dim strFiltriTestmag As String = ""
        Dim strFiltriMovmag As String = ""
        Dim strFiltriTestmagf As String = ""
        Dim strFiltriPrinot As String = ""
        Dim strFiltriScaden As String = ""

        Dim strFiltriTestprb As String = ""
        Dim strFiltriMovprb As String = ""

        Dim strFiltriLeads As String = ""
        Dim strFiltriAnagra As String = ""
        Dim strFiltriArtico As String = ""

        ' Only the anagra and prinot groups are used here; the other groups returned by
        ' SpezzaFiltri are ignored.
        Try

            'Spezzo il filtro nelle varie tabelle
            If SpezzaFiltri(strQuery, _
                    strFiltriTestoff, _
                    strFiltriMovoff, _
                    strFiltriTestord, _
                    strFiltriMovord, _
                    strFiltriTestprb, _
                    strFiltriMovprb, _
                    strFiltriTestmag, _
                    strFiltriMovmag, _
                    strFiltriTestmagf, _
                    strFiltriPrinot, _
                    strFiltriScaden, _
                    strFiltriAnagra, _
                    strFiltriLeads, _
                    strFiltriArtico) = False Then Return False

            '---------------------------------------------------------------------------
            '   Prima Note
            '---------------------------------------------------------------------------
            If bPrinot Then

                strMySql = "SELECT pn_escomp, pn_datreg, pn_numreg, pn_riga, pn_causale, pn_descauc, pn_conto, pn_descr, pn_darave, " & _
                    " pn_dare, pn_avere, pn_importo, pn_codvalu, pn_cambio, pn_dareval, pn_avereval, pn_impval, " & _
                    " pn_datdoc, pn_alfdoc, pn_numdoc, pn_annpar, pn_alfpar, pn_numpar, pn_controp, pn_fllg, " & _
                    " pn_contocf, pn_tregiva, pn_nregiva, pn_codiva, pn_aliqiva, pn_indetr, pn_imponib, pn_imponibval, " & _
                    " pn_tipacq, pn_alfpro, pn_numpro, pn_integr, pn_dtcomiva, pn_dtvaluta, pn_dtcomplaf, pn_datini, pn_datfin, " & _
                    " pn_ultagg, pn_opnome, " & _
                    " tb_desvalu as xxp_codvalu, anagra.an_descr1 as xxp_conto, anagra2.an_descr1 as xxp_controp, " & _
                    " anagra3.an_descr1 as xxp_contocf, tb_desciva as xxp_codiva " & _
                    " FROM (((((prinot INNER JOIN anagra ON prinot.codditt = anagra.codditt AND prinot.pn_conto = anagra.an_conto) " & _
                    " LEFT JOIN anagra as anagra2 ON prinot.codditt = anagra2.codditt AND prinot.pn_controp = anagra2.an_conto) " & _
                    " LEFT JOIN anagra as anagra3 ON prinot.codditt = anagra3.codditt AND prinot.pn_contocf = anagra3.an_conto) " & _
                    " LEFT JOIN tabvalu ON prinot.pn_codvalu = tabvalu.tb_codvalu) " & _
                    " LEFT JOIN tabciva ON prinot.pn_codiva = tabciva.tb_codciva) " & _
                     " WHERE prinot.codditt = " & CLN__STD.CStrSQL(strDitta)


                'Costruisco la query che mi serve per aprire il recordset
                If strFiltriAnagra <> "" Then
                    TraduciWhere(strFiltriAnagra, strMySqlNTS)
                End If

                If strFiltriPrinot <> "" Then
                    TraduciWhere(strFiltriPrinot, strMySqlNTS)
                End If

                ' strMySql starts empty, so when bPrinot is False or no condition was produced,
                ' the Trim check below skips OpenRecordset.
                If strMySqlNTS = "" Then strMySql = ""

                strMySql = strMySql & strMySqlNTS

            End If

            If strMySql.Trim <> "" Then
                OpenRecordset(strMySql, CLE__APP.DBTIPO.DBAZI, "PRIN", dsGri, Nothing)
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strMySql, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    '''  GetDataScaden
    ''' </summary>
    ''' <param name="strDitta">  stringa ditta</param>
    ''' <param name="bScaden">  booleano scaden</param>
    ''' <param name="strQuery">stringa query</param>
    ''' <param name="dsGri">dataset griglia</param>
    ''' <returns>BOOLEAN</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overridable Function GetDataScaden(
      ByVal strDitta As String,
      ByVal bScaden As Boolean, _
      ByVal strQuery As String, _
      ByRef dsGri As DataSet) As Boolean

        ' Fills the SCAD table of dsGri with due-date rows from scaden, under the same rule as
        ' GetDataPrinot: a query runs only when bScaden is set and an anagra or scaden filter
        ' yields a condition. The unaliased anagra is INNER on sc_conto, and anagra2 serves
        ' sc_controp. Causale, currency, payment, bank, agent and job descriptions come back under
        ' xxc_ names.
        Dim strMySql As String = ""
        Dim strMySqlNTS As String = ""

        Dim strFiltriTestoff As String = ""
        Dim strFiltriMovoff As String = ""

        Dim strFiltriTestord As String = ""
        Dim strFiltriMovord As String = ""

        Dim strFiltriTestmag As String = ""
        Dim strFiltriMovmag As String = ""
        Dim strFiltriTestmagf As String = ""
        Dim strFiltriPrinot As String = ""
        Dim strFiltriScaden As String = ""

        Dim strFiltriTestprb As String = ""
        Dim strFiltriMovprb As String = ""

        Dim strFiltriLeads As String = ""
        Dim strFiltriAnagra As String = ""
        Dim strFiltriArtico As String = ""

        Try

            'Spezzo il filtro nelle varie tabelle
            If SpezzaFiltri(strQuery, _
                    strFiltriTestoff, _
                    strFiltriMovoff, _
                    strFiltriTestord, _
                    strFiltriMovord, _
                    strFiltriTestprb, _
                    strFiltriMovprb, _
                    strFiltriTestmag, _
                    strFiltriMovmag, _
                    strFiltriTestmagf, _
                    strFiltriPrinot, _
                    strFiltriScaden, _
                    strFiltriAnagra, _
                    strFiltriLeads, _
                    strFiltriArtico) = False Then Return False

            '---------------------------------------------------------------------------
            '   Scadenze
            '---------------------------------------------------------------------------
            If bScaden Then

                strMySql = "SELECT sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_causale, " & _
                    " sc_descr, sc_darave, sc_importoda, sc_flsaldato, sc_codvalu, sc_cambio, sc_impvalda, sc_datdoc, " & _
                    " sc_alfdoc, sc_numdoc, sc_insolu, sc_codpaga, sc_tippaga, sc_codbanc, sc_codcage, " & _
                    " sc_controp, sc_abi, sc_cab, sc_banc1, sc_banc2, sc_numcc, sc_cin, sc_prefiban, sc_iban, " & _
                    " sc_fldis, sc_commeca, sc_subcommeca, sc_alfpro, sc_numprot, sc_swift, sc_tiposeqrid, sc_tiporid, sc_dtmandrid, " & _
                    " sc_datreg, sc_numreg, sc_dtsaldato, sc_rgsaldato, sc_integr, sc_dtdist, sc_numdist, sc_opdist, " & _
                    " anagra.an_descr1 as xxc_conto, anagra2.an_descr1 as xxc_controp, tb_descauc as xxc_causale,  " & _
                    " tb_desvalu as xxc_codvalu, tb_despaga as xxc_codpaga, tb_desbanc as xxc_codbanc, " & _
                    " tb_descage as xxc_codcage, co_descr1 as xxc_commeca " & _
                    " FROM ((((((((scaden INNER JOIN anagra ON scaden.codditt = anagra.codditt AND scaden.sc_conto = anagra.an_conto) " & _
                    " LEFT JOIN anagra as anagra2 ON scaden.codditt = anagra2.codditt AND scaden.sc_controp = anagra2.an_conto) " & _
                    " LEFT JOIN tabcauc ON scaden.sc_causale = tabcauc.tb_codcauc) " & _
                    " LEFT JOIN tabvalu ON scaden.sc_codvalu = tabvalu.tb_codvalu) " & _
                    " LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga) " & _
                    " LEFT JOIN tabbanc ON scaden.codditt = tabbanc.codditt AND scaden.sc_codbanc = tabbanc.tb_codbanc) " & _
                    " LEFT JOIN tabcage ON scaden.codditt = tabcage.codditt AND scaden.sc_codcage = tabcage.tb_codcage) " & _
                    " LEFT JOIN commess ON scaden.codditt = commess.codditt AND scaden.sc_commeca = commess.co_comme) " & _
                    " WHERE scaden.codditt = " & CLN__STD.CStrSQL(strDitta)


                'Costruisco la query che mi serve per aprire il recordset
                If strFiltriAnagra <> "" Then
                    TraduciWhere(strFiltriAnagra, strMySqlNTS)
                End If

                ' Only the anagra and scaden groups narrow this query; anagra conditions act on
                ' the sc_conto account joined without an alias.
                If strFiltriScaden <> "" Then
                    TraduciWhere(strFiltriScaden, strMySqlNTS)
                End If

                If strMySqlNTS = "" Then strMySql = ""

                strMySql = strMySql & strMySqlNTS

            End If

            ' The rows go into the table named SCAD; when no query was built, OpenRecordset is not
            ' called and dsGri keeps its previous contents.
            If strMySql.Trim <> "" Then
                OpenRecordset(strMySql, CLE__APP.DBTIPO.DBAZI, "SCAD", dsGri, Nothing)
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strMySql, oApp.InfoError, "", False))
        End Try

    End Function

#End Region


End Class
