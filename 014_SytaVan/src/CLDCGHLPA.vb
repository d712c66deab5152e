' Builds and runs SQL queries on PRINOT for one company and one account, and either returns
' movement rows or computes a balance. GetData fills a DataSet table named "PRINOT" in one of
' three layouts chosen by nTipoStampa. In the grouped layout it runs follow-up queries, first on
' moviva and then on PRINOT, to fill the per-item causale, currency, exchange rate and document
' date columns. CalcolaSaldoAttuale sums amounts over the current year and, optionally, a previous
' year. Both functions return True, or wrap any error, together with the SQL being run, in an
' NTSException.
Imports System.Data.Common
Imports System.Data.OleDb
Imports SytaVan.CLN__STD

Public Class CLDCGHLPA
    Inherits CLD__BASE

    ''' <summary>
    ''' Mode 0 groups rows by item and keeps only items with a non-zero total. Mode 1 returns detail
    ''' rows for year nEscomp, ordered by registration. Mode 2 returns detail rows ordered by item,
    ''' with R and Z movement types excluded.
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, ByVal nTipoStampa As Integer,
                                         bStanziamenti As Boolean, lConto As Integer,
                                         nEscomp As Integer, bVisall As Boolean, _
                                         strPnint As String, ByVal bRiferimFattureInCG As Boolean, ByRef dsHlpa As DataSet) As Boolean
        ' strSQL is declared outside the branches so the Catch can report whichever query was
        ' being built or run.
        Dim strSQL As String = ""
        Dim Strsql2 As String = ""
        Dim strGRaggr As String = ""
        Dim dtb As New DataTable
        Dim drr() As DataRow = Nothing
        Dim dbDett As DataRow, dr As DataRow
        Try
            ' When bVisall is True, Strsql2 stays empty and rows are included whatever their
            ' pn_integr value.
            If Not bVisall Then
                Strsql2 = " AND pn_integr = " & CLN__STD.CStrSQL(strPnint)
            End If
            ' Placeholder columns keep the same shape as the detail layouts and are filled in
            ' afterwards. A pn_causale of 0 marks a row that still needs filling in the second
            ' pass.
            If nTipoStampa = 0 Then
                'raggruppato per partite
                strSQL = "SELECT pn_numpar, pn_alfpar, pn_annpar, Sum(pn_importo) As pn_importo, Sum(pn_impval) As pn_impval, pn_conto, " &
                          "'N' as xx_select, " &
                          "null as pn_datreg, 0 as pn_numreg, " &
                          " 0 as pn_causale, " &
                          " '' as xx_causale, " &
                          " 0 as pn_codvalu, " &
                          " 0.0 as pn_cambio, " &
                          " max(pn_datdoc) as pn_datdoc "
                ' Stanziamenti filters on pn_controp instead of pn_conto. It also joins ANAGRA to
                ' keep only accounts with an_partite 'S' and an_scaden 'N'. Descriptions are taken
                ' with max because they are not in the GROUP BY.
                If bStanziamenti Then
                    strSQL += " , max(pn_descr) as pn_descr, " &
                              "max(an_descr1) as xx_conto " &
                              " FROM (PRINOT INNER JOIN tabcauc ON PRINOT.pn_causale = tabcauc.tb_codcauc) INNER JOIN ANAGRA ON PRINOT.CODDITT = ANAGRA.CODDITT AND " &
                              " PRINOT.PN_CONTO = ANAGRA.AN_CONTO " &
                              " WHERE prinot.codditt = " & CLN__STD.CStrSQL(strDitta) &
                              " AND pn_controp = " & lConto &
                              " AND an_partite = 'S' AND an_scaden = 'N' "
                Else
                    If bRiferimFattureInCG Then
                        '@02 OK aggiunto descrizione in raggruppamento delle partite ?
                        strSQL += " , pn_descr, '' as xx_conto"
                    Else
                        strSQL += " , '' as pn_descr, '' as xx_conto"
                    End If
                    strSQL += " FROM PRINOT INNER JOIN tabcauc ON PRINOT.pn_causale = tabcauc.tb_codcauc " &
                              " WHERE prinot.codditt = " & CLN__STD.CStrSQL(strDitta) &
                              " AND pn_conto = " & lConto
                End If
                ' The R and Z movement types are excluded in modes 0 and 2, but mode 1 does not
                ' exclude them.
                strSQL += Strsql2 &
                          " AND tb_tipmov <> 'R' AND tb_tipmov <> 'Z'"
                'gestione descrizione
                If Not bRiferimFattureInCG Or bStanziamenti Then '@02
                    ' HAVING drops items that net to zero. For example, +100 and -100 on the same
                    ' item give a sum of 0, so the item is omitted.
                    strSQL += " GROUP BY pn_numpar, pn_alfpar, pn_annpar, pn_conto" &
                              " HAVING Sum(pn_importo) <> 0" &
                              " ORDER BY pn_annpar, pn_alfpar, pn_numpar"
                Else
                    ' Grouping by description as well means one item with two different
                    ' descriptions yields two rows.
                    strSQL += " GROUP BY pn_descr, pn_numpar, pn_alfpar, pn_annpar, pn_conto" &
                              " HAVING Sum(pn_importo) <> 0" &
                              " ORDER BY pn_descr, pn_annpar, pn_alfpar, pn_numpar"
                End If
            ElseIf nTipoStampa = 1 Then
                'dettagliato per scadenza(forzata)
                strSQL = "SELECT pn_numpar, pn_alfpar, pn_annpar, pn_importo, pn_impval, pn_causale, pn_datreg, " &
                         "pn_numreg, pn_numpro, pn_descr, pn_codvalu, " &
                         "tb_desvalu as xx_codvalu, " &
                         " pn_cambio, pn_conto, " &
                         "'' as xx_conto, " &
                         "tb_descauc as xx_causale, " &
                         "'N' as xx_select, " &
                         "pn_datdoc " &
                         " FROM (PRINOT INNER JOIN TABCAUC ON PRINOT.pn_causale = TABCAUC.tb_codcauc)" &
                         " LEFT JOIN TABVALU ON PRINOT.pn_codvalu = TABVALU.tb_codvalu " &
                         " WHERE prinot.codditt = " & CLN__STD.CStrSQL(strDitta) &
                         " AND pn_conto  = " & lConto &
                         Strsql2 &
                         " AND pn_escomp = " & nEscomp &
                         " ORDER BY pn_conto, pn_datreg, pn_numreg, pn_riga"
            ElseIf nTipoStampa = 2 Then
                'dettagliato per data
                strSQL = "SELECT pn_numpar, pn_alfpar, pn_annpar, pn_importo, pn_impval, pn_causale, pn_datreg, " &
                         "pn_numreg, pn_conto, pn_numpro, pn_descr, pn_codvalu, " &
                         "tb_desvalu as xx_codvalu, pn_cambio, " &
                         "'' as xx_conto, " &
                         "tb_descauc as xx_causale, " &
                         "'N' as xx_select, " &
                         "pn_datdoc " &
                         " FROM (PRINOT INNER JOIN TABCAUC ON PRINOT.pn_causale = TABCAUC.tb_codcauc)" &
                         " LEFT JOIN TABVALU ON PRINOT.pn_codvalu = TABVALU.tb_codvalu " &
                         " WHERE prinot.codditt = " & CLN__STD.CStrSQL(strDitta) &
                         " AND pn_conto = " & lConto &
                         Strsql2 &
                         " AND tb_tipmov <> 'R' AND tb_tipmov <> 'Z'"
                ' With bRiferimFattureInCG, rows are sorted by description before the item key,
                ' matching the grouped layout's order.
                If Not bRiferimFattureInCG Then
                    strSQL += " ORDER BY pn_conto, pn_annpar, pn_alfpar, pn_numpar, pn_datreg, pn_numreg"
                Else
                    strSQL += " ORDER BY pn_conto, pn_descr, pn_annpar, pn_alfpar, pn_numpar, pn_datreg, pn_numreg"
                End If
            End If
            ' The result table is named "PRINOT", and every later Select and AcceptChanges uses
            ' that name.
            dsHlpa = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "PRINOT", Nothing, Nothing)
            If nTipoStampa = 0 And dsHlpa.Tables("PRINOT").Rows.Count > 0 Then
                '-----------------------------------------------------------------------------------------
                'prelevo le causali per le partite individuate
                strGRaggr = ""
                For Each dbDett In dsHlpa.Tables("PRINOT").Rows
                    ' Adds one parenthesised condition per grouped row, matching the account,
                    ' year, alpha part and number of that item.
                    strGRaggr &= vbCrLf & "(mi_contocf = " & dbDett("pn_conto").ToString &
                                " AND mi_annpar = " & dbDett("pn_annpar").ToString &
                                " AND mi_alfpar = " & CLN__STD.CStrSQL(dbDett("pn_alfpar")) &
                                " AND mi_numpar = " & dbDett("pn_numpar").ToString & ") OR "
                Next
                ' Removes the final three characters "OR ". For example, "(a) OR (b) OR " becomes
                ' "(a) OR (b) ".
                strGRaggr = strGRaggr.Substring(0, strGRaggr.Length - 3)
                ' DISTINCT can still return several rows per item when causale, currency, rate or
                ' date differ. Within an item they come newest date first.
                strSQL = "SELECT DISTINCT mi_causale, tb_descauc, mi_codvalu, mi_cambio, mi_datdoc, " &
                         " mi_contocf, mi_annpar, mi_alfpar, mi_numpar FROM moviva INNER JOIN tabcauc " &
                         "ON moviva.mi_causale = tabcauc.tb_codcauc " &
                         " WHERE moviva.codditt = " & CLN__STD.CStrSQL(strDitta) &
                         " AND (" & strGRaggr & ") " &
                         "ORDER BY mi_contocf, mi_annpar, mi_alfpar, mi_numpar, mi_datdoc DESC"
                dtb = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                ' Each moviva row overwrites the matching grouped row. Because of the descending
                ' date order, the last row written for an item, the one with the oldest mi_datdoc,
                ' is the one that remains.
                For Each dr In dtb.Rows
                    drr = dsHlpa.Tables("PRINOT").Select("pn_conto = " & dr("mi_contocf").ToString &
                                " AND pn_annpar = " & dr("mi_annpar").ToString &
                                " AND pn_alfpar = " & CLN__STD.CStrSQL(dr("mi_alfpar")) &
                                " AND pn_numpar = " & dr("mi_numpar").ToString)
                    ' Items without a moviva match keep pn_causale 0 and are handled by the second
                    ' lookup.
                    If drr.Length > 0 Then
                        drr(0)("pn_causale") = dr("mi_causale")
                        drr(0)("xx_causale") = dr("tb_descauc")
                        drr(0)("pn_codvalu") = dr("mi_codvalu")
                        drr(0)("pn_cambio") = dr("mi_cambio")
                        drr(0)("pn_datdoc") = dr("mi_datdoc")
                    End If
                Next
                ' Marks the edited rows as unchanged, so the filled values are not reported as
                ' pending modifications of the DataSet.
                dsHlpa.Tables("PRINOT").AcceptChanges()
                dtb.Clear()
                '-----------------------------------------------------------------------------------------
                'prelevo le causali per le partite senza tutti i movimenti IVA
                strGRaggr = ""
                ' Rows still at causale 0 found no moviva movement. They are looked up again in
                ' PRINOT itself, limited to causali with tb_numregi = 0.
                Dim rr() As DataRow = dsHlpa.Tables("PRINOT").Select("pn_causale = 0")
                For i As Integer = 0 To rr.Length - 1
                    dbDett = rr(i)
                    strGRaggr &= vbCrLf & "(pn_conto = " & dbDett("pn_conto").ToString &
                                " AND pn_annpar = " & dbDett("pn_annpar").ToString &
                                " AND pn_alfpar = " & CLN__STD.CStrSQL(dbDett("pn_alfpar")) &
                                " AND pn_numpar = " & dbDett("pn_numpar").ToString & ") OR "
                Next
                ' The string is empty when every row was already filled, and then the second query
                ' is skipped.
                If strGRaggr.Trim <> "" Then
                    strGRaggr = strGRaggr.Substring(0, strGRaggr.Length - 3)
                    ' Here too the last row read for an item wins. This pn_datdoc replaces the
                    ' max(pn_datdoc) taken by the grouped query.
                    strSQL = "SELECT DISTINCT pn_causale, tb_descauc, pn_codvalu, pn_cambio, " &
                             " pn_conto, pn_annpar, pn_alfpar, pn_numpar, pn_datdoc" &
                             " FROM prinot INNER JOIN tabcauc " &
                             "ON prinot.pn_causale = tabcauc.tb_codcauc " &
                             " WHERE prinot.codditt = " & CLN__STD.CStrSQL(strDitta) &
                             " AND tb_numregi = 0" &
                             " AND (" & strGRaggr & ") " &
                             "ORDER BY pn_conto, pn_annpar, pn_alfpar, pn_numpar DESC"
                    dtb = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                    For Each dr In dtb.Rows
                        ' Matching uses the same four-part item key as the moviva pass, so only
                        ' grouped rows of that exact item are updated.
                        drr = dsHlpa.Tables("PRINOT").Select("pn_conto = " & dr("pn_conto").ToString &
                                    " AND pn_annpar = " & dr("pn_annpar").ToString &
                                    " AND pn_alfpar = " & CLN__STD.CStrSQL(dr("pn_alfpar")) &
                                    " AND pn_numpar = " & dr("pn_numpar").ToString)
                        If drr.Length > 0 Then
                            drr(0)("pn_causale") = dr("pn_causale")
                            drr(0)("xx_causale") = dr("tb_descauc")
                            drr(0)("pn_codvalu") = dr("pn_codvalu")
                            drr(0)("pn_cambio") = dr("pn_cambio")
                            drr(0)("pn_datdoc") = dr("pn_datdoc")
                        End If
                    Next
                    dsHlpa.Tables("PRINOT").AcceptChanges()
                End If
            End If
            Return True
        Catch ex As Exception
            ' GestError receives strSQL, so the message carries the query that was current when
            ' the failure happened.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        Finally
            ' Clears the helper table whether or not an error occurred. dsHlpa keeps its filled
            ' rows.
            dtb.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Returns the summed pn_importo and pn_impval for the account through dSaldo and dSaldoVal. It
    ''' can include a second, previous year when bConsEsPrec is set.
    ''' </summary>
    Public Overridable Function CalcolaSaldoAttuale(ByVal strDitta As String, ByVal lConto As Integer,
                                                    ByVal nEscomp As Integer, ByVal strPnint As String,
                                                    ByVal bConsEsPrec As Boolean, ByVal bVisall As Boolean,
                                                    ByRef dSaldo As Decimal, ByRef dSaldoVal As Decimal) As Boolean
        Dim strSQL As String = ""
        Dim dtTables As New DataTable
        ' The default previous year is nEscomp minus one, for example 2009 when nEscomp is 2010.
        ' tabanaz can replace it below.
        Dim esEsPrec As Integer = nEscomp - 1 '2008
        Try
            ' Resetting first means the caller gets zeros when the aggregate returns no row.
            dSaldo = 0
            dSaldoVal = 0
            'in realtà il nEscomp - 1 in fase di visualizzazione iniziale corrisponde a esEsPrec della tabanaz e non al precedente
            '@@@@@@@@@@@@@@@@aggiunta la gestione dell'esercizio precedente se connotato in tabanaz   '2008
            If bConsEsPrec Then
                strSQL = "SELECT tb_escomp, tb_escompp FROM tabanaz WHERE codditt = " &
                        CLN__STD.CStrSQL(strDitta)
                dtTables = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                If dtTables.Rows.Count > 0 Then
                    ' The override applies only when the configured current year equals nEscomp
                    ' and tb_escompp is non-zero. For example, with tb_escomp 2010, nEscomp 2010
                    ' and tb_escompp 2008, esEsPrec becomes 2008. With nEscomp 2011 the default of
                    ' 2010 stays.
                    If CLN__STD.NTSCInt(dtTables.Rows(0)("tb_escomp")) = nEscomp And CLN__STD.NTSCInt(dtTables.Rows(0)("tb_escompp")) <> 0 Then
                        esEsPrec = CLN__STD.NTSCInt(dtTables.Rows(0)("tb_escompp"))
                    End If
                End If
                dtTables.Clear()
            End If
            strSQL = "SELECT Sum(pn_importo)As Saldo, sum(pn_impval) as Saldoval FROM PRINOT WHERE codditt = " &
                    CLN__STD.CStrSQL(strDitta) &
                    " AND pn_conto = " & lConto &
                    " AND ( pn_escomp = " & nEscomp
            If bConsEsPrec Then
                strSQL += " or pn_escomp = " & esEsPrec
            End If
            strSQL += " ) "
            ' A pn_integr value of "E" or bVisall set to True skips the pn_integr filter, so all
            ' values count towards the balance.
            If strPnint <> "E" And Not bVisall Then
                strSQL += " AND pn_integr = " & CLN__STD.CStrSQL(strPnint) & " "
            End If
            dtTables = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' An aggregate without GROUP BY returns a single row. NTSCDec converts both sums into
            ' the ByRef decimals.
            If dtTables.Rows.Count > 0 Then
                dSaldo = CLN__STD.NTSCDec(dtTables.Rows(0).Item("Saldo"))
                dSaldoVal = CLN__STD.NTSCDec(dtTables.Rows(0).Item("Saldoval"))
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

End Class
