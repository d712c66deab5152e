' Query helpers for the document class that read movcla, movmag, testmag and related tables
' through OpenRecordset. Each function builds one SQL string by concatenation, quoting text with
' CStrSQL and dates with CDataSQL, and returns True when it finishes; any exception goes to
' GestErr and the function then returns False, its default value. All functions except
' CheckAcconti hand their rows back through the ByRef dttOut table. The CheckScaricoMovcla
' functions test whether a document line is already referenced by another line, and the AggMovcla
' queries return quantities and references per line, article, phase and commessa. CheckAcconti
' reads its own result and reports whether a matching down-payment residue exists.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    'Controllo se una riga è già in un secondo documento di scarico
    Public Overridable Function CheckScaricoMovcla(ByVal strDitta As String, _
                                                   ByVal strTipo As String, _
                                                   ByVal nAnno As Integer, _
                                                   ByVal strSerie As String, _
                                                   ByVal lNumdoc As Integer, _
                                                   ByVal lRiga As Integer, _
                                                   ByRef dttOut As DataTable) As Boolean

        ' The return value only reports that no exception occurred. Whether the line is referenced
        ' by another line shows in dttOut's row count after the call.
        Dim strSQL As String = ""
        Dim Row() As DataRow
        Dim i As Integer

        Try
            ' TOP 1 makes this an existence test for a movcla row that takes this line as input.
            ' The OR terms leave out the row discharged by this same line, which is also removed
            ' below. dttOut therefore ends with at most one row, or none.
            strSQL = "SELECT TOP 1 mc_outipo, mc_ouanno, mc_ouserie, mc_ounum, mc_ouriga " & _
                     "FROM movcla " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                       "AND mc_intipo = " & CStrSQL(strTipo) & " " & _
                       "AND mc_inanno = " & nAnno & " " & _
                       "AND mc_inserie = " & CStrSQL(strSerie) & " " & _
                       "AND mc_innum = " & lNumdoc & " " & _
                       "AND mc_inriga = " & lRiga & " " & _
                       "AND (mc_outipo <> " & CStrSQL(strTipo) & " " & _
                       "OR mc_ouanno <> " & nAnno & " " & _
                       "OR mc_ouserie <> " & CStrSQL(strSerie) & " " & _
                       "OR mc_ounum <> " & lNumdoc & " " & _
                       "OR mc_ouriga <> " & lRiga & ")"
            ' The table returned by OpenRecordset replaces whatever table the caller passed in
            ' dttOut.
            dttOut = Me.OpenRecordset(strSQL)

            'Cancello le righe di scarico del documento corrente
            Row = dttOut.Select("mc_outipo = " & CStrSQL(strTipo) & " and mc_ouanno = " & nAnno & " and mc_ouserie = " & CStrSQL(strSerie) & " and mc_ounum = " & lNumdoc & " and mc_ouriga = " & lRiga)
            ' Given the exclusion already in the SQL, rows matching this filter should not
            ' normally arrive, so the loop usually runs zero times.
            For i = 0 To Row.Length - 1
                Row(i).Delete()
            Next
            ' Delete only marks a row as Deleted and leaves it in Rows. AcceptChanges then removes
            ' it, so a Rows.Count read afterwards no longer counts it.
            dttOut.AcceptChanges()

            CheckScaricoMovcla = True

        Catch ex As Exception
            ' On failure the function returns False, and dttOut keeps the table from OpenRecordset
            ' if it was assigned, or otherwise what the caller passed in.
            GestErr(ex, Me)
        Finally

        End Try

    End Function

    'Controllo se una riga è già in un secondo documento di scarico
    Public Overridable Function CheckScaricoMovcla1(ByVal strDitta As String, _
                                                    ByVal strTipo As String, _
                                                    ByVal nAnno As Integer, _
                                                    ByVal strSerie As String, _
                                                    ByVal lNumdoc As Integer, _
                                                    ByVal lRiga As Integer, _
                                                    ByRef dttOut As DataTable) As Boolean

        ' Runs the same test as CheckScaricoMovcla, but on movmag. It looks for a row whose mm_cl
        ' reference fields point at the given line while its own key differs, so a row pointing at
        ' itself is never reported. TOP 1 caps dttOut at one row, and no client-side filtering
        ' follows because the SQL exclusion already does that work.
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TOP 1 mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga " & _
                     "FROM movmag " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                       "AND mm_cltipo = " & CStrSQL(strTipo) & " " & _
                       "AND mm_clanno = " & nAnno & " " & _
                       "AND mm_clserie = " & CStrSQL(strSerie) & " " & _
                       "AND mm_clnum = " & lNumdoc & " " & _
                       "AND mm_clriga = " & lRiga & " " & _
                       "AND (mm_tipork <> " & CStrSQL(strTipo) & " " & _
                       "OR mm_anno <> " & nAnno & " " & _
                       "OR mm_serie <> " & CStrSQL(strSerie) & " " & _
                       "OR mm_numdoc <> " & lNumdoc & " " & _
                       "OR mm_riga <> " & lRiga & ")"
            dttOut = Me.OpenRecordset(strSQL)

            CheckScaricoMovcla1 = True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally

        End Try

    End Function

    'Controllo se una riga è già in un secondo documento di scarico, secondo tipo di riferimento
    Public Overridable Function CheckScaricoMovcla2(ByVal strDitta As String, _
                                                    ByVal strTipo As String, _
                                                    ByVal nAnno As Integer, _
                                                    ByVal strSerie As String, _
                                                    ByVal lNumdoc As Integer, _
                                                    ByVal lRiga As Integer, _
                                                    ByRef dttOut As DataTable) As Boolean

        ' Differs from CheckScaricoMovcla1 only in matching the mm_cc reference fields instead of
        ' mm_cl. A movmag row has both sets of columns, so each of the two functions reports on
        ' one reference kind only.
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TOP 1 mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga " & _
                     "FROM movmag " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                       "AND mm_cctipo = " & CStrSQL(strTipo) & " " & _
                       "AND mm_ccanno = " & nAnno & " " & _
                       "AND mm_ccserie = " & CStrSQL(strSerie) & " " & _
                       "AND mm_ccnum = " & lNumdoc & " " & _
                       "AND mm_ccriga = " & lRiga & " " & _
                       "AND (mm_tipork <> " & CStrSQL(strTipo) & " " & _
                       "OR mm_anno <> " & nAnno & " " & _
                       "OR mm_serie <> " & CStrSQL(strSerie) & " " & _
                       "OR mm_numdoc <> " & lNumdoc & " " & _
                       "OR mm_riga <> " & lRiga & ")"
            dttOut = Me.OpenRecordset(strSQL)

            CheckScaricoMovcla2 = True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally

        End Try

    End Function

    'Aggiunta del movmagcla - Prima query
    Public Overridable Function AggMovcla1(ByVal strDitta As String, _
                                           ByVal strTipoDoc As String, _
                                           ByVal nAnno As Integer, _
                                           ByVal strSerie As String, _
                                           ByVal lNumdoc As Integer, _
                                           ByVal lRiga As Integer, _
                                           ByRef dttOut As DataTable) As Boolean

        ' Only movmagU rows in warehouses whose tabmaga1.tb_flclavo is 'C' are counted, and only
        ' when the movmagT line is in phase 0.
        Dim strSQL As String = ""

        Try
            ' movmagU rows are those whose mm_pr fields point at the movmagT line. The WHERE fixes
            ' movmagT to one line, so GROUP BY gives one row per movmagU article, and each Min
            ' over a movmagT column returns that line's single value. Example: a movmagT line of
            ' quantity 10, referenced by movmagU rows of article A with 3 and 4, yields QuantT 10,
            ' CodartU A and SommaQuantU 7.
            strSQL = "SELECT Min(movmagT.mm_quant) AS QuantT, " & _
                            "movmagU.mm_codart AS CodartU, " & _
                            "MIN(movmagU.mm_ump) AS UmpU, " & _
                            "Sum(movmagU.mm_quant) AS SommaQuantU, " & _
                            "Sum(movmagU.mm_colli) AS SommaColliU, " & _
                            "Min(movmagT.mm_codart) AS CodartT " & _
                     "FROM (movmag AS movmagU INNER JOIN movmag AS movmagT ON (movmagU.mm_prtipo = movmagT.mm_tipork)  AND (movmagU.mm_pranno = movmagT.mm_anno)  AND (movmagU.mm_prserie = movmagT.mm_serie)  AND (movmagU.mm_prnum = movmagT.mm_numdoc) AND (movmagU.mm_prriga = movmagT.mm_riga)  AND (movmagU.codditt = movmagT.codditt)) LEFT JOIN tabmaga AS tabmaga1 ON  (movmagU.mm_magaz = tabmaga1.tb_codmaga) AND (movmagU.codditt = tabmaga1.codditt) " & _
                     "WHERE movmagT.codditt = " & CStrSQL(strDitta) & " " & _
                       "AND movmagT.mm_tipork = " & CStrSQL(strTipoDoc) & " " & _
                       "AND movmagT.mm_anno = " & nAnno.ToString & " " & _
                       "AND movmagT.mm_serie = " & CStrSQL(strSerie) & " " & _
                       "AND movmagT.mm_numdoc = " & lNumdoc.ToString & " " & _
                       "AND movmagT.mm_riga = " & lRiga.ToString & " " & _
                       "AND tabmaga1.tb_flclavo = 'C' " & _
                       "AND movmagT.mm_fase = 0 " & _
                     "GROUP BY movmagT.mm_riga, movmagU.mm_codart " & _
                     " ORDER BY movmagT.mm_riga"
            dttOut = Me.OpenRecordset(strSQL)

            AggMovcla1 = True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally

        End Try
    End Function

    'Aggiunta del movmagcla - Seconda query
    Public Overridable Function AggMovcla2(ByVal strDitta As String, _
                                           ByVal strTipoT As String, _
                                           ByVal nAnno As Integer, _
                                           ByVal strSerie As String, _
                                           ByVal lNumdoc As Integer, _
                                           ByVal lRiga As Integer, _
                                           ByVal strCodartU As String, _
                                           ByRef dttOut As DataTable) As Boolean

        ' Returns one row per distinct mm_cl reference for the movmag rows whose mm_pr fields
        ' point at the given line and whose article is strCodartU, with mm_quant and mm_colli
        ' summed. Rows with mm_clnum 0 are dropped, so rows without an mm_cl reference never form
        ' a group. Example: rows of 2, 3 and 5 pointing at cl references X, X and Y give two rows,
        ' 5 for X and 5 for Y. max(mm_note) returns only one note per group.
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT sum(mm_quant) as mm_quant, sum(mm_colli) as mm_colli, mm_cltipo, mm_clanno, mm_clserie, mm_clnum, mm_clriga, max(mm_note) as mm_note " & _
                     " FROM movmag " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " " & _
                       " AND mm_prtipo = " & CStrSQL(strTipoT) & " " & _
                       "AND mm_pranno = " & nAnno & " " & _
                       "AND mm_prserie = " & CStrSQL(strSerie) & " " & _
                       "AND mm_prnum = " & lNumdoc & " " & _
                       "AND mm_prriga = " & lRiga & " " & _
                       "AND mm_codart = " & CStrSQL(strCodartU) & " " & _
                       "AND mm_clnum <> 0 " & _
                     " GROUP BY mm_cltipo, mm_clanno, mm_clserie, mm_clnum, mm_clriga "
            dttOut = Me.OpenRecordset(strSQL)

            AggMovcla2 = True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally

        End Try
    End Function

    'Aggiunta del movmagcla - Terza query
    Public Overridable Function AggMovcla3Scar(ByVal strDitta As String, _
                                               ByVal strTipo As String, _
                                               ByVal nAnno As Integer, _
                                               ByVal strSerie As String, _
                                               ByVal lNumdoc As Integer, _
                                               ByVal lNumRiga As Integer, _
                                               ByVal strClTipo As String, _
                                               ByVal nClAnno As Integer, _
                                               ByVal strClSerie As String, _
                                               ByVal lClNumdoc As Integer, _
                                               ByVal lClRiga As Integer, _
                                               ByRef dttOut As DataTable, _
                                               ByVal strTipoCurr As String, _
                                               ByVal nAnnoCurr As Integer, _
                                               ByVal strSerieCurr As String, _
                                               ByVal lNumdocCurr As Integer, _
                                               ByVal lNumRigaCurr As Integer) As Boolean

        ' Lists each movcla row, without summing, whose input side is the line given by the strCl,
        ' nCl and lCl arguments. Its output side must be a movmag row whose mm_cc reference equals
        ' the line given by strTipo, nAnno, strSerie, lNumdoc and lNumRiga. dttOut receives
        ' mc_inquant and mc_carscar row by row.
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT m.mc_inquant, m.mc_carscar " & _
                     " FROM movcla m " & _
                     "   INNER JOIN movmag mm ON (mm_tipork = mc_outipo AND " & _
                     "                             mm_anno = mc_ouanno AND " & _
                     "                             mm_serie = mc_ouserie AND " & _
                     "                             mm_numdoc = mc_ounum AND " & _
                     "                            mm_riga = mc_ouriga) " & _
                     " WHERE m.codditt = " & CStrSQL(strDitta) & " AND " & _
                     "       m.mc_intipo = " & CStrSQL(strClTipo) & " AND " & _
                     "       m.mc_inanno = " & nClAnno & "AND " & _
                     "       m.mc_inserie = " & CStrSQL(strClSerie) & " AND " & _
                     "       m.mc_innum = " & lClNumdoc & " AND " & _
                     "       m.mc_inriga = " & lClRiga & " AND " & _
                     "       mm.mm_cctipo = " & CStrSQL(strTipo) & " AND " & _
                     "       mm.mm_ccanno = " & nAnno & " AND " & _
                     "       mm.mm_ccserie = " & CStrSQL(strSerie) & " AND " & _
                       "     mm.mm_ccnum = " & lNumdoc & " AND " & _
                        "    mm.mm_ccriga = " & lNumRiga

            ' A zero lNumdocCurr means there is no current line to leave out. Otherwise, movcla
            ' rows whose output side is exactly that line are excluded, matched on all five key
            ' parts.
            If lNumdocCurr <> 0 Then
                strSQL = strSQL & " AND NOT (m.mc_outipo = " & CStrSQL(strTipoCurr) & " AND " & _
                                     " m.mc_ouanno = " & nAnnoCurr & " AND " & _
                                     " m.mc_ouserie = " & CStrSQL(strSerieCurr) & " AND " & _
                                     " m.mc_ounum = " & lNumdocCurr & " AND " & _
                                     " m.mc_ouriga = " & lNumRigaCurr & ") "
            End If

            dttOut = Me.OpenRecordset(strSQL)

            AggMovcla3Scar = True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally

        End Try
    End Function

    'Aggiunta del movmagcla - Quarta query
    Public Overridable Function AggMovcla4(ByVal strDitta As String, _
                                            ByVal strCodart As String, _
                                            ByVal nFase As Integer, _
                                            ByVal lCommeca As Integer, _
                                            ByRef dttOut As DataTable) As Boolean

        ' Sums mm_quant per phase for one article and commessa. Only movements whose warehouse has
        ' tb_flclavo 'C' or 'X' and whose causale has tb_tipcaum 'P' are counted. Only phases up
        ' to nFase that actually have movements appear, in ascending order: with nFase 3 and
        ' movements in phases 0 and 2 only, dttOut has two rows, phase 0 then phase 2.
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT Sum(movmagT.mm_quant) AS QuantT, movmagT.mm_fase " & _
                     " FROM (movmag AS movmagT INNER JOIN tabcaum ON movmagT.mm_causale = tabcaum.tb_codcaum) " & _
                       " INNER JOIN tabmaga ON movmagT.codditt = tabmaga.codditt AND movmagT.mm_magaz = tabmaga.tb_codmaga " & _
                     " WHERE movmagT.codditt = " & CStrSQL(strDitta) & "  AND movmagT.mm_codart = " & CStrSQL(strCodart) & " AND movmagT.mm_commeca = " & lCommeca & " AND (tabmaga.tb_flclavo = 'C' OR tabmaga.tb_flclavo = 'X') AND tabcaum.tb_tipcaum = 'P'  AND movmagT.mm_fase <= " & nFase & "  GROUP BY movmagT.mm_fase  ORDER BY movmagT.mm_fase "
            dttOut = Me.OpenRecordset(strSQL)

            AggMovcla4 = True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally

        End Try
    End Function

    'Aggiunta del movmagcla - Quinta query
    Public Overridable Function AggMovcla5(ByVal strDitta As String, _
                                            ByVal strTipo As String, _
                                            ByVal nAnno As Integer, _
                                            ByVal strSerie As String, _
                                            ByVal lNumdoc As Integer, _
                                            ByVal strCodart As String, _
                                            ByVal nFase As Integer, _
                                            ByVal lCommeca As Integer, _
                                            ByVal bNew As Boolean, _
                                            ByRef dttOut As DataTable) As Boolean

        ' Returns one row whose QtaGiaResa is the total of the tb_tipcaum 'E' movements for the
        ' article, phase and commessa in 'C' or 'X' warehouses. An aggregate without GROUP BY
        ' always yields that single row, with a NULL sum when nothing matches, so whoever reads
        ' QtaGiaResa has to allow for NULL.
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT Sum(mm_quant) AS QtaGiaResa " & _
                     "FROM (movmag INNER JOIN tabmaga ON movmag.codditt = tabmaga.codditt AND movmag.mm_magaz = tabmaga.tb_codmaga) INNER JOIN tabcaum ON movmag.mm_causale = tabcaum.tb_codcaum " & _
                     "WHERE movmag.codditt = " & CStrSQL(strDitta) & " AND (tabmaga.tb_flclavo = 'C' OR tabmaga.tb_flclavo = 'X') AND tabcaum.tb_tipcaum = 'E' AND movmag.mm_codart = " & CStrSQL(strCodart) & " AND movmag.mm_fase = " & nFase & " AND movmag.mm_commeca = " & lCommeca & " "
            ' When bNew is False, every row of the given document is left out, whatever its line
            ' number, because the filter matches only type, year, series and number.
            If bNew = False Then
                strSQL = strSQL & "AND NOT (mm_tipork = " & CStrSQL(strTipo) & " AND mm_anno = " & nAnno & " AND mm_serie = " & CStrSQL(strSerie) & " AND mm_numdoc = " & lNumdoc & ") "
            End If
            dttOut = Me.OpenRecordset(strSQL)

            AggMovcla5 = True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally

        End Try
    End Function

    'Aggiunta del movmagcla - Sesta query
    Public Overridable Function AggMovcla6(ByVal strDitta As String, _
                                           ByVal strCodart As String, _
                                            ByVal nFase As Integer, _
                                           ByVal lCommeca As Integer, _
                                           ByRef dttOut As DataTable) As Boolean
        '19465
        Dim strSQL As String = ""

        ' Starts from movmagT rows of the article, commessa and phase nFase that have a 'P'
        ' causale in a 'C' or 'X' warehouse. It then sums, per article, the phase-0 movmagU rows
        ' whose mm_pr fields point at those rows and whose own warehouse is also 'C' or 'X'.
        ' tabmaga and tabmaga1 are the same table joined once for each side. Example: movmagU rows
        ' of article B with 2 and 3, pointing at either of two matching movmagT lines, give one
        ' row, B with QuantU 5.
        Try
            strSQL = "SELECT movmagU.mm_codart, Sum(movmagU.mm_quant) AS QuantU " & _
                     "FROM (((movmag AS movmagU INNER JOIN movmag AS movmagT ON (movmagU.codditt = movmagT.codditt) AND (movmagU.mm_prtipo = movmagT.mm_tipork)  AND (movmagU.mm_pranno = movmagT.mm_anno)  AND (movmagU.mm_prserie = movmagT.mm_serie)  AND (movmagU.mm_prnum = movmagT.mm_numdoc) AND (movmagU.mm_prriga = movmagT.mm_riga)) INNER JOIN tabmaga AS tabmaga1 ON movmagU.codditt = tabmaga1.codditt AND movmagU.mm_magaz = tabmaga1.tb_codmaga) INNER JOIN tabcaum ON movmagT.mm_causale = tabcaum.tb_codcaum) INNER JOIN tabmaga ON movmagT.codditt = tabmaga.codditt AND movmagT.mm_magaz = tabmaga.tb_codmaga " & _
                     "WHERE movmagT.codditt = " & CStrSQL(strDitta) & " AND movmagT.mm_codart = " & CStrSQL(strCodart) & " AND movmagT.mm_commeca = " & lCommeca.ToString & " AND (tabmaga.tb_flclavo = 'C' OR tabmaga.tb_flclavo = 'X') AND tabcaum.tb_tipcaum = 'P'  AND (tabmaga1.tb_flclavo = 'C' OR tabmaga1.tb_flclavo = 'X') AND movmagT.mm_fase = " & nFase.ToString & " AND movmagU.mm_fase = 0 GROUP BY movmagU.mm_codart ORDER BY movmagU.mm_codart "
            dttOut = Me.OpenRecordset(strSQL)

            AggMovcla6 = True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally

        End Try
    End Function

    'Aggiunta del movmagcla - Settima query
    Public Overridable Function AggMovcla7(ByVal strDitta As String, _
                                            ByVal strTipo As String, _
                                            ByVal nAnno As Integer, _
                                            ByVal strSerie As String, _
                                            ByVal lNumdoc As Integer, _
                                            ByVal strCodart As String, _
                                            ByVal lCommeca As Integer, _
                                            ByVal strDatdoc As String, _
                                            ByVal bAggMovClaFasiPerCommessa As Boolean, _
                                            ByVal bNew As Boolean, _
                                            ByRef dttOut As DataTable, Optional bAggMovClaFasiFiltroCliente As Boolean = False, Optional ByVal lConto As Integer = 0) As Boolean

        Dim strSQL As String = ""

        Try
            ' Returns one row per movcla input line, holding QuantCar, the sum of mc_inquant times
            ' mc_carscar, for the article. Only rows whose input document header is dated on or
            ' before strDatdoc are counted. With rows of 10 × 1 and 4 × -1 on the same input line,
            ' QuantCar is 6.
            strSQL = "SELECT mc_intipo, mc_inanno, mc_inserie, mc_innum, mc_inriga, " & _
                     " Sum(mc_inquant * mc_carscar) AS QuantCar "
            ' With bAggMovClaFasiPerCommessa, the join also passes through the movmag row of the
            ' input line, which brings in mm_commeca for the commessa filter and the ordering.
            ' Otherwise movcla joins testmag directly, and lCommeca is not used at all.
            If bAggMovClaFasiPerCommessa = True Then
                strSQL = strSQL & "FROM testmag INNER JOIN (movcla INNER JOIN movmag ON (movcla.mc_inriga = movmag.mm_riga) " & _
                                " AND (movcla.mc_innum = movmag.mm_numdoc) " & _
                                " AND (movcla.mc_inserie = movmag.mm_serie) " & _
                                " AND (movcla.mc_inanno = movmag.mm_anno) " & _
                                " AND (movcla.mc_intipo = movmag.mm_tipork) " & _
                                " AND (movcla.codditt = movmag.codditt)) ON (testmag.codditt = movmag.codditt) " & _
                                " AND (testmag.tm_tipork = movmag.mm_tipork) " & _
                                " AND (testmag.tm_serie = movmag.mm_serie) " & _
                                " AND (testmag.tm_anno = movmag.mm_anno) " & _
                                " AND (testmag.tm_numdoc = movmag.mm_numdoc) "
            Else
                strSQL = strSQL & "FROM movcla INNER JOIN testmag ON (movcla.codditt = testmag.codditt) AND " & _
                                " (movcla.mc_innum = testmag.tm_numdoc) " & _
                                " AND (movcla.mc_inserie = testmag.tm_serie) " & _
                                " AND (movcla.mc_inanno = testmag.tm_anno) " & _
                                " AND (movcla.mc_intipo = testmag.tm_tipork) "
            End If

            ' The appended condition lands at the end of the last ON clause, before WHERE. Every
            ' join here is INNER, so it limits testmag headers to tm_conto equal to lConto just as
            ' a WHERE term would.
            If bAggMovClaFasiFiltroCliente Then
                strSQL = strSQL & "AND tm_conto = " & lConto & " "
            End If

            strSQL = strSQL & "WHERE movcla.codditt = " & CStrSQL(strDitta) & " " & _
                                " AND mc_incodart = " & CStrSQL(strCodart) & " " & _
                                " AND tm_datdoc <= " & CDataSQL(strDatdoc) & " "

            ' When bNew is False, movcla rows whose output side belongs to the given document, on
            ' any of its lines, are not summed.
            If bNew = False Then
                strSQL = strSQL & "AND NOT (mc_outipo = " & CStrSQL(strTipo) & " AND mc_ouanno = " & nAnno & " AND mc_ouserie = " & CStrSQL(strSerie) & " AND mc_ounum = " & lNumdoc & ") "
            End If
            If bAggMovClaFasiPerCommessa = True Then
                ' Lines of commessa lCommeca and lines with commessa 0 are both kept.
                strSQL = strSQL & "AND (mm_commeca = " & lCommeca.ToString & " OR mm_commeca = 0) "
            End If
            strSQL = strSQL & "GROUP BY mc_intipo, mc_inanno, mc_inserie, mc_innum, mc_inriga "
            ' Groups whose total is 0.0001 or less are dropped, so lines that sum to zero, go
            ' negative or leave only a tiny rounding residue do not appear.
            strSQL = strSQL & "HAVING Sum(mc_inquant * mc_carscar) > 0.0001 "
            ' Min() lets columns outside GROUP BY drive the order. With a positive lCommeca, DESC
            ' on Min(mm_commeca) puts that commessa's lines before the commessa-0 ones. Within
            ' each, the oldest header date comes first, with the full key as tie-breaker, so the
            ' sequence is deterministic.
            If bAggMovClaFasiPerCommessa Then
                strSQL = strSQL & "ORDER BY Min(mm_commeca) DESC, Min(testmag.tm_datdoc), mc_intipo, mc_inanno, mc_inserie, mc_innum, mc_inriga "
            Else
                strSQL = strSQL & "ORDER BY Min(testmag.tm_datdoc), mc_intipo, mc_inanno, mc_inserie, mc_innum, mc_inriga "
            End If
            dttOut = Me.OpenRecordset(strSQL)

            AggMovcla7 = True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally

        End Try
    End Function

    'A parte il problema di come calcolare l'importo dell'anticipo, ci sono problemi nel caso ci fossero + aliquote nel documento (tipico delle fatture di gen.). A seconda dell'usrCtlRifiniture.AliqAcconto o scorporata, l'aliquota deve essere forzata o meno in fase di agg. righe acconto. 
    ''' <summary>Controlla se ci sono acconti da fatturare.
    ''' Quello che può causare difformità di calcolo è https://www.ilsole24ore.com/art/2021/03/01/iva-effetto-trascinamento-acconti-e-saldo-superamento-plafond-nella-dichiarazione/
    ''' </summary>
    Public Overridable Function CheckAcconti(ByVal strDitta As String,
                                             ByVal bDocemesso As Boolean, ByVal lConto As Integer, ByVal bScorp As Boolean, ByVal nValuta As Integer, ByVal lCommeca As Integer, ByVal strDatdoc As String, ByVal strDropShipping_Acconti As String, ByVal lContfatt As Integer) As Boolean
        ' Returns True as soon as one group has a positive residue in the chosen currency and a
        ' VAT code equal to one of the document's four down-payment codes whose tm_salacceva flag
        ' is not 'S'. With no such group, or after an exception handled by GestErr, it returns
        ' False.
        Dim strsql As String = ""
        Dim bAcc As Boolean = False
        Try
            ' Prende in considerazione scorp. PER ALIQUOTA, QUINDI CARICA LE ALIQUOTE PER POTER DISCRIMINARE LE RIGHE DOCUMENTO IN BASE AL RESIDUO D'ACC: SE IVATEMPO O MISTA AD IVA AZIENDA I VALORI SONO DIVERSI PER ALIQUOTA DI CONSEGNA-RIFERIMENTO - DA VERIFICARE EFFETTO SU IVATEMPO!
            If Me.GetSettingBusDitt(strDitta, "Bsveboll", "Opzioni", ".", "SelAccontiCommeca", "0", " ", "0") Then
                bAcc = True
            End If

            ' MA IL VALORE DEL RESIDUO E' SULLA RISCOSSIONE: IN PRESENZA DI PIU' ALIQUOTE DI ACCONTO I VALORI DI RESID. DELLE RIGHE CARICATE NELLA RISCOSSIONE PER LA STESSA ALIQUOTA SONO = AL TOTALE ACCONTI DELL'ALIQUOTA VS TOT RIGHE ACCONTO PER L'ALIQUOTA; PER QUESTO PER OGNI RIGA DOC. DI TIPO BF, ALIQ. RIGA=ALIQ. DA CUI SCONTARE LE RIGHE DI ACC., PRENDE IL TOT. RES. ACC MAX PER ALIQ. RIGA ('STAI SUMMANDO TOT RES ACC. TANTE VOLTE QUANTI SONO I REC. CON RES. DI QUELLA ALIQUOTA) SIA PER LA VALUTA INTERNA CHE PER QUELLA ESTERNA: NON SOLO, BISOGNA VERIFICARE CHE CI SIANO RECORD RESID CON LA STESSA ALIQUOTA DI RIGA DOCUMENTO PER SOMMARE IL RES.
            Dim strCampoResid As String = "sum(mm_valore) " & vbCrLf & _
                                          "- Case When mm_codiva = max(tm_accodiva) Then max(tm_totacceva) Else 0 End " & vbCrLf & _
                                          "- Case When mm_codiva = max(tm_accodiva2) Then max(tm_totacceva2) Else 0 End " & vbCrLf & _
                                          "- Case When mm_codiva = max(tm_accodiva3) Then max(tm_totacceva3) Else 0 End " & vbCrLf & _
                                          "- Case When mm_codiva = max(tm_accodiva4) Then max(tm_totacceva4) Else 0 End "
            Dim strCampoResidv As String = " sum(mm_valorev)" & vbCrLf & _
                                           "- CASE WHEN mm_codiva = max(tm_accodiva) Then max(tm_totaccevav) Else 0 End" & vbCrLf & _
                                           "- Case When mm_codiva = max(tm_accodiva2) Then max(tm_totaccevav2) Else 0 End" & vbCrLf & _
                                           "- Case When mm_codiva = max(tm_accodiva3) Then max(tm_totaccevav3) Else 0 End" & vbCrLf & _
                                           "- Case When mm_codiva = max(tm_accodiva4) Then max(tm_totaccevav4) Else 0 End "
            ' Resid is the group's line total for one VAT code minus the down payment already
            ' taken for that code. Each CASE subtracts a header total only when mm_codiva equals
            ' that slot's code. The document is fixed within a group, so max() reads each header
            ' value once instead of adding it once per line. For example, lines of 600 and 400 at
            ' code 5, with tm_accodiva = 5 and tm_totacceva = 300, give Resid = 1000 - 300 = 700.
            ' A code that matches no slot keeps its full sum. Every qualifying group is returned,
            ' and the loop below stops at the first one that passes.
            strsql = "SELECT " & String.Format("{0} as Resid, {1} As Residv, ", strCampoResid, strCampoResidv) & _
                           "mm_codiva, " & _
                            " max(tm_accodiva) as tm_accodiva, max(tm_accodiva2) as tm_accodiva2, max(tm_accodiva3) as tm_accodiva3, max(tm_accodiva4) as tm_accodiva4, " & _
                           " max(tm_salacceva) as tm_salacceva, max(tm_salacceva2) as tm_salacceva2, max(tm_salacceva3) as tm_salacceva3, max(tm_salacceva4) as tm_salacceva4, " & _
                           " tm_tipork, tm_anno, tm_serie, tm_numdoc " & _
                           " FROM " & strJoinTestmagMovmag & " INNER JOIN tabtpbf On testmag.codditt = tabtpbf.codditt And testmag.tm_tipobf = tabtpbf.tb_codtpbf " & _
                           "WHERE testmag.codditt = " & CStrSQL(strDitta) & " AND tb_flacconto = 'S' "


            ' GetWhereHltmAcconti builds the rest of the filter from the call's parameters, with
            ' bScorp turned into the text "S" or "N". Its result is joined with AND, so it has to
            ' be a complete boolean condition.
            Dim strWHEREHLTM As String = GetWhereHltmAcconti(strDitta, bDocemesso, nValuta, lConto, If(bScorp = True, "S", "N"), lCommeca, strDatdoc, lContfatt, Nothing)
            strsql = strsql & " AND " & strWHEREHLTM

            '17/03/2015 - modificato strDropShipping_Acconti
            If strDropShipping_Acconti <> "" Then
                strsql = strsql & strDropShipping_Acconti
            End If

            ' The HAVING repeats the residue expression rather than its alias. It uses the
            ' internal-currency form when nValuta is 0 and the foreign-currency form otherwise,
            ' matching the column the loop reads.
            strsql = strsql & " GROUP BY mm_codiva, " & _
                                       "tm_tipork, tm_anno, tm_serie, tm_numdoc" & _
                              String.Format(" HAVING {0} > 0", If(nValuta = 0, strCampoResid, strCampoResidv))

            Dim bFound As Boolean = False
            ' Using disposes the DataTable when the loop ends normally and also when it leaves
            ' early through Exit For.
            Using rec As DataTable = OpenRecordset(strsql)
                For Each r As DataRow In rec.Rows
                    Dim nAliqiva As Integer = NTSCInt(r("mm_codiva"))
                    Dim curResid As Decimal = NTSCDec(If(nValuta = 0, r("Resid"), r("Residv")))
                    ' The HAVING already keeps only positive residues in the chosen currency, so
                    ' this check repeats that rule on the value converted by NTSCDec.
                    If curResid > 0 Then
                        ' Slots are tried in order from 1 to 4, and a slot counts only when its
                        ' code equals the line's and its tm_salacceva is not "S". With mm_codiva
                        ' 5, slot 1 at 5 flagged "S" and slot 2 at 5 flagged "N", the first branch
                        ' fails and the second sets bFound. A group whose code matches no slot is
                        ' skipped even when its residue is positive.
                        If nAliqiva = NTSCInt(r("tm_accodiva")) AndAlso NTSCStr(r("tm_salacceva")) <> "S" Then
                            bFound = True : Exit For
                        ElseIf nAliqiva = NTSCInt(r("tm_accodiva2")) AndAlso NTSCStr(r("tm_salacceva2")) <> "S" Then
                            bFound = True : Exit For
                        ElseIf nAliqiva = NTSCInt(r("tm_accodiva3")) AndAlso NTSCStr(r("tm_salacceva3")) <> "S" Then
                            bFound = True : Exit For
                        ElseIf nAliqiva = NTSCInt(r("tm_accodiva4")) AndAlso NTSCStr(r("tm_salacceva4")) <> "S" Then
                            bFound = True : Exit For
                        End If
                    End If
                Next
            End Using

            ' bFound stays False when rec has no rows or when no row passes the slot tests.
            CheckAcconti = bFound
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
        End Try
    End Function

End Class
