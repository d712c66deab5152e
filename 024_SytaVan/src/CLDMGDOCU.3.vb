' Keeps the per-size counters of order lines and linked document lines in step with one warehouse
' document, identified by company, type, year, series and number. AggMovOrdTC reads that
' document's lines, each joined with its movmagtc row. For every line that points at an order line
' (mm_ornum > 0) or at another document line (mm_npnum > 0), it issues an UPDATE that adds or
' subtracts 24 per-size quantities. nOperaz 0 applies the amounts and any other value takes them
' back with the signs reversed; type "W" reads movprb, while every other type reads movmag. All
' reads and writes go through the caller's connection, and the first failure stops the run and is
' rethrown.
Imports System.Data.Common

Partial Public Class CLDMGDOCU
    Inherits CLD__BASE

    ''' <summary>
    ''' The five key arguments select the source document's lines, and dbConn is passed unchanged to
    ''' every OpenRecordset and Execute call, so all passes work on the caller's connection. Each
    ''' pass opens one result set, then runs one UPDATE per result row. Each UPDATE covers all 24
    ''' size columns of a single target row. The function never returns False: it returns True after
    ''' the last pass, or raises NTSException.
    ''' </summary>
    Public Overridable Function AggMovOrdTC(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
                                          ByVal strSerie As String, ByVal lNumdoc As Integer, _
                                          ByVal nOperaz As Integer, ByRef dbConn As DbConnection) As Boolean
        ' strSQL always holds the statement being built or run, so the Catch block can pass the
        ' last query or update to GestError for the error report.
        Dim strSQL As String = ""
        ' dtaDatiSaldo is reassigned by each OpenRecordset, so every loop only sees the rows of
        ' the query just before it.
        Dim dtaDatiSaldo As New DataTable
        ' i walks the size suffixes 1 to 24 inside every UPDATE builder.
        Dim i As Integer = 0
        ' x indexes the rows of the current result set; with zero rows, For 0 To -1 runs no
        ' iterations and that pass changes nothing.
        Dim x As Integer = 0

        ' All passes share one Try, so an exception in any pass skips the passes after it. Updates
        ' already executed before the failure are not reversed by this method.
        Try
            ' nOperaz 0 adds the document's quantities to the targets. Every other value, not only
            ' 1, goes to the Else branch that subtracts them.
            If nOperaz = 0 Then 'operaz ='0- CARICO
                ' Type "W" reads movprb and only changes mo_quapre on order lines. Every other
                ' type reads movmag and runs five passes over order-line and linked-line counters.
                If strTipork = "W" Then 'ordini di produzione
                    'inserisco le quantità spedite
                    strSQL = "SELECT movprb.*, (mm_quant01 - mm_nprquae01) As Quapre01, (mm_quant02 - mm_nprquae02) As Quapre02, " & _
                        "(mm_quant03 - mm_nprquae03) As Quapre03, (mm_quant04 - mm_nprquae04) As Quapre04, " & _
                        "(mm_quant05 - mm_nprquae05) As Quapre05, (mm_quant06 - mm_nprquae06) As Quapre06, " & _
                        "(mm_quant07 - mm_nprquae07) As Quapre07, (mm_quant08 - mm_nprquae08) As Quapre08, " & _
                        "(mm_quant09 - mm_nprquae09) As Quapre09, (mm_quant10 - mm_nprquae10) As Quapre10, " & _
                        "(mm_quant11 - mm_nprquae11) As Quapre11, (mm_quant12 - mm_nprquae12) As Quapre12, " & _
                        "(mm_quant13 - mm_nprquae13) As Quapre13, (mm_quant14 - mm_nprquae14) As Quapre14, " & _
                        "(mm_quant15 - mm_nprquae15) As Quapre15, (mm_quant16 - mm_nprquae16) As Quapre16, " & _
                        "(mm_quant17 - mm_nprquae17) As Quapre17, (mm_quant18 - mm_nprquae18) As Quapre18, " & _
                        "(mm_quant19 - mm_nprquae19) As Quapre19, (mm_quant20 - mm_nprquae20) As Quapre20, " & _
                        "(mm_quant21 - mm_nprquae21) As Quapre21, (mm_quant22 - mm_nprquae22) As Quapre22, " & _
                        "(mm_quant23 - mm_nprquae23) As Quapre23, (mm_quant24 - mm_nprquae24) As Quapre24 " & _
                                "FROM movprb INNER JOIN movmagtc ON " & _
                                "movprb.codditt = movmagtc.codditt AND movprb.mm_tipork = movmagtc.mm_tipork " & _
                                "AND movprb.mm_anno = movmagtc.mm_anno AND movprb.mm_serie = movmagtc.mm_serie " & _
                                "AND movprb.mm_numdoc = movmagtc.mm_numdoc AND movprb.mm_riga = movmagtc.mm_riga " & _
                              "WHERE movprb.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                              " AND movprb.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                              " AND movprb.mm_anno = " & nAnno & _
                              " AND movprb.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                              " AND movprb.mm_numdoc = " & lNumdoc & _
                              "  AND movprb.mm_quant >= movprb.mm_nprquaeva AND movprb.mm_ornum > 0"
                    ' Reads the movprb lines of this document that have a movmagtc row with the
                    ' same key, an order reference (mm_ornum > 0), and mm_quant not below
                    ' mm_nprquaeva. For each size, the query derives Quapre as mm_quant minus
                    ' mm_nprquae: mm_quant01 = 10 and mm_nprquae01 = 4 give Quapre01 = 6.
                    dtaDatiSaldo = MyBase.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                    '
                    For x = 0 To dtaDatiSaldo.Rows.Count - 1
                        ' One UPDATE per selected line, aimed at the order line that the line
                        ' references through mm_ortipo, mm_oranno, mm_orserie, mm_ornum and
                        ' mm_orriga.
                        strSQL = "UPDATE movordtc SET"
                        ' i.ToString("00") yields "01" to "24", matching the two-digit suffixes of
                        ' both the query aliases and the target columns.
                        For i = 1 To 24
                            ' The value is added to the column's current database value, so the
                            ' change is relative: with Quapre01 = 6 and mo_quapre01 = 2, the
                            ' column becomes 8.
                            strSQL = strSQL & " mo_quapre" & i.ToString("00") & " = mo_quapre" & i.ToString("00") & _
                                " + " & CLN__STD.CDblSQL(dtaDatiSaldo.Rows(x).Item("Quapre" & i.ToString("00")).ToString) & ", "
                        Next i
                        ' The loop leaves ", " after the 24th assignment. Dropping the last two
                        ' characters turns "... + 6, " into "... + 6" before WHERE is appended.
                        strSQL = strSQL.Substring(0, strSQL.Length - 2)
                        ' The company comes from strDitta, while the rest of the key comes from
                        ' the source row's order-reference columns. If no order line has that key,
                        ' the UPDATE affects no rows.
                        strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                          " AND mo_tipork = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_ortipo")) & _
                          " AND mo_anno = " & dtaDatiSaldo.Rows(x).Item("mm_oranno").ToString & _
                          " AND mo_serie = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_orserie")) & _
                          " AND mo_numord = " & dtaDatiSaldo.Rows(x).Item("mm_ornum").ToString & _
                          " AND mo_riga = " & dtaDatiSaldo.Rows(x).Item("mm_orriga").ToString
                        ' Runs immediately inside the row loop. If two source lines reference the
                        ' same order line, both amounts are added to it one after the other.
                        MyBase.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                        '
                    Next x
                    ' Empties the result table after the W pass; control then falls through to
                    ' Return True.
                    dtaDatiSaldo.Clear()
                Else 'anomalie e resi
                    'FATTURAZIONE E DDT IN PRODUZIONE
                    'prendiamo le quantità evase dai mov magazzino
                    strSQL = "SELECT movmag.*, mm_quant01 As Quant01, mm_quant02 As Quant02, mm_quant03 As Quant03, " & _
                            "mm_quant04 As Quant04, mm_quant05 As Quant05, mm_quant06 As Quant06, mm_quant07 As Quant07, " & _
                            "mm_quant08 As Quant08, mm_quant09 As Quant09, mm_quant10 As Quant10, mm_quant11 As Quant11, " & _
                            "mm_quant12 As Quant12, mm_quant13 As Quant13, mm_quant14 As Quant14, mm_quant15 As Quant15, " & _
                            "mm_quant16 As Quant16, mm_quant17 As Quant17, mm_quant18 As Quant18, mm_quant19 As Quant19, " & _
                            "mm_quant20 As Quant20, mm_quant21 As Quant21, mm_quant22 As Quant22, mm_quant23 As Quant23, " & _
                            "mm_quant24 As Quant24 " & _
                                "FROM movmag INNER JOIN movmagtc ON " & _
                                "movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork " & _
                                "AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie " & _
                                "AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga " & _
                                "WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                " AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                                " AND movmag.mm_anno = " & nAnno & _
                                " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                                " AND movmag.mm_numdoc = " & lNumdoc & _
                                " AND movmag.mm_salcon = 'C' AND movmag.mm_ornum > 0"
                    '
                    dtaDatiSaldo = MyBase.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                    '
                    For x = 0 To dtaDatiSaldo.Rows.Count - 1
                        ' First movmag pass, for lines with mm_salcon = 'C' and an order
                        ' reference. Each size's full mm_quant, aliased Quant01 to Quant24, is
                        ' added to mo_quaeva of the referenced order line. The inner join limits
                        ' the pass to lines that also have a movmagtc row with the same key.
                        strSQL = "UPDATE movordtc SET"
                        ' The Quant values are the raw quantities with nothing subtracted, so
                        ' mm_quant03 = 5 raises mo_quaeva03 by exactly 5.
                        For i = 1 To 24
                            ' The column name appears twice so each size is incremented in place
                            ' rather than overwritten.
                            strSQL = strSQL & " mo_quaeva" & i.ToString("00") & " = mo_quaeva" & i.ToString("00") & _
                                " + " & CLN__STD.CDblSQL(dtaDatiSaldo.Rows(x).Item("Quant" & i.ToString("00")).ToString) & ", "
                        Next i
                        ' Removes the trailing ", " as in the W pass, so the SET list ends on the
                        ' 24th assignment.
                        strSQL = strSQL.Substring(0, strSQL.Length - 2)
                        ' The target is chosen by the same order-reference columns as in the W
                        ' pass. Only the SET columns differ: mo_quaeva here, mo_quapre there.
                        strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                          " AND mo_tipork = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_ortipo")) & _
                          " AND mo_anno = " & dtaDatiSaldo.Rows(x).Item("mm_oranno").ToString & _
                          " AND mo_serie = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_orserie")) & _
                          " AND mo_numord = " & dtaDatiSaldo.Rows(x).Item("mm_ornum").ToString & _
                          " AND mo_riga = " & dtaDatiSaldo.Rows(x).Item("mm_orriga").ToString
                        ' Each order line is changed before the next source row is read from the
                        ' already loaded table.
                        MyBase.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                        '
                    Next x
                    '
                    strSQL = "SELECT movmag.*, mm_quant01 As Quant01, mm_quant02 As Quant02, mm_quant03 As Quant03, " & _
                                "mm_quant04 As Quant04, mm_quant05 As Quant05, mm_quant06 As Quant06, mm_quant07 As Quant07, " & _
                                "mm_quant08 As Quant08, mm_quant09 As Quant09, mm_quant10 As Quant10, mm_quant11 As Quant11, " & _
                                "mm_quant12 As Quant12, mm_quant13 As Quant13, mm_quant14 As Quant14, mm_quant15 As Quant15, " & _
                                "mm_quant16 As Quant16, mm_quant17 As Quant17, mm_quant18 As Quant18, mm_quant19 As Quant19, " & _
                                "mm_quant20 As Quant20, mm_quant21 As Quant21, mm_quant22 As Quant22, mm_quant23 As Quant23, " & _
                                "mm_quant24 As Quant24 " & _
                                        "FROM movmag INNER JOIN movmagtc ON " & _
                                        "movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork " & _
                                        "AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie " & _
                                        "AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga " & _
                                    "WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                          " AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                                          " AND movmag.mm_anno = " & nAnno & _
                                          " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                                          " AND movmag.mm_numdoc = " & lNumdoc & _
                                          " AND movmag.mm_salcon = 'S' AND movmag.mm_ornum > 0"
                    'riprendiamo gli scarichi
                    dtaDatiSaldo = MyBase.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                    '
                    For x = 0 To dtaDatiSaldo.Rows.Count - 1
                        ' Second pass, for lines with mm_salcon = 'S'. Its UPDATE is identical to
                        ' the first pass, so 'S' lines also add their full quantities to
                        ' mo_quaeva. Lines with any other mm_salcon value add nothing in either
                        ' pass.
                        strSQL = "UPDATE movordtc SET"
                        ' Same 24-column construction, reading the Quant aliases of the 'S' result
                        ' set.
                        For i = 1 To 24
                            strSQL = strSQL & " mo_quaeva" & i.ToString("00") & " = mo_quaeva" & i.ToString("00") & _
                                " + " & CLN__STD.CDblSQL(dtaDatiSaldo.Rows(x).Item("Quant" & i.ToString("00")).ToString) & ", "
                        Next i
                        ' Trailing separator removed before the WHERE clause.
                        strSQL = strSQL.Substring(0, strSQL.Length - 2)
                        ' The order line is again located only through the source row's mm_or*
                        ' columns and strDitta.
                        strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                          " AND mo_tipork = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_ortipo")) & _
                          " AND mo_anno = " & dtaDatiSaldo.Rows(x).Item("mm_oranno").ToString & _
                          " AND mo_serie = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_orserie")) & _
                          " AND mo_numord = " & dtaDatiSaldo.Rows(x).Item("mm_ornum").ToString & _
                          " AND mo_riga = " & dtaDatiSaldo.Rows(x).Item("mm_orriga").ToString
                        ' After this pass, mo_quaeva has been raised for every order-referencing
                        ' line whose mm_salcon is 'C' or 'S'.
                        MyBase.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                        '
                    Next x
                    '
                    strSQL = "SELECT movmag.*, mm_quant01 As Quant01, mm_quant02 As Quant02, mm_quant03 As Quant03, " & _
                            "mm_quant04 As Quant04, mm_quant05 As Quant05, mm_quant06 As Quant06, mm_quant07 As Quant07, " & _
                            "mm_quant08 As Quant08, mm_quant09 As Quant09, mm_quant10 As Quant10, mm_quant11 As Quant11, " & _
                            "mm_quant12 As Quant12, mm_quant13 As Quant13, mm_quant14 As Quant14, mm_quant15 As Quant15, " & _
                            "mm_quant16 As Quant16, mm_quant17 As Quant17, mm_quant18 As Quant18, mm_quant19 As Quant19, " & _
                            "mm_quant20 As Quant20, mm_quant21 As Quant21, mm_quant22 As Quant22, mm_quant23 As Quant23, " & _
                            "mm_quant24 As Quant24 " & _
                                "FROM movmag INNER JOIN movmagtc ON " & _
                                "movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork " & _
                                "AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie " & _
                                "AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga " & _
                                "WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                " AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                                " AND movmag.mm_anno = " & nAnno & _
                                " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                                " AND movmag.mm_numdoc = " & lNumdoc & _
                                "  AND movmag.mm_npsalcon = 'C' AND movmag.mm_npnum > 0"
                    '
                    dtaDatiSaldo = MyBase.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                    '
                    For x = 0 To dtaDatiSaldo.Rows.Count - 1
                        ' Third pass, for lines with mm_npsalcon = 'C' and mm_npnum > 0. It
                        ' updates movmagtc instead of movordtc, adding each size's quantity to
                        ' mm_nprquae of the document line named by mm_nptipo, mm_npanno,
                        ' mm_npserie, mm_npnum and mm_npriga.
                        strSQL = "UPDATE movmagtc SET"
                        For i = 1 To 24
                            ' mm_nprquae is the column name the W branch subtracts from mm_quant
                            ' when it computes Quapre. For example, adding 4 here takes
                            ' mm_nprquae01 from 0 to 4.
                            strSQL = strSQL & " mm_nprquae" & i.ToString("00") & " = mm_nprquae" & i.ToString("00") & _
                                " + " & CLN__STD.CDblSQL(dtaDatiSaldo.Rows(x).Item("Quant" & i.ToString("00")).ToString) & ", "
                        Next i
                        ' Trailing ", " removed before the key is appended.
                        strSQL = strSQL.Substring(0, strSQL.Length - 2)
                        ' The target key comes from the np reference columns of the source line,
                        ' not from its mm_or* columns; only the company is taken from strDitta.
                        strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                          " AND mm_tipork = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_nptipo")) & _
                          " AND mm_anno = " & dtaDatiSaldo.Rows(x).Item("mm_npanno").ToString & _
                          " AND mm_serie = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_npserie")) & _
                          " AND mm_numdoc = " & dtaDatiSaldo.Rows(x).Item("mm_npnum").ToString & _
                          " AND mm_riga = " & dtaDatiSaldo.Rows(x).Item("mm_npriga").ToString
                        ' Executed per source row, so several lines referencing the same document
                        ' line accumulate into its mm_nprquae.
                        MyBase.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                        '
                    Next x
                    ' Fourth pass, for mm_npsalcon = 'S'. Its update matches the third pass, so
                    ' 'C' and 'S' lines both add to mm_nprquae of the referenced line.
                    strSQL = "SELECT movmag.*, mm_quant01 As Quant01, mm_quant02 As Quant02, mm_quant03 As Quant03, " & _
                                    "mm_quant04 As Quant04, mm_quant05 As Quant05, mm_quant06 As Quant06, mm_quant07 As Quant07, " & _
                                    "mm_quant08 As Quant08, mm_quant09 As Quant09, mm_quant10 As Quant10, mm_quant11 As Quant11, " & _
                                    "mm_quant12 As Quant12, mm_quant13 As Quant13, mm_quant14 As Quant14, mm_quant15 As Quant15, " & _
                                    "mm_quant16 As Quant16, mm_quant17 As Quant17, mm_quant18 As Quant18, mm_quant19 As Quant19, " & _
                                    "mm_quant20 As Quant20, mm_quant21 As Quant21, mm_quant22 As Quant22, mm_quant23 As Quant23, " & _
                                    "mm_quant24 As Quant24 " & _
                                        "FROM movmag INNER JOIN movmagtc ON " & _
                                        "movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork " & _
                                        "AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie " & _
                                        "AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga " & _
                            "WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                            " AND movmag.mm_anno = " & nAnno & _
                            " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                            " AND movmag.mm_numdoc = " & lNumdoc & _
                            " AND movmag.mm_npsalcon = 'S' AND movmag.mm_npnum > 0"
                    '
                    dtaDatiSaldo = MyBase.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                    '
                    For x = 0 To dtaDatiSaldo.Rows.Count - 1
                        ' Builds the same movmagtc UPDATE as the third pass.
                        strSQL = "UPDATE movmagtc SET"
                        For i = 1 To 24
                            strSQL = strSQL & " mm_nprquae" & i.ToString("00") & " = mm_nprquae" & i.ToString("00") & _
                                " + " & CLN__STD.CDblSQL(dtaDatiSaldo.Rows(x).Item("Quant" & i.ToString("00")).ToString) & ", "
                        Next i
                        ' Separator trimmed as in every other builder.
                        strSQL = strSQL.Substring(0, strSQL.Length - 2)
                        ' Again addressed through the np reference columns.
                        strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                          " AND mm_tipork = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_nptipo")) & _
                          " AND mm_anno = " & dtaDatiSaldo.Rows(x).Item("mm_npanno").ToString & _
                          " AND mm_serie = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_npserie")) & _
                          " AND mm_numdoc = " & dtaDatiSaldo.Rows(x).Item("mm_npnum").ToString & _
                          " AND mm_riga = " & dtaDatiSaldo.Rows(x).Item("mm_npriga").ToString
                        ' After this pass, mm_nprquae has been raised for every line whose
                        ' mm_npsalcon is 'C' or 'S'.
                        MyBase.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                        '
                    Next x
                    'ora devo scalare le quantità precaricate con le quantità mm_quant ripreso da movmag!!
                    strSQL = "SELECT movmag.*, mm_npqtadis01 As Quapre01, mm_npqtadis02 As Quapre02, mm_npqtadis03 As Quapre03, " & _
                            "mm_npqtadis04 As Quapre04, mm_npqtadis05 As Quapre05, mm_npqtadis06 As Quapre06, mm_npqtadis07 As Quapre07, " & _
                            "mm_npqtadis08 As Quapre08, mm_npqtadis09 As Quapre09, mm_npqtadis10 As Quapre10, mm_npqtadis11 As Quapre11, " & _
                            "mm_npqtadis12 As Quapre12, mm_npqtadis13 As Quapre13, mm_npqtadis14 As Quapre14, mm_npqtadis15 As Quapre15, " & _
                            "mm_npqtadis16 As Quapre16, mm_npqtadis17 As Quapre17, mm_npqtadis18 As Quapre18, mm_npqtadis19 As Quapre19, " & _
                            "mm_npqtadis20 As Quapre20, mm_npqtadis21 As Quapre21, mm_npqtadis22 As Quapre22, mm_npqtadis23 As Quapre23, " & _
                            "mm_npqtadis24 As Quapre24 " & _
                                    "FROM movmag INNER JOIN movmagtc ON " & _
                                    "movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork " & _
                                    "AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie " & _
                                    "AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga " & _
                         "WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                         " AND movmag.mm_anno = " & nAnno & _
                         " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                         " AND movmag.mm_numdoc = " & lNumdoc & _
                                " AND movmag.mm_ornum > 0 AND movmag.mm_npnum > 0"
                    '
                    dtaDatiSaldo = MyBase.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                    '
                    For x = 0 To dtaDatiSaldo.Rows.Count - 1
                        ' Fifth pass, for lines that reference both an order line and another
                        ' document line. Each size's mm_npqtadis, aliased Quapre, is subtracted
                        ' from mo_quapre of the order line. This pass applies no mm_npsalcon test.
                        strSQL = "UPDATE movordtc SET"
                        For i = 1 To 24
                            ' Example: mm_npqtadis02 = 3 and mo_quapre02 = 7 leave mo_quapre02 =
                            ' 4. The subtraction runs in SQL with no lower bound on the result.
                            strSQL = strSQL & " mo_quapre" & i.ToString("00") & " = mo_quapre" & i.ToString("00") & _
                                " - " & CLN__STD.CDblSQL(dtaDatiSaldo.Rows(x).Item("Quapre" & i.ToString("00")).ToString) & ", "
                        Next i
                        ' Trailing separator removed before WHERE.
                        strSQL = strSQL.Substring(0, strSQL.Length - 2)
                        ' The order line is found through the mm_or* columns, although the
                        ' selection also required mm_npnum > 0.
                        strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                          " AND mo_tipork = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_ortipo")) & _
                          " AND mo_anno = " & dtaDatiSaldo.Rows(x).Item("mm_oranno").ToString & _
                          " AND mo_serie = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_orserie")) & _
                          " AND mo_numord = " & dtaDatiSaldo.Rows(x).Item("mm_ornum").ToString & _
                          " AND mo_riga = " & dtaDatiSaldo.Rows(x).Item("mm_orriga").ToString
                        ' This is the last statement of the load branch for non-W types; the Else
                        ' branch below mirrors these passes with opposite signs.
                        MyBase.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                        '
                    Next x
                End If
            Else 'operaz = 1-ANNULLA
                ' Undo for type "W": the same movprb selection is read again and its Quapre
                ' amounts are subtracted from mo_quapre.
                If strTipork = "W" Then 'ordini di produzione
                    'inserisco le quantità spedite
                    strSQL = "SELECT movprb.*, (mm_quant01 - mm_nprquae01) As Quapre01, (mm_quant02 - mm_nprquae02) As Quapre02, " & _
                        "(mm_quant03 - mm_nprquae03) As Quapre03, (mm_quant04 - mm_nprquae04) As Quapre04, " & _
                        "(mm_quant05 - mm_nprquae05) As Quapre05, (mm_quant06 - mm_nprquae06) As Quapre06, " & _
                        "(mm_quant07 - mm_nprquae07) As Quapre07, (mm_quant08 - mm_nprquae08) As Quapre08, " & _
                        "(mm_quant09 - mm_nprquae09) As Quapre09, (mm_quant10 - mm_nprquae10) As Quapre10, " & _
                        "(mm_quant11 - mm_nprquae11) As Quapre11, (mm_quant12 - mm_nprquae12) As Quapre12, " & _
                        "(mm_quant13 - mm_nprquae13) As Quapre13, (mm_quant14 - mm_nprquae14) As Quapre14, " & _
                        "(mm_quant15 - mm_nprquae15) As Quapre15, (mm_quant16 - mm_nprquae16) As Quapre16, " & _
                        "(mm_quant17 - mm_nprquae17) As Quapre17, (mm_quant18 - mm_nprquae18) As Quapre18, " & _
                        "(mm_quant19 - mm_nprquae19) As Quapre19, (mm_quant20 - mm_nprquae20) As Quapre20, " & _
                        "(mm_quant21 - mm_nprquae21) As Quapre21, (mm_quant22 - mm_nprquae22) As Quapre22, " & _
                        "(mm_quant23 - mm_nprquae23) As Quapre23, (mm_quant24 - mm_nprquae24) As Quapre24 " & _
                                "FROM movprb INNER JOIN movmagtc ON " & _
                                "movprb.codditt = movmagtc.codditt AND movprb.mm_tipork = movmagtc.mm_tipork " & _
                                "AND movprb.mm_anno = movmagtc.mm_anno AND movprb.mm_serie = movmagtc.mm_serie " & _
                                "AND movprb.mm_numdoc = movmagtc.mm_numdoc AND movprb.mm_riga = movmagtc.mm_riga " & _
                              "WHERE movprb.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                              " AND movprb.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                              " AND movprb.mm_anno = " & nAnno & _
                              " AND movprb.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                              " AND movprb.mm_numdoc = " & lNumdoc & _
                              " AND movprb.mm_quant >= mm_nprquaeva AND movprb.mm_ornum > 0"
                    ' Quapre is recomputed from the current mm_quant and mm_nprquae at undo time.
                    ' If mm_nprquae01 rose from 4 to 5 after the load, 5 is subtracted instead of
                    ' the 6 that was added.
                    dtaDatiSaldo = MyBase.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                    '
                    For x = 0 To dtaDatiSaldo.Rows.Count - 1
                        ' One UPDATE per selected line, against the referenced order line.
                        strSQL = "UPDATE movordtc SET"
                        For i = 1 To 24
                            ' The minus sign is the only difference from the load statement. A
                            ' load of +6 followed by this undo, with unchanged source values,
                            ' leaves mo_quapre01 where it started.
                            strSQL = strSQL & " mo_quapre" & i.ToString("00") & " = mo_quapre" & i.ToString("00") & _
                                " - " & CLN__STD.CDblSQL(dtaDatiSaldo.Rows(x).Item("Quapre" & i.ToString("00")).ToString) & ", "
                        Next i
                        ' Separator trimmed before the key.
                        strSQL = strSQL.Substring(0, strSQL.Length - 2)
                        ' Same order-reference key as the load pass, so the undo hits the row the
                        ' load changed.
                        strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                          " AND mo_tipork = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_ortipo")) & _
                          " AND mo_anno = " & dtaDatiSaldo.Rows(x).Item("mm_oranno").ToString & _
                          " AND mo_serie = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_orserie")) & _
                          " AND mo_numord = " & dtaDatiSaldo.Rows(x).Item("mm_ornum").ToString & _
                          " AND mo_riga = " & dtaDatiSaldo.Rows(x).Item("mm_orriga").ToString
                        ' Unlike the load branch, this W pass does not clear the result table
                        ' before returning.
                        MyBase.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                        '
                    Next x
                    '
                Else 'anomalie e resi
                    'FATTURAZIONE E DDT IN PRODUZIONE
                    'prendiamo le quantità evase dai mov magazzino
                    strSQL = "SELECT movmag.*, mm_quant01 As Quaeva01, mm_quant02 As Quaeva02, mm_quant03 As Quaeva03, " & _
                        "mm_quant04 As Quaeva04, mm_quant05 As Quaeva05, mm_quant06 As Quaeva06, mm_quant07 As Quaeva07, " & _
                        "mm_quant08 As Quaeva08, mm_quant09 As Quaeva09, mm_quant10 As Quaeva10, mm_quant11 As Quaeva11, " & _
                        "mm_quant12 As Quaeva12, mm_quant13 As Quaeva13, mm_quant14 As Quaeva14, mm_quant15 As Quaeva15, " & _
                        "mm_quant16 As Quaeva16, mm_quant17 As Quaeva17, mm_quant18 As Quaeva18, mm_quant19 As Quaeva19, " & _
                        "mm_quant20 As Quaeva20, mm_quant21 As Quaeva21, mm_quant22 As Quaeva22, mm_quant23 As Quaeva23, " & _
                        "mm_quant24 As Quaeva24 " & _
                            "FROM movmag INNER JOIN movmagtc ON " & _
                            "movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork " & _
                            "AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie " & _
                            "AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga " & _
                    "WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                          " AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                          " AND movmag.mm_anno = " & nAnno & _
                          " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                          " AND movmag.mm_numdoc = " & lNumdoc & _
                          " AND movmag.mm_ornum > 0"
                    '
                    dtaDatiSaldo = MyBase.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                    '
                    For x = 0 To dtaDatiSaldo.Rows.Count - 1
                        ' Undo, first movmag pass: every line with an order reference, with no
                        ' filter on mm_salcon, has its full quantities subtracted from mo_quaeva.
                        ' Here the quantities are aliased Quaeva01 to Quaeva24.
                        strSQL = "UPDATE movordtc SET"
                        For i = 1 To 24
                            ' The Quaeva alias must match the names listed in the SELECT above, or
                            ' Item raises an error while the statement is being built.
                            strSQL = strSQL & " mo_quaeva" & i.ToString("00") & " = mo_quaeva" & i.ToString("00") & _
                                " - " & CLN__STD.CDblSQL(dtaDatiSaldo.Rows(x).Item("Quaeva" & i.ToString("00")).ToString) & ", "
                        Next i
                        ' Trailing ", " removed.
                        strSQL = strSQL.Substring(0, strSQL.Length - 2)
                        ' Order line addressed as in the load passes.
                        strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                          " AND mo_tipork = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_ortipo")) & _
                          " AND mo_anno = " & dtaDatiSaldo.Rows(x).Item("mm_oranno").ToString & _
                          " AND mo_serie = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_orserie")) & _
                          " AND mo_numord = " & dtaDatiSaldo.Rows(x).Item("mm_ornum").ToString & _
                          " AND mo_riga = " & dtaDatiSaldo.Rows(x).Item("mm_orriga").ToString
                        ' Each order line is decremented as its source row is processed.
                        MyBase.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                        '
                    Next x
                    '
                    strSQL = "SELECT movmag.*, mm_quant01 As Quaeva01, mm_quant02 As Quaeva02, mm_quant03 As Quaeva03, " & _
                                "mm_quant04 As Quaeva04, mm_quant05 As Quaeva05, mm_quant06 As Quaeva06, mm_quant07 As Quaeva07, " & _
                                "mm_quant08 As Quaeva08, mm_quant09 As Quaeva09, mm_quant10 As Quaeva10, mm_quant11 As Quaeva11, " & _
                                "mm_quant12 As Quaeva12, mm_quant13 As Quaeva13, mm_quant14 As Quaeva14, mm_quant15 As Quaeva15, " & _
                                "mm_quant16 As Quaeva16, mm_quant17 As Quaeva17, mm_quant18 As Quaeva18, mm_quant19 As Quaeva19, " & _
                                "mm_quant20 As Quaeva20, mm_quant21 As Quaeva21, mm_quant22 As Quaeva22, mm_quant23 As Quaeva23, " & _
                                "mm_quant24 As Quaeva24 " & _
                                        "FROM movmag INNER JOIN movmagtc ON " & _
                                        "movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork " & _
                                        "AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie " & _
                                        "AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga " & _
                               "WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                      " AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                                      " AND movmag.mm_anno = " & nAnno & _
                                      " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                                      " AND movmag.mm_numdoc = " & lNumdoc & _
                                      " AND movmag.mm_npnum > 0"
                    'riprendiamo gli scarichi
                    dtaDatiSaldo = MyBase.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                    '
                    For x = 0 To dtaDatiSaldo.Rows.Count - 1
                        ' Undo of the third and fourth passes in one step: every line with
                        ' mm_npnum > 0, whatever its mm_npsalcon, subtracts its quantities from
                        ' mm_nprquae of the referenced line.
                        strSQL = "UPDATE movmagtc SET"
                        For i = 1 To 24
                            ' Example: a line with mm_quant01 = 4 lowers mm_nprquae01 of the
                            ' referenced line by 4.
                            strSQL = strSQL & " mm_nprquae" & i.ToString("00") & " = mm_nprquae" & i.ToString("00") & _
                                " - " & CLN__STD.CDblSQL(dtaDatiSaldo.Rows(x).Item("Quaeva" & i.ToString("00")).ToString) & ", "
                        Next i
                        ' Separator trimmed before WHERE.
                        strSQL = strSQL.Substring(0, strSQL.Length - 2)
                        ' The referenced line is found through the np columns, with the company
                        ' taken from strDitta.
                        strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                          " AND mm_tipork = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_nptipo")) & _
                          " AND mm_anno = " & dtaDatiSaldo.Rows(x).Item("mm_npanno").ToString & _
                          " AND mm_serie = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_npserie")) & _
                          " AND mm_numdoc = " & dtaDatiSaldo.Rows(x).Item("mm_npnum").ToString & _
                          " AND mm_riga = " & dtaDatiSaldo.Rows(x).Item("mm_npriga").ToString
                        ' Runs per source row on dbConn, like every other update.
                        MyBase.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                        '
                    Next x
                    'ora devo scalare le quantità precaricate con le quantità mm_quant ripreso da movmag!!
                    strSQL = "SELECT movmag.*, mm_npqtadis01 As Quapre01, mm_npqtadis02 As Quapre02, mm_npqtadis03 As Quapre03, " & _
                             "mm_npqtadis04 As Quapre04, mm_npqtadis05 As Quapre05, mm_npqtadis06 As Quapre06, mm_npqtadis07 As Quapre07, " & _
                             "mm_npqtadis08 As Quapre08, mm_npqtadis09 As Quapre09, mm_npqtadis10 As Quapre10, mm_npqtadis11 As Quapre11, " & _
                             "mm_npqtadis12 As Quapre12, mm_npqtadis13 As Quapre13, mm_npqtadis14 As Quapre14, mm_npqtadis15 As Quapre15, " & _
                             "mm_npqtadis16 As Quapre16, mm_npqtadis17 As Quapre17, mm_npqtadis18 As Quapre18, mm_npqtadis19 As Quapre19, " & _
                             "mm_npqtadis20 As Quapre20, mm_npqtadis21 As Quapre21, mm_npqtadis22 As Quapre22, mm_npqtadis23 As Quapre23, " & _
                             "mm_npqtadis24 As Quapre24 " & _
                                     "FROM movmag INNER JOIN movmagtc ON " & _
                                     "movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork " & _
                                     "AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie " & _
                                     "AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga " & _
                          "WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                " AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                                " AND movmag.mm_anno = " & nAnno & _
                                " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                                " AND movmag.mm_numdoc = " & lNumdoc & _
                                " AND movmag.mm_ornum > 0 AND movmag.mm_npnum > 0"
                    '
                    dtaDatiSaldo = MyBase.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                    '
                    For x = 0 To dtaDatiSaldo.Rows.Count - 1
                        ' Undo of the fifth pass: mm_npqtadis is added back to mo_quapre for lines
                        ' that reference both an order line and another document line. A 3 taken
                        ' off at load returns as +3.
                        strSQL = "UPDATE movordtc SET"
                        For i = 1 To 24
                            ' The plus sign reverses the subtraction done by the fifth load pass.
                            strSQL = strSQL & " mo_quapre" & i.ToString("00") & " = mo_quapre" & i.ToString("00") & _
                                " + " & CLN__STD.CDblSQL(dtaDatiSaldo.Rows(x).Item("Quapre" & i.ToString("00")).ToString) & ", "
                        Next i
                        ' Trailing separator removed.
                        strSQL = strSQL.Substring(0, strSQL.Length - 2)
                        ' Same order-reference key as the fifth load pass.
                        strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                          " AND mo_tipork = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_ortipo")) & _
                          " AND mo_anno = " & dtaDatiSaldo.Rows(x).Item("mm_oranno").ToString & _
                          " AND mo_serie = " & CLN__STD.CStrSQL(dtaDatiSaldo.Rows(x).Item("mm_orserie")) & _
                          " AND mo_numord = " & dtaDatiSaldo.Rows(x).Item("mm_ornum").ToString & _
                          " AND mo_riga = " & dtaDatiSaldo.Rows(x).Item("mm_orriga").ToString
                        ' The final undo statement; after it control reaches Return True.
                        MyBase.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                        '
                    Next x
                    '
                End If
            End If
            ' Reached after every pass of the chosen branch has executed without an exception,
            ' including when every query returned no rows.
            Return True
        Catch ex As System.Exception
            ' GestError receives the exception, this instance, and strSQL as it stood at the
            ' failure: the query just opened, or an UPDATE that may be only partly built. Its
            ' result is rethrown as NTSException.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

End Class
