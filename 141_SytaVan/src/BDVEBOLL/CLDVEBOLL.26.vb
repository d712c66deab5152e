' Reads rows from the testmag, movmag, movmagtc, movord and testord tables and builds SQL WHERE
' fragments, all by concatenating values into SQL text through the inherited CStrSQL, CDataSQL and
' NTSC* conversion helpers. The Boolean functions run a query and hand back results through ByRef
' parameters. They return True only when they reach their end, and stay False after an exception
' has been passed to GestErr. The GetWhere* functions return a condition string that the caller
' appends to its own query. That query must expose testmag (and, for GetWhereHlri, the tb_flresocl
' and tb_prestserv columns), because the fragments name those columns without a FROM. No state is
' kept between calls beyond the inherited join strings and settings.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLN__STD.TIPI_MENU_VOCE
Imports SytaVan.CLE__APP
Imports SytaVan.CLDPOSTIT.TIPO_WORD
Imports SytaVan.NTSCheckBox

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU


    ''' <summary>
    ''' For each caller row, finds the matching movmagtc record by the full document-line key, takes
    ''' the first nonzero of its 24 quantity columns, and writes that column's position into
    ''' xxo_tcindtaglf. It also writes the matching tb_destNN text from the TABTAGL lookup for
    ''' ar_codtagl into xxo_tctagliaf. dttOut must already contain those two columns. Rows with no
    ''' movmagtc record, or with all 24 quantities at zero, are left untouched.
    ''' </summary>
    Public Overridable Function GetMovmagU_TC(ByRef dttOut As DataTable) As Boolean

        Dim strSQLRd As String = "" ' Stringa di select
        Dim dttWrk As New DataTable
        ' 1-based position of the first nonzero mm_quantNN column; 0 means no column was found.
        Dim nRiga As Integer

        '-OVERRIDE-509
        Dim dttTestoDelEmail As New DataTable

        Try
            For Each dtrDDT As DataRow In dttOut.Rows

                ' Keys are copied from the caller's row. String keys go through CStrSQL and
                ' numeric keys through NTSCInt before being concatenated into the SQL text.
                strSQLRd = " SELECT * FROM movmagtc" &
                           " WHERE codditt = " & CStrSQL(dtrDDT("codditt")) &
                           " AND mm_tipork = " & CStrSQL(dtrDDT("mm_tipork")) &
                           " AND mm_anno = " & NTSCInt(dtrDDT("mm_anno")) &
                           " AND mm_serie = " & CStrSQL(dtrDDT("mm_serie")) &
                           " AND mm_numdoc = " & NTSCInt(dtrDDT("mm_numdoc")) &
                           " AND mm_riga = " & NTSCInt(dtrDDT("mm_riga"))

                ' A new result table replaces dttWrk on every iteration, so only the current row's
                ' record is examined.
                dttWrk = OpenRecordset(strSQLRd)
                ' A line with no movmagtc record gets no derived values.
                If dttWrk.Rows.Count > 0 Then
                    ' Reset for every row so that a value found for an earlier row cannot carry
                    ' over.
                    nRiga = 0

                    ' The chain stops at the first nonzero column, and negative values also count
                    ' as nonzero. Example: quant01 = 0, quant02 = 0, quant03 = 4 gives nRiga = 3,
                    ' and later columns are not read.
                    If NTSCDec(dttWrk.Rows(0)("mm_quant01")) <> 0 Then
                        nRiga = 1
                    Else
                        If NTSCDec(dttWrk.Rows(0)("mm_quant02")) <> 0 Then
                            nRiga = 2
                        Else
                            If NTSCDec(dttWrk.Rows(0)("mm_quant03")) <> 0 Then
                                nRiga = 3
                            Else
                                If NTSCDec(dttWrk.Rows(0)("mm_quant04")) <> 0 Then
                                    nRiga = 4
                                Else
                                    If NTSCDec(dttWrk.Rows(0)("mm_quant05")) <> 0 Then
                                        nRiga = 5
                                    Else
                                        If NTSCDec(dttWrk.Rows(0)("mm_quant06")) <> 0 Then
                                            nRiga = 6
                                        Else
                                            If NTSCDec(dttWrk.Rows(0)("mm_quant07")) <> 0 Then
                                                nRiga = 7
                                            Else
                                                If NTSCDec(dttWrk.Rows(0)("mm_quant08")) <> 0 Then
                                                    nRiga = 8
                                                Else
                                                    If NTSCDec(dttWrk.Rows(0)("mm_quant09")) <> 0 Then
                                                        nRiga = 9
                                                    Else
                                                        If NTSCDec(dttWrk.Rows(0)("mm_quant10")) <> 0 Then
                                                            nRiga = 10
                                                        Else
                                                            If NTSCDec(dttWrk.Rows(0)("mm_quant11")) <> 0 Then
                                                                nRiga = 11
                                                            Else
                                                                If NTSCDec(dttWrk.Rows(0)("mm_quant12")) <> 0 Then
                                                                    nRiga = 12
                                                                Else
                                                                    If NTSCDec(dttWrk.Rows(0)("mm_quant13")) <> 0 Then
                                                                        nRiga = 13
                                                                    Else
                                                                        If NTSCDec(dttWrk.Rows(0)("mm_quant14")) <> 0 Then
                                                                            nRiga = 14
                                                                        Else
                                                                            If NTSCDec(dttWrk.Rows(0)("mm_quant15")) <> 0 Then
                                                                                nRiga = 15
                                                                            Else
                                                                                If NTSCDec(dttWrk.Rows(0)("mm_quant16")) <> 0 Then
                                                                                    nRiga = 16
                                                                                Else
                                                                                    If NTSCDec(dttWrk.Rows(0)("mm_quant17")) <> 0 Then
                                                                                        nRiga = 17
                                                                                    Else
                                                                                        If NTSCDec(dttWrk.Rows(0)("mm_quant18")) <> 0 Then
                                                                                            nRiga = 18
                                                                                        Else
                                                                                            If NTSCDec(dttWrk.Rows(0)("mm_quant19")) <> 0 Then
                                                                                                nRiga = 19
                                                                                            Else
                                                                                                If NTSCDec(dttWrk.Rows(0)("mm_quant20")) <> 0 Then
                                                                                                    nRiga = 20
                                                                                                Else
                                                                                                    If NTSCDec(dttWrk.Rows(0)("mm_quant21")) <> 0 Then
                                                                                                        nRiga = 21
                                                                                                    Else
                                                                                                        If NTSCDec(dttWrk.Rows(0)("mm_quant22")) <> 0 Then
                                                                                                            nRiga = 22
                                                                                                        Else
                                                                                                            If NTSCDec(dttWrk.Rows(0)("mm_quant23")) <> 0 Then
                                                                                                                nRiga = 23
                                                                                                            Else
                                                                                                                If NTSCDec(dttWrk.Rows(0)("mm_quant24")) <> 0 Then
                                                                                                                    nRiga = 24
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Only a row with a nonzero quantity column gets the index and the text
                    ' written.
                    If nRiga > 0 Then
                        dtrDDT("xxo_tcindtaglf") = NTSCInt(IIf(nRiga = 0, dtrDDT("mm_tcindtagl"), nRiga))
                        ' Loads the TABTAGL record for the row's ar_codtagl into dttTestoDelEmail,
                        ' under the row's own codditt.
                        ValCodiceDb(NTSCInt(dtrDDT("ar_codtagl")).ToString, NTSCStr(dtrDDT("codditt")), "TABTAGL", "N", "", dttTestoDelEmail)
                        ' The column name is built from the index padded to two digits, so index 3
                        ' reads tb_dest03. The text is upper-cased and trimmed. If the lookup
                        ' returned no row, Rows(0) throws, GestErr is called, and the rows still
                        ' left in the loop are not processed.
                        dtrDDT("xxo_tctagliaf") = NTSCStr(dttTestoDelEmail.Rows(0).Item("tb_dest" & dtrDDT("xxo_tcindtaglf").ToString.PadLeft(2, "0"c))).ToUpper.Trim
                        ' Commits the two written columns on the row, so they do not appear as
                        ' pending changes to later code that looks at the row's state.
                        dtrDDT.AcceptChanges()
                    End If

                End If

            Next

            ' Reached only when every row has been processed without an exception.
            GetMovmagU_TC = True

        Catch ex As Exception
            ' The function result stays at its default False.
            GestErr(ex, Me)
        End Try

    End Function

    ' Individua se ci sono ordini aperti per l'articolo e la fase, sul conto, valuta e scorporo indicati
    Public Overridable Function GetOrdiniPerAutoevasione _
        (ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer, ByVal lConto As Integer, ByVal nValuta As Integer, ByVal strScorpo As String, ByRef dttOut As DataTable) As Boolean

        ' Of these locals, only strSQL is used by the query below.
        Dim strSQL As String = ""
        Dim strWhere As String = ""
        Dim strKeys As String() = Nothing
        Dim strFields As String() = Nothing
        Dim lValoreFase As Integer = 0

        Try

            ' TOP 1 of td_conto is enough, because callers only need to know whether any row
            ' exists. Matching order lines must be for this article and phase, on an order that is
            ' not suspended, on the same conto, currency and scorporo. The line must not be fully
            ' evaded (mo_flevas <> 'S'), and the order type must be H, O, R or X.
            ' strJoinTestordMovord supplies the FROM clause that joins testord with its lines.
            strSQL = "SELECT TOP 1 td_conto " &
                 " FROM " & strJoinTestordMovord &
                 " WHERE testord.codditt = " & CStrSQL(strDitta) &
                 " AND mo_codart = " & CStrSQL(strCodart) &
                 " AND mo_fase = " & nFase &
                 " AND testord.td_sospeso = 'N'" &
                 " AND testord.td_conto = " & lConto &
                 " AND mo_flevas <> 'S'" &
                 " AND td_valuta = " & nValuta &
                 " AND td_scorpo = " & CStrSQL(strScorpo) &
                 " AND (testord.td_tipork = 'H' OR " &
                 "testord.td_tipork = 'O' Or " &
                 "testord.td_tipork = 'R' Or " &
                 "testord.td_tipork = 'X') "

            ' An empty dttOut means no qualifying open order was found.
            dttOut = OpenRecordset(strSQL)

            GetOrdiniPerAutoevasione = True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Returns a fragment without a leading AND, so it must sit first in, or be ANDed into, the
    ''' caller's WHERE clause. strDitta is not used in the text. Type-F documents qualify when they
    ''' are not already flagged in tm_salriemrf and still have an open balance. Example: tm_totdoc
    ''' 1000, tm_totomag 0, tm_pagato 300 and tm_abbuono 0 pass because 1000 &gt; 300; with
    ''' tm_pagato 1000 the document is excluded. The sum of the eight tm_imponib columns must also
    ''' cover tm_totriemrf.
    ''' </summary>
    Overridable Function GetWhereHlri _
        (ByVal strDitta As String, ByVal nValuta As Integer, ByVal lConto As Integer, ByVal strScorpo As String, ByVal strDatdoc As String, ByVal strPrestServ As String, ByVal dttModelli As DataTable) As String

        Dim strSQLWhere As String = ""

        Try

            strSQLWhere = " tm_conto = " & lConto.ToString &
                          " AND testmag.tm_tipork = 'F' " &
                          " AND tm_salriemrf = 'N' " &
                          " AND tm_totdoc - tm_totomag <> 0" &
                          " AND (tm_totdoc - tm_totomag) > (tm_pagato + tm_abbuono) " &
                          " AND tm_imponib_1 + tm_imponib_2 + tm_imponib_3 + tm_imponib_4 + tm_imponib_5 + tm_imponib_6 + tm_imponib_7 + tm_imponib_8 >= tm_totriemrf " &
                          " AND tb_flresocl = 'N' " &
                          " AND tm_datdoc <= " & CDataSQL(strDatdoc) &
                          " AND tb_prestserv = " & CStrSQL(strPrestServ) &
                          ComponiInModelloDaDatatable(dttModelli, True)

            ' Currency and scorporo rule: scorporo 'S' filters only on tm_scorpo, whatever the
            ' currency. Otherwise a nonzero currency matches tm_valuta alone, and currency 0
            ' restricts to base-currency documents without scorporo.
            If strScorpo = "S" Then
                strSQLWhere = strSQLWhere &
                              " AND tm_scorpo = 'S' "
            Else
                If nValuta <> 0 Then
                    ' esiste l'ordine è in valuta, quindi seleziona tutti i considta in valuta 
                    strSQLWhere = strSQLWhere &
                                  " AND tm_valuta = " & nValuta.ToString
                Else
                    ' non esistono ordini, seleziona i considta in valuta di base
                    strSQLWhere = strSQLWhere &
                                  " AND tm_scorpo = 'N'" &
                                  " AND tm_valuta = 0 "
                End If
            End If

        Catch ex As Exception
            ' The partial string built so far is returned, which is empty if the first assignment
            ' failed.
            GestErr(ex, Me)
        End Try

        Return strSQLWhere

    End Function

    ''' <summary>
    ''' Builds the condition for selecting acconto documents of a customer. When the document is
    ''' issued (bDocemesso), the customer list is widened with the billing conto codes. Date,
    ''' commessa and currency filters are then added, and proforma documents are always excluded.
    ''' dttModelli and strDitta's other uses aside, no model condition is appended here.
    ''' </summary>
    Overridable Function GetWhereHltmAcconti _
        (ByVal strDitta As String, ByVal bDocemesso As Boolean, ByVal nValuta As Integer, ByVal lConto As Integer, ByVal strScorpo As String, ByVal lCommeca As Integer, ByVal strDatdoc As String, ByVal lContoFatt As Integer, ByVal dttModelli As DataTable) As String

        Dim strSQLWhere As String = ""
        Dim bSelAccontiCommeca As Boolean = False

        '-OVERRIDE-502
        Dim dttAnagrafica As New DataTable
        ' Billing conto stored on the customer's ANAGRA record; 0 when none is set or no record is
        ' found.
        Dim nContoFatt As Integer = 0

        Try

            ' Reads the customer record, so that documents billed to its linked conto are also
            ' selected.
            ValCodiceDb(NTSCStr(lConto), strDitta, "ANAGRA", "N", "", dttAnagrafica)
            If dttAnagrafica.Rows.Count > 0 Then
                nContoFatt = NTSCInt(dttAnagrafica.Rows(0)("an_contfatt"))
            End If

            ' The company-level setting that enables the commessa filter below is read as a
            ' Boolean, with default "0" meaning off.
            bSelAccontiCommeca = CBool(GetSettingBusDitt(strDitta, "Bsveboll", "Opzioni", ".", "SelAccontiCommeca", "0", " ", "0"))

            ' In the issued case, each nonzero extra conto is added to the IN list. Example:
            ' lConto 100, an_contfatt 0 and lContoFatt 250 give " tm_conto in (100, 250)". Without
            ' issuing, only lConto is used, with document types L and A.
            If bDocemesso Then
                strSQLWhere = " tm_conto in (" & lConto.ToString & NTSCStr(IIf(Not nContoFatt = 0, ", " & nContoFatt.ToString, "")) & NTSCStr(IIf(Not lContoFatt = 0, ", " & lContoFatt.ToString, "")) & ")" &
                              " AND testmag.tm_tipork IN ('A', 'F', 'S', 'C') "
            Else
                strSQLWhere = " tm_conto = " & lConto.ToString &
                              " AND testmag.tm_tipork IN ('L', 'A') "
            End If

            ' The upper date bound is added unless the company setting SelAccontiNoFiltroDatDoc is
            ' on.
            If Not CBool(GetSettingBusDitt(strDitta, "BSVEBOLL", "Opzioni", ".", "SelAccontiNoFiltroDatDoc", "0", " ", "0")) Then
                strSQLWhere = strSQLWhere &
                            " AND tm_datdoc <= " & CDataSQL(strDatdoc)
            End If

            ' The commessa restriction needs both the setting and a nonzero commessa; 0 means no
            ' filter.
            If bSelAccontiCommeca And Not lCommeca = 0 Then
                strSQLWhere = strSQLWhere &
                              " AND tm_commeca = " & lCommeca
            End If

            ' Same currency and scorporo rule as in GetWhereHlri, with a trailing space kept on
            ' the appended text.
            If strScorpo = "S" Then
                strSQLWhere = strSQLWhere &
                              " AND tm_scorpo = 'S' "
            Else
                If nValuta <> 0 Then
                    ' esiste l'ordine è in valuta, quindi seleziona tutti i considta in valuta 
                    strSQLWhere = strSQLWhere &
                                  " AND tm_valuta = " & nValuta.ToString & " "
                Else
                    ' non esistono ordini, seleziona i considta in valuta di base
                    strSQLWhere = strSQLWhere &
                                  " AND tm_scorpo = 'N'" &
                                  " AND tm_valuta = 0 "
                End If
            End If

            '-- inserisce la condizione che non deve selezionare fatture Proforma
            strSQLWhere = strSQLWhere & " AND tm_proforma != 'S'"

            ' Exit Function skips the fallback Return below; the Finally block still runs first.
            GetWhereHltmAcconti = strSQLWhere

            Exit Function
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' The lookup table is released on both the success path and the error path.
            dttAnagrafica.Clear()
            dttAnagrafica.Dispose()
        End Try

        ' Reached only after an exception, so a failure yields an empty condition rather than a
        ' partial one.
        Return ""
    End Function

    ''' <summary>
    ''' Returns either an empty string or a fragment that starts with " AND". It therefore appends
    ''' directly after an existing condition on a query that aliases testmag. Its correlated
    ''' subqueries match a document through TESTSPEDAC, joined to MOVSPED, on company, type, year,
    ''' series and number.
    ''' </summary>
    Overridable Function DS_GetWhereHltmAcconti _
        (ByVal strDitta As String, ByVal dttCorpo As DataTable, Optional ByVal nDs_FiltroSelezioneAcconti As Integer = 0) As String

        Dim strSQLWhere As String = ""
        Dim strSQLWhereAc As String = ""

        Try

            ' Campo sui dettagli che contiene l'indicazione di selezionare gli acconti
            ' dichiarati su quelle righe a pari raggruppamento per Conto - Commessa
            ' -1 - Escludi
            '  0 - solo se raggruppati
            '  1 - seleziona anche altri


            Select Case nDs_FiltroSelezioneAcconti
                ' Mode 1 adds no condition, so the result is empty. Any value other than 1, 0 and
                ' -1 also falls through with an empty result.
                Case 1
                Case 0
                    ' Only detail rows with a nonzero ec_oranno take part. Each one contributes a
                    ' parenthesised match on the five ms_*imp columns, followed by "OR ".
                    For Each dtrDettaglio As DataRow In dttCorpo.Select("ec_oranno <> 0")
                        With dtrDettaglio
                            strSQLWhereAc &= "(movsped.ms_tiporkimp = " & CStrSQL(.Item("ec_ortipo")) &
                                                " and movsped.ms_annoimp = " & NTSCInt(.Item("ec_oranno")) &
                                                " and movsped.ms_serieimp = " & CStrSQL(.Item("ec_orserie")) &
                                                " and movsped.ms_numimp = " & NTSCInt(.Item("ec_ornum")) &
                                                " and movsped.ms_rigaimp = " & NTSCInt(.Item("ec_orriga")) &
                                                ") " &
                                             "OR "
                        End With
                    Next
                    ' With no qualifying detail rows, no filter is added. Substring drops the
                    ' final four characters " OR ", so "(A) OR (B) OR " becomes "(A) OR (B)".
                    If strSQLWhereAc <> "" Then
                        strSQLWhere &= " AND EXISTS " &
                                      "(SELECT testspedac.codditt FROM TESTSPEDAC " &
                                        " LEFT JOIN MOVSPED ON " &
                                        "movsped.codditt = testspedac.codditt and " &
                                        "movsped.ms_anno = testspedac.ta_anno  and " &
                                        "movsped.ms_progr = testspedac.ta_progr " &
                                        " WHERE testspedac.codditt = testmag.codditt and " &
                                                 "testspedac.ta_tipork = testmag.tm_tipork  and " &
                                                 "testspedac.ta_annoac = testmag.tm_anno and " &
                                                 "testspedac.ta_serie = testmag.tm_serie AND testmag.tm_proforma != 'S' and " &
                                                 "testspedac.ta_numdoc = testmag.tm_numdoc AND " &
                                            "(" & strSQLWhereAc.Substring(0, strSQLWhereAc.Length - 4) & ")" &
                                      ")"
                    End If
                ' Builds the same row list as mode 0, but also keeps documents that have no
                ' TESTSPEDAC link at all, through the NOT EXISTS branch. Documents linked to other
                ' rows are the only ones excluded.
                Case -1
                    ' Same per-row match text as in mode 0; the trailing " OR " is removed the
                    ' same way.
                    For Each dtrDettaglio As DataRow In dttCorpo.Select("ec_oranno <> 0")
                        With dtrDettaglio
                            strSQLWhereAc &= "(movsped.ms_tiporkimp = " & CStrSQL(.Item("ec_ortipo")) &
                                                " and movsped.ms_annoimp = " & NTSCInt(.Item("ec_oranno")) &
                                                " and movsped.ms_serieimp = " & CStrSQL(.Item("ec_orserie")) &
                                                " and movsped.ms_numimp = " & NTSCInt(.Item("ec_ornum")) &
                                                " and movsped.ms_rigaimp = " & NTSCInt(.Item("ec_orriga")) &
                                                ") " &
                                             "OR "
                        End With
                    Next
                    ' With no detail rows carrying ec_oranno, no condition is added in this mode
                    ' either.
                    If strSQLWhereAc <> "" Then
                        strSQLWhere &= " AND (" &
                                            "EXISTS " &
                                      "(SELECT testspedac.codditt FROM TESTSPEDAC " &
                                        " LEFT JOIN MOVSPED ON " &
                                        "movsped.codditt = testspedac.codditt and " &
                                        "movsped.ms_anno = testspedac.ta_anno  and " &
                                        "movsped.ms_progr = testspedac.ta_progr " &
                                        " WHERE testspedac.codditt = testmag.codditt and " &
                                                 "testspedac.ta_tipork = testmag.tm_tipork  and " &
                                                 "testspedac.ta_annoac = testmag.tm_anno and " &
                                                 "testspedac.ta_serie = testmag.tm_serie AND testmag.tm_proforma != 'S' and " &
                                                 "testspedac.ta_numdoc = testmag.tm_numdoc AND " &
                                            "(" & strSQLWhereAc.Substring(0, strSQLWhereAc.Length - 4) & ")" &
                                      ") " &
                                  "  OR " &
                                             "NOT EXISTS " &
                                      "(SELECT top 1 codditt from testspedac " &
                                        " WHERE testspedac.codditt = testmag.codditt and " &
                                                 "testspedac.ta_tipork = testmag.tm_tipork  and " &
                                                 "testspedac.ta_annoac = testmag.tm_anno and " &
                                                 "testspedac.ta_serie = testmag.tm_serie AND testmag.tm_proforma != 'S' and " &
                                                 "testspedac.ta_numdoc = testmag.tm_numdoc" &
                                      ")" &
                                   ")"
                    End If
            End Select

            ' The assignment is reached in all three handled modes and for unlisted values.
            DS_GetWhereHltmAcconti = strSQLWhere

        Catch ex As Exception
            ' The explicit empty Return keeps a failed build from adding a half-built condition.
            GestErr(ex, Me)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Builds the condition for selecting documents of a customer within a date window that ends at
    ''' strDatdoc. The window's length in years comes from the ConsideraAnniSelFattDiff setting. The
    ''' same currency rule and the model condition are appended at the end.
    ''' </summary>
    Overridable Function GetWhereHltmFdin _
        (ByVal strDitta As String, ByVal bDocemesso As Boolean, ByVal nValuta As Integer, ByVal lConto As Integer, ByVal strScorpo As String, ByVal strDatdoc As String, ByVal lContoFatt As Integer, ByVal dttModelli As DataTable) As String


        Dim strSQLWhere As String = ""

        '-OVERRIDE-496
        Dim dttAnagrafica As New DataTable
        Dim nContoFatt As Integer = 0
        ' The setting is read as text with default "1" and converted through Val and NTSCInt. This
        ' read happens before the Try block.
        Dim nLeggiParAnniSelFattDiff As Integer = NTSCInt(Val(GetSettingBus("BSVEBOLL", "OPZIONI", ".", "ConsideraAnniSelFattDiff", "1", "".PadLeft(1), "1")))

        Try

            ' As in GetWhereHltmAcconti, the customer's an_contfatt widens the conto list in the
            ' issued case.
            ValCodiceDb(NTSCStr(lConto), strDitta, "ANAGRA", "N", "", dttAnagrafica)
            If dttAnagrafica.Rows.Count > 0 Then
                nContoFatt = NTSCInt(dttAnagrafica.Rows(0)("an_contfatt"))
            End If

            ' Issued documents use types D, P and '£' across the conto list; otherwise only lConto
            ' is used, with types K and '('.
            If bDocemesso Then
                strSQLWhere = " tm_conto in (" & lConto.ToString & NTSCStr(IIf(Not nContoFatt = 0, ", " & nContoFatt.ToString, "")) & NTSCStr(IIf(Not lContoFatt = 0, ", " & lContoFatt.ToString, "")) & ") " &
                              "AND testmag.tm_tipork IN ('D', 'P', '£')"
            Else
                strSQLWhere = " tm_conto = " & lConto.ToString &
                              " AND testmag.tm_tipork IN ('K', '(')"
            End If

            ' A negative year count is reset to 1. A value of 0 is kept, which narrows the window
            ' to the single day strDatdoc.
            If nLeggiParAnniSelFattDiff < 0 Then nLeggiParAnniSelFattDiff = 1

            ' Both bounds are inclusive. Example: with a year count of 2 and document date D, the
            ' window runs from D minus two years through D. NTSCDate converts the same text that
            ' CDataSQL formats for the upper bound.
            strSQLWhere = strSQLWhere &
                          " AND tm_datdoc <= " & CDataSQL(strDatdoc) &
                          " AND tm_datdoc >= " & CDataSQL(NTSCDate(strDatdoc).AddYears(0 - nLeggiParAnniSelFattDiff))

            ' Same currency and scorporo rule as in GetWhereHlri.
            If strScorpo = "S" Then
                strSQLWhere = strSQLWhere &
                              " AND tm_scorpo = 'S' "
            Else
                If nValuta <> 0 Then
                    ' esiste l'ordine è in valuta, quindi seleziona tutti i considta in valuta 
                    strSQLWhere = strSQLWhere &
                                  " AND tm_valuta = " & nValuta.ToString & " "
                Else
                    ' non esistono ordini, seleziona i considta in valuta di base
                    strSQLWhere = strSQLWhere &
                                  " AND tm_scorpo = 'N'" &
                                  " AND tm_valuta = 0 "
                End If
            End If

            ' The model condition is appended last, after the currency filter.
            strSQLWhere = strSQLWhere & ComponiInModelloDaDatatable(dttModelli, True)

            ' Exit Function returns this value; Finally still releases the lookup table.
            GetWhereHltmFdin = strSQLWhere

            Exit Function
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            dttAnagrafica.Clear()
            dttAnagrafica.Dispose()
        End Try

        ' Reached only after an exception, giving an empty condition.
        Return ""

    End Function

    ' Legge la prima riga con valore del documento, per individuare la contropartita
    Public Overridable Function GetContropAccontiPrimaRiga _
                (ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable, Optional nCodiva As Integer = 0) As Boolean

        ' The query returns the document's first line carrying a value, together with the agent
        ' codes taken from its testmag header.
        Dim strSQLRd As String = "" ' Stringa di select

        Try

            ' TOP 1 combined with ORDER BY mm_riga picks the lowest-numbered line whose mm_valore
            ' is nonzero. strJoinTestmagMovmag supplies the header-to-lines join.
            strSQLRd = "SELECT top 1 movmag.*, tm_codagen, tm_codagen2, tm_codagen3, tm_codagen4, tm_codagen5 " &
                           " FROM " & strJoinTestmagMovmag &
                           " WHERE movmag.codditt = " & CStrSQL(strDitta) &
                           " AND mm_tipork = " & CStrSQL(strTipoDoc) &
                           " AND mm_anno = " & nAnno &
                           " AND mm_serie = " & CStrSQL(strSerie) &
                           " AND mm_numdoc = " & lNumdoc.ToString &
                           " AND mm_valore<>0"

            ' A positive nCodiva restricts the search to lines with that mm_codiva. The default 0,
            ' or a negative value, leaves the filter off.
            If nCodiva > 0 Then
                strSQLRd = strSQLRd & " AND mm_codiva = " & nCodiva
            End If

            ' ORDER BY must come after every appended condition, so it is added last.
            strSQLRd = strSQLRd & " ORDER BY mm_riga"

            ' An empty dttOut means the document has no line with a nonzero value, or none with
            ' the requested mm_codiva.
            dttOut = OpenRecordset(strSQLRd)

            GetContropAccontiPrimaRiga = True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function


    ''' <summary>
    ''' Returns a fragment without a leading AND. Type-C documents qualify when they belong to
    ''' lConto or lContoFatt's sibling lContoClieGen, both always listed even when zero. They must
    ''' also be in the given year, in base currency, have no first or second agent, not yet be
    ''' flagged in tm_flfatt, match the scorporo, and be fully settled. Example: tm_totdoc 100,
    ''' tm_abbuono 0, tm_totomag 0, tm_resto 20, tm_pagato 120 and tm_pagato2 0 give 120 = 120, so
    ''' the document is selected.
    ''' </summary>
    Overridable Function GetWhereHltmFatturaFigurativa _
       (ByVal strDitta As String, ByVal lConto As Integer, ByVal lAnno As Integer, ByVal strScorporo As String, ByVal dttModelli As DataTable, ByVal lContoClieGen As Integer) As String

        Dim strSQLWhere As String = ""

        Try

            strSQLWhere = " tm_tipork = 'C' " &
                          " AND tm_conto IN (" & lConto & "," & lContoClieGen & ")" &
                          " AND tm_anno = " & lAnno &
                          " AND tm_valuta = 0 " &
                          " AND tm_codagen = 0 " &
                          " AND tm_codagen2 = 0 " &
                          " AND tm_flfatt = 'N' " &
                          " AND tm_scorpo = " & CStrSQL(strScorporo) &
                          ComponiInModelloDaDatatable(dttModelli, True) &
                          " AND tm_totdoc - tm_abbuono - tm_totomag + tm_resto = tm_pagato + tm_pagato2 "

        Catch ex As Exception
            ' Any partial string is still returned below.
            GestErr(ex, Me)
        End Try

        Return strSQLWhere

    End Function

    ' Legge il valore in mm_quant.. o, in alternativa, l'imponibile per evadere un movord
    Overridable Function GetMovordValoremmQuant _
        (ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lnumdoc As Integer, ByVal nRiga As Integer, ByRef dQtaOrig As Decimal, ByRef dColliOrig As Decimal, ByRef strUnmis As String, ByRef dValoreOrig As Decimal) As Boolean

        ' Reused for both queries; the second result replaces the first.
        Dim strSQL As String = "" ' Stringa di select
        Dim rstWrk As New DataTable

        Try

            ' All outputs are reset first, so a missing movord line leaves zeros and an empty unit
            ' of measure.
            strUnmis = ""
            dColliOrig = 0
            dQtaOrig = 0
            dValoreOrig = 0

            ' Reads the single order line identified by type, year, series, number and line.
            strSQL = "SELECT mo_colli, mo_unmis, mo_quant, mo_valoremm FROM movord " &
                     " WHERE codditt = " & CStrSQL(strDitta) &
                     " AND mo_tipork = " & CStrSQL(strTipork) &
                     " AND mo_anno = " & nAnno &
                     " AND mo_serie = " & CStrSQL(strSerie) &
                     " AND mo_numord = " & lnumdoc &
                     " AND mo_riga = " & nRiga.ToString

            rstWrk = OpenRecordset(strSQL)

            ' A missing line leaves the reset values in place and still returns True.
            If Not rstWrk.Rows.Count = 0 Then
                dColliOrig = NTSCDec(rstWrk.Rows(0)("mo_colli"))
                dQtaOrig = NTSCDec(rstWrk.Rows(0)("mo_quant"))
                dValoreOrig = NTSCDec(rstWrk.Rows(0)("mo_valoremm"))
                strUnmis = NTSCStr(rstWrk.Rows(0)("mo_unmis"))
            End If

            ' For type H only, the value of lines whose mo_*or fields point back to this line is
            ' subtracted. Example: mo_valoremm 1000 with two linked lines worth 300 and 200 gives
            ' dValoreOrig = 500. An aggregate without GROUP BY always returns one row, so Rows(0)
            ' exists.
            If strTipork = "H" Then
                strSQL = "SELECT sum(mo_valoremm) as valorescarichi FROM movord " &
                         " WHERE codditt = " & CStrSQL(strDitta) &
                         " AND mo_tiporkor = " & CStrSQL(strTipork) &
                         " AND mo_annoor = " & nAnno &
                         " AND mo_serieor = " & CStrSQL(strSerie) &
                         " AND mo_numordor = " & lnumdoc &
                         " AND mo_rigaor = " & nRiga.ToString

                rstWrk = OpenRecordset(strSQL)

                dValoreOrig = dValoreOrig - NTSCDec(rstWrk.Rows(0)("valorescarichi"))
            End If

            ' Returns True even when the line was not found; callers tell that case apart by the
            ' zeroed outputs.
            GetMovordValoremmQuant = True

            ' Exit Function leaves after the Finally block has run.
            Exit Function

        Catch ex As Exception
            ' The result stays False, and the outputs keep whatever had been assigned before the
            ' failure.
            GestErr(ex, Me)
        Finally
            ' Empties the last result table on both the success and the error path.
            rstWrk.Clear()
        End Try

    End Function

End Class
