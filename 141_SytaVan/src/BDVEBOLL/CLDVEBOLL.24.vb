' Data-access methods that build SQL text against the document and warehouse tables, always
' filtered on codditt, and run it through OpenRecordset or Execute. Results come back in ByRef
' DataTables, while the Boolean result mostly reports whether the work finished. In every method a
' caught exception goes to GestErr and leaves the result False. Two methods batch an in-memory
' DataTable into OR-joined key conditions to compare stored update timestamps with the database.
' The others test for linked rows, read order or document rows with their lookups, or copy rows
' into motrans.
Imports System.Data.Common

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

#Region " SP NET 6 "

    ''' <summary>
    ''' Returns False only when an eligible row's xxo_npultagg differs from the fetched movprb
    ''' mm_ultagg by more than 3 seconds. Rows with an empty or 1/1/1900 timestamp are ignored, and
    ''' so are rows missing from movprb. dttOut is cleared before returning True, so callers get
    ''' only the Boolean.
    ''' </summary>
    Public Overridable Function GetTimeStampTestmagNotePrel(ByVal strDitta As String, ByVal dttEc As DataTable, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim strSelect As String = ""
        Dim strWhere As String = ""
        Dim dtr() As DataRow = Nothing
        Dim dtr1() As DataRow = Nothing
        Dim i As Integer = 0
        Dim strOr As New Text.StringBuilder
        Dim nOffSet As Integer = 0
        Dim bWhereComposta As Boolean = False
        Try
            ' ec_npnum > 0 marks rows that point at a movprb line. With none, there is nothing to
            ' compare, so the result is True.
            dtr = dttEc.Select("ec_npnum > 0")
            If dtr.Length = 0 Then
                GetTimeStampTestmagNotePrel = True
                Exit Function
            End If
            strSelect = "SELECT mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_ultagg " &
                        " FROM movprb WHERE codditt = " & CStrSQL(strDitta)
            ' Each pass builds one batch, queries it and checks it. Batches are bounded by the
            ' loop index reaching 50 or the last row, with nOffSet marking where the batch starts
            ' in dtr.
            While 0 = 0
                bWhereComposta = False
                For i = 0 To dtr.Length - 1
                    If i + nOffSet >= dtr.Length Then
                        Exit For
                    End If
                    If NTSCStr(dtr(i + nOffSet)("xxo_npultagg")).Trim <> "" And
                       NTSCDate(dtr(i + nOffSet)("xxo_npultagg")) <> #1/1/1900# Then
                        ' Each condition ends in " Or ", which is 4 characters. The Substring(0,
                        ' Length - 4) below strips the last one before the list is wrapped in
                        ' parentheses.
                        strOr.Append(vbCrLf &
                                     "(mm_tipork = " & CStrSQL(dtr(i + nOffSet)("ec_nptipo")) &
                                     " And mm_anno = " & dtr(i + nOffSet)("ec_npanno").ToString &
                                     " And mm_serie = " & CStrSQL(dtr(i + nOffSet)("ec_npserie")) &
                                     " And mm_numdoc = " & dtr(i + nOffSet)("ec_npnum").ToString &
                                     " And mm_riga = " & dtr(i + nOffSet)("ec_npriga").ToString & ") Or ")
                        ' A batch closes only when row 50 of the batch or the final row is itself
                        ' eligible. Otherwise the loop runs on and the batch may grow past 51
                        ' conditions.
                        If i = 50 Or i + nOffSet = dtr.Length - 1 Then
                            strWhere = strSelect & " And (" & strOr.ToString.Substring(0, strOr.Length - 4) & ")"
                            strOr = New Text.StringBuilder
                            bWhereComposta = True
                            Exit For
                        End If
                    End If
                Next i
                ' The loop ended without closing a batch. If no condition was gathered, nothing
                ' needs checking. Otherwise the gathered conditions are sent as they are.
                If Not bWhereComposta Then
                    If strOr.Length = 0 Then
                        GetTimeStampTestmagNotePrel = True
                        Exit Function
                    End If
                    strWhere = strSelect & " And (" & strOr.ToString.Substring(0, strOr.Length - 4) & ")"
                End If
                dttOut.Clear()
                dttOut = Me.OpenRecordset(strWhere)
                For i = 0 To dtr.Length - 1
                    If i + nOffSet >= dtr.Length Then
                        GetTimeStampTestmagNotePrel = True
                        Exit Function
                    End If
                    If NTSCStr(dtr(i + nOffSet)("xxo_npultagg")).Trim <> "" And
                       NTSCDate(dtr(i + nOffSet)("xxo_npultagg")) <> #1/1/1900# Then
                        dtr1 = dttOut.Select("mm_tipork = " & CStrSQL(dtr(i + nOffSet)("ec_nptipo")) &
                                             " And mm_anno = " & dtr(i + nOffSet)("ec_npanno").ToString &
                                             " And mm_serie = " & CStrSQL(dtr(i + nOffSet)("ec_npserie")) &
                                             " And mm_numdoc = " & dtr(i + nOffSet)("ec_npnum").ToString &
                                             " And mm_riga = " & dtr(i + nOffSet)("ec_npriga").ToString)
                        If dtr1.Length > 0 Then
                            ' The tolerance is 3 seconds either way. For example, a saved 10:00:00
                            ' against 10:00:04 in the table gives 4 and returns False, while
                            ' 10:00:03 passes.
                            If Math.Abs(NTSCDate(dtr(i + nOffSet)("xxo_npultagg")).Subtract(NTSCDate(dtr1(0)("mm_ultagg"))).TotalSeconds) > 3 Then
                                GetTimeStampTestmagNotePrel = False
                                Exit Function
                            End If
                        End If
                        If i + nOffSet = dtr.Length - 1 Then
                            Exit While
                        End If
                        ' The next pass starts at this index. With 120 eligible rows, the passes
                        ' cover rows 0–50, then 50–100, then 100–119, and the last one exits
                        ' through the final-row test.
                        If i = 50 Then
                            If i + nOffSet < dtr.Length - 1 Then
                                nOffSet += i
                                Continue While
                            End If
                        End If
                    End If
                Next i
                Exit While
            End While
            dttOut.Clear()
            GetTimeStampTestmagNotePrel = True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Looks for any testmag header whose tm_ultagg differs by more than 3 seconds from the row's
    ''' xxo_orultagg. The comparison is done in SQL, and TOP 1 stops at the first mismatch. It
    ''' returns True whenever no exception escapes, so callers must read dttOut's row count: a row
    ''' there means a mismatch. When no row qualifies, dttOut is left unchanged.
    ''' </summary>
    Public Overridable Function GetTimeStampTestmagRicFisc(ByVal strDitta As String, ByVal dttEc As DataTable, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim strSelect As String = ""
        Dim strWhere As String = ""
        Dim dtr() As DataRow = Nothing
        Dim i As Integer = 0
        Dim strOr As New Text.StringBuilder
        Dim nCont As Integer = 0
        Dim strData As String = ""
        Dim nRetry As Integer = 0
        Try
            dtr = dttEc.Select("ec_prnum > 0")
            If dtr.Length = 0 Then
                GetTimeStampTestmagRicFisc = True
                Exit Function
            End If
            strSelect = "SELECT Top 1 tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_ultagg " &
                        " FROM testmag WHERE codditt = " & CStrSQL(strDitta)
            For i = 0 To dtr.Length - 1
                If Not (NTSCStr(dtr(i)("xxo_orultagg")).Trim = "") Then
                    nCont += 1
                    ' DATEDIFF in seconds returns an int, so a span of many decades would overflow
                    ' it. Dates before 2000 are replaced with 01/01/2000 to keep the difference
                    ' small.
                    If NTSCDate(dtr(i)("xxo_orultagg")).Year < 2000 Then
                        strData = CDataOraSQL(NTSCDate(IntSetDate("01/01/2000")))
                    Else
                        strData = CDataOraSQL(NTSCDate(dtr(i)("xxo_orultagg")))
                    End If
                    strOr.Append(vbCrLf & "(tm_tipork = " & CStrSQL(dtr(i)("ec_prtipo")) &
                                 " And tm_anno = " & dtr(i)("ec_pranno").ToString &
                                 " And tm_serie = " & CStrSQL(dtr(i)("ec_prserie")) &
                                 " And tm_numdoc = " & dtr(i)("ec_prnum").ToString &
                                 " And abs(DATEDIFF ( s, tm_ultagg, " & strData & ")) > 3) Or ")
                    strData = ""
                    ' Every 500 conditions the batch is queried at once. A hit ends the search
                    ' with that row in dttOut. Otherwise the builder and counter restart for the
                    ' next 500.
                    If nCont = 500 Then
                        strData = strOr.ToString.Substring(0, strOr.Length - 4)
                        strWhere = strSelect & " And (" & strData & ")"
                        dttOut = Me.OpenRecordset(strWhere)
                        If dttOut.Rows.Count > 0 Then
                            GetTimeStampTestmagRicFisc = True
                            Exit Function
                        End If
                        nCont = 0
                        strOr = New Text.StringBuilder
                        strData = ""
                    End If
                End If
            Next i
            If strOr.Length = 0 Then
                GetTimeStampTestmagRicFisc = True
                Exit Function
            End If
            strData = strOr.ToString.Substring(0, strOr.Length - 4)
            strWhere = strSelect & " And (" & strData & ")"
            ' The last batch is retried up to 3 times, 100 ms apart, only when the error text
            ' reports a DATEDIFF overflow. Any other error, or a fourth failure, is rethrown to
            ' the outer Catch, which makes the result False.
            While 0 = 0
                Try
                    dttOut = Me.OpenRecordset(strWhere)
                    Exit While
                Catch ex As Exception
                    If ex.Message.ToLower.Contains("datediff function resulted in an overflow") Then
                        If nRetry < 3 Then
                            nRetry += 1
                            System.Threading.Thread.Sleep(100)
                        Else
                            Throw ex
                        End If
                    Else
                        Throw ex
                    End If
                End Try
            End While
            GetTimeStampTestmagRicFisc = True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Runs up to three TOP 1 lookups and leaves the answers in the ByRef tables, so any row found
    ''' means another line still references this document. The first finds movcla rows whose mc_in*
    ''' keys name the document but whose mc_ou* keys point elsewhere. The second finds movmag rows
    ''' linked through mm_cl*. The third, for type "T" only, finds movmag rows linked through
    ''' mm_cc*. When lRiga is 0 or less, the row filters are dropped and the whole document is
    ''' checked.
    ''' </summary>
    Public Overridable Function CheckCancelDocRiga_Ctolavoro(ByVal strDitta As String, ByVal strTipo As String,
                                                    ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer,
                                                    ByVal lRiga As Integer, ByRef dttMcla As DataTable, ByRef dttOut As DataTable, ByRef dttOutT As DataTable) As Boolean
        Dim strSQL As String

        Try
            strSQL = "SELECT TOP 1 mc_outipo, mc_ouanno, mc_ouserie, mc_ounum, mc_ouriga" &
                     " FROM movcla" &
                     " WHERE codditt = " & CStrSQL(strDitta) &
                     " And mc_intipo = " & CStrSQL(strTipo) &
                     " And mc_inanno = " & nAnno &
                     " And mc_inserie = " & CStrSQL(strSerie) &
                     " And mc_innum = " & lNumdoc &
                     IIf(lRiga > 0, " And mc_inriga = " & lRiga, "").ToString &
                     " And (mc_outipo <> " & CStrSQL(strTipo) &
                     " Or mc_ouanno <> " & nAnno &
                     " Or mc_ouserie <> " & CStrSQL(strSerie) &
                     " Or mc_ounum <> " & lNumdoc &
                     IIf(lRiga > 0, " Or mc_ouriga <> " & lRiga, "").ToString &
                     ")"
            dttMcla = Me.OpenRecordset(strSQL)

            strSQL = "SELECT TOP 1 mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga" &
                     " FROM movmag" &
                     " WHERE codditt = " & CStrSQL(strDitta) &
                     " And mm_cltipo = " & CStrSQL(strTipo) &
                     " And mm_clanno = " & nAnno &
                     " And mm_clserie = " & CStrSQL(strSerie) &
                     " And mm_clnum = " & lNumdoc &
                     IIf(lRiga > 0, " And mm_clriga = " & lRiga, "").ToString &
                     " And (mm_tipork <> " & CStrSQL(strTipo) &
                     " Or mm_anno <> " & nAnno &
                     " Or mm_serie <> " & CStrSQL(strSerie) &
                     " Or mm_numdoc <> " & lNumdoc &
                     IIf(lRiga > 0, " Or mm_riga <> " & lRiga, "").ToString &
                     ")"
            dttOut = Me.OpenRecordset(strSQL)

            ' dttOutT is assigned only for type "T". For any other type it keeps whatever the
            ' caller passed in.
            If strTipo = "T" Then
                strSQL = "SELECT TOP 1 mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga" &
                         " FROM movmag" &
                         " WHERE codditt = " & CStrSQL(strDitta) &
                         " And mm_cctipo = " & CStrSQL(strTipo) &
                         " And mm_ccanno = " & nAnno &
                         " And mm_ccserie = " & CStrSQL(strSerie) &
                         " And mm_ccnum = " & lNumdoc &
                         IIf(lRiga > 0, " And mm_ccriga = " & lRiga, "").ToString &
                         " And (mm_tipork <> " & CStrSQL(strTipo) &
                         " Or mm_anno <> " & nAnno &
                         " Or mm_serie <> " & CStrSQL(strSerie) &
                         " Or mm_numdoc <> " & lNumdoc &
                         IIf(lRiga > 0, " Or mm_riga <> " & lRiga, "").ToString &
                         ")"
                dttOutT = Me.OpenRecordset(strSQL)
            End If

            CheckCancelDocRiga_Ctolavoro = True

        Catch ex As Exception

            GestErr(ex, Me)

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns in dttOut at most one movprb row tied to the given order line whose evasion flag is
    ''' 'C'. Order types M, L and T are tested on mm_inarflevas, and every other type on
    ''' mm_nprflevas.
    ''' </summary>
    Public Overridable Function BloccaEvasione(ByVal strDitta As String, ByVal strOrtipo As String,
                                       ByVal nOranno As Integer, ByVal strOrserie As String,
                                       ByVal lOrnum As Integer, ByVal lOrriga As Integer,
                                       ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String

        Try
            strSQL = "SELECT TOP 1 mm_anno, mm_serie, mm_numdoc, mm_riga FROM movprb WHERE" &
                     " codditt = " & CStrSQL(strDitta) & " AND" &
                     " mm_ortipo = " & CStrSQL(strOrtipo) & " AND" &
                     " mm_oranno = " & nOranno & " AND" &
                     " mm_orserie = " & CStrSQL(strOrserie) & " AND" &
                     " mm_ornum = " & lOrnum & " AND" &
                     " mm_orriga = " & lOrriga & " AND" &
                     " " & IIf(strOrtipo <> "M" And strOrtipo <> "L" And strOrtipo <> "T", "mm_nprflevas", "mm_inarflevas").ToString & " = 'C'"

            dttOut = Me.OpenRecordset(strSQL)

            BloccaEvasione = True

        Catch ex As Exception
            GestErr(ex, Me)
            BloccaEvasione = False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Same test as BloccaEvasione, but the movprb order type is fixed to 'Y'. strOrtipo only picks
    ''' the flag column. The line filter is on movmag.mm_rigaor, so the match goes through the
    ''' movmag row the order points to. The inner join to movmag_1 also requires that row's own
    ''' origin line to exist.
    ''' </summary>
    Public Overridable Function BloccaEvasioneY(ByVal strDitta As String, ByVal strOrtipo As String,
                                           ByVal nOranno As Integer, ByVal strOrserie As String,
                                           ByVal lOrnum As Integer, ByVal lOrriga As Integer,
                                           ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String

        Try
            strSQL = "SELECT TOP 1 movprb.mm_anno, movprb.mm_serie, movprb.mm_numdoc FROM movprb " &
                "INNER JOIN movmag ON movprb.codditt = movmag.codditt AND movprb.mm_ortipo = movmag.mm_tipork AND movprb.mm_oranno = movmag.mm_anno AND movprb.mm_orserie = movmag.mm_serie AND movprb.mm_ornum = movmag.mm_numdoc AND movprb.mm_orriga = movmag.mm_riga " &
                "INNER JOIN movmag As movmag_1 ON movmag.codditt = movmag_1.codditt AND movmag.mm_tiporkor = movmag_1.mm_tipork AND movmag.mm_annoor = movmag_1.mm_anno AND movmag.mm_serieor = movmag_1.mm_serie AND movmag.mm_numdocor = movmag_1.mm_numdoc AND movmag.mm_rigaor = movmag_1.mm_riga " &
                "WHERE movprb.codditt = " & CStrSQL(strDitta) & " AND" &
                " movmag.mm_rigaor = " & lOrriga & " AND" &
                " movprb.mm_ortipo = 'Y' AND" &
                " movprb.mm_oranno = " & nOranno & " AND" &
                " movprb.mm_orserie = " & CStrSQL(strOrserie) & " AND" &
                " movprb.mm_ornum = " & lOrnum & " AND" &
                " movprb." & IIf(strOrtipo <> "M" And strOrtipo <> "L" And strOrtipo <> "T", "mm_nprflevas", "mm_inarflevas").ToString & " = 'C'"
            dttOut = Me.OpenRecordset(strSQL)
            BloccaEvasioneY = True
        Catch ex As Exception
            GestErr(ex, Me)
            BloccaEvasioneY = False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Writes one motrans row per dttEc row, tagging each with instid = lIIMotrans. Rows are
    ''' inserted one Execute at a time, so rows written before a failure stay written. In the
    ''' Finally block, dttEc.AcceptChanges runs whether or not the inserts succeed.
    ''' </summary>
    Public Overridable Function ScriviMotransPerCreaNota(ByVal strDitta As String, ByVal lIIMotrans As Integer, ByVal dttEc As DataTable) As Boolean
        Dim strSql As String = ""
        Dim strinsert As String = ""
        Dim nProgr As Integer = 0
        Dim nRet As Integer = 0
        Dim dttMotranAppoggio As New DataTable

        Try
            ' A cloned copy is edited so that dttEc keeps its columns. The four ec_ document-key
            ' columns are removed from the copy and never reach the INSERT.
            dttMotranAppoggio = dttEc.Clone
            For nProgr = 0 To dttEc.Rows.Count - 1
                dttMotranAppoggio.ImportRow(dttEc.Rows(nProgr))
            Next nProgr
            dttMotranAppoggio.Columns.Remove("ec_tipork")
            dttMotranAppoggio.Columns.Remove("ec_anno")
            dttMotranAppoggio.Columns.Remove("ec_serie")
            dttMotranAppoggio.Columns.Remove("ec_numdoc")
            ' Renamed to the ec_ prefix so these two values are handled by the same prefix
            ' arguments given to the insert helpers below.
            dttMotranAppoggio.Columns("xxo_qtadaass").ColumnName = "ec_qtadaass"
            dttMotranAppoggio.Columns("xxo_flevasass").ColumnName = "ec_flevasass"
            strSql = "INSERT INTO motrans " & Me.GetQueryInsertField(dttMotranAppoggio, "mm_", "", "ec_")
            strSql = strSql.Trim.Substring(0, strSql.Trim.Length - 1) & ", instid) "

            For nProgr = 0 To dttMotranAppoggio.Rows.Count - 1
                strinsert = Me.GetQueryInsertValue(dttMotranAppoggio, dttMotranAppoggio.Rows(nProgr), "mm_", "", "ec_")
                strinsert = strinsert.Trim.Substring(0, strinsert.Trim.Length - 1) & ", " & lIIMotrans & ")"
                nRet = Me.Execute(strSql & " VALUES " & strinsert)
            Next
            ScriviMotransPerCreaNota = True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            dttMotranAppoggio.Clear()
            dttEc.AcceptChanges()
        End Try
    End Function

    ''' <summary>
    ''' When bEstremiOrdine is True, movprb lines are read by their order reference (mm_or*).
    ''' Otherwise they are read by their own document keys, and lines from 'Y' orders are excluded.
    ''' In both modes, lines whose evasion flag is 'S' are excluded. An nRiga of 0 means every line.
    ''' When bModTco is True, the matching movmagtc rows also go to dttOutTc, and dttOut is passed
    ''' to GetMovmagU_TC, whose failure makes the result False.
    ''' </summary>
    Public Overridable Function GetMovprb(ByVal strDitta As String, ByVal bEstremiOrdine As Boolean,
                                        ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lnumdoc As Integer, ByVal nRiga As Integer,
                                        ByRef dttOut As DataTable, ByRef dttOutTc As DataTable, ByVal bModTco As Boolean) As Boolean
        Dim strSQL As String = ""

        Try
            ' xxo_tcindtaglf and xxo_tctagliaf are constant columns, 0 and a blank. They exist in
            ' dttOut with those values until something writes them.
            strSQL = "SELECT movprb.*, tm_vistato, movord.mo_ultagg, movord.mo_tctaglia, movord.mo_tcindtagl, 0 AS xxo_tcindtaglf, ' ' AS xxo_tctagliaf, ar_unmis, ar_codnomc, ar_percvst, ar_prorig, ar_pesolor, ar_pesonet, ar_codiva, ar_codivarevc, ar_gesfasi, ar_codtagl, tm_codviag " &
            " FROM tabmaga" &
            " INNER JOIN movprb ON tabmaga.codditt = movprb.codditt AND tabmaga.tb_codmaga = movprb.mm_magaz" &
            " INNER JOIN artico ON movprb.codditt = artico.codditt AND movprb.mm_codart = artico.ar_codart" &
            " INNER JOIN testprb ON movprb.codditt = testprb.codditt AND movprb.mm_tipork = testprb.tm_tipork AND" &
            " movprb.mm_anno = testprb.tm_anno AND movprb.mm_serie = testprb.tm_serie AND" &
            " movprb.mm_numdoc = testprb.tm_numdoc" &
            " LEFT JOIN tabciva ON movprb.mm_codiva = tabciva.tb_codciva" &
            " LEFT JOIN movord ON movprb.codditt = movord.codditt AND" &
            " movprb.mm_ortipo = movord.mo_tipork AND" &
            " movprb.mm_oranno = movord.mo_anno AND" &
            " movprb.mm_orserie = movord.mo_serie AND movprb.mm_ornum = movord.mo_numord AND" &
            " movprb.mm_orriga = movord.mo_riga" &
            " WHERE movprb.codditt = " & CStrSQL(strDitta)

            If bEstremiOrdine Then
                strSQL = strSQL & " AND" &
                           " mm_ortipo = " & CStrSQL(strTipork) & " AND" &
                           " mm_oranno = " & nAnno & " AND" &
                           " mm_orserie = " & CStrSQL(strSerie) & " AND" &
                           " mm_ornum = " & lnumdoc & IIf(nRiga <> 0, " AND" &
                           " mm_orriga = " & nRiga, "").ToString & " AND" &
                           " " & IIf(strTipork = "R", "mm_nprflevas", "mm_inarflevas").ToString & " <> 'S'"
            Else
                strSQL = strSQL & " AND" &
                           " mm_tipork = " & CStrSQL(strTipork) & " AND" &
                           " mm_anno = " & nAnno & " AND" &
                           " mm_serie = " & CStrSQL(strSerie) & " AND" &
                           " mm_numdoc = " & lnumdoc & IIf(nRiga <> 0, " AND" &
                           " mm_riga = " & nRiga, "").ToString & " AND ISNULL(mm_ortipo, '') <> 'Y'" & " AND" &
                           " " & IIf(strTipork = "W", "mm_nprflevas", "mm_inarflevas").ToString & " <> 'S'"
            End If
            ' Headers with tm_vistato S sort first, then N, then T, each group by document key.
            ' Any other value gives NULL from the CASE, and SQL Server puts NULLs first in
            ' ascending order.
            strSQL = strSQL &
           " ORDER BY CASE tm_vistato WHEN 'S' THEN 1 WHEN 'N' THEN 2 WHEN 'T' THEN 3 END, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga"
            dttOut = Me.OpenRecordset(strSQL)

            ' The movmagtc query repeats the same filters through the movprb join, so dttOutTc
            ' covers the same lines as dttOut.
            If bModTco Then
                strSQL = "SELECT movmagtc.* " &
                " FROM movprb" &
                " INNER JOIN movmagtc ON movprb.codditt = movmagtc.codditt " &
                " AND movprb.mm_tipork = movmagtc.mm_tipork AND movprb.mm_anno = movmagtc.mm_anno AND movprb.mm_serie = movmagtc.mm_serie AND movprb.mm_numdoc = movmagtc.mm_numdoc AND movprb.mm_riga = movmagtc.mm_riga" &
                " WHERE movprb.codditt = " & CStrSQL(strDitta)

                If bEstremiOrdine Then
                    strSQL = strSQL & " AND" &
                           " mm_ortipo = " & CStrSQL(strTipork) & " AND" &
                           " mm_oranno = " & nAnno & " AND" &
                           " mm_orserie = " & CStrSQL(strSerie) & " AND" &
                           " mm_ornum = " & lnumdoc & IIf(nRiga <> 0, " AND" &
                           " mm_orriga = " & nRiga, "").ToString & " AND" &
                           " " & IIf(strTipork = "R", "mm_nprflevas", "mm_inarflevas").ToString & " <> 'S'"
                Else
                    strSQL = strSQL & " AND" &
                           " movprb.mm_tipork = " & CStrSQL(strTipork) & " AND" &
                           " movprb.mm_anno = " & nAnno & " AND" &
                           " movprb.mm_serie = " & CStrSQL(strSerie) & " AND" &
                           " movprb.mm_numdoc = " & lnumdoc & IIf(nRiga <> 0, " AND" &
                           " movprb.mm_riga = " & nRiga, "").ToString & " AND ISNULL(movprb.mm_ortipo, '') <> 'Y'" & " AND" &
                           " " & IIf(strTipork = "W", "mm_nprflevas", "mm_inarflevas").ToString & " <> 'S'"
                End If
                dttOutTc = Me.OpenRecordset(strSQL)

                If GetMovmagU_TC(dttOut) = False Then
                    GetMovprb = False
                    Exit Function
                End If
            End If

            GetMovprb = True

        Catch ex As Exception
            GestErr(ex, Me)
            GetMovprb = False
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Forwards to the GetTestmag overload that takes one more argument, passing Nothing for it,
    ''' and returns that call's result.
    ''' </summary>
    <System.Obsolete()>
    Public Overridable Function GetTestmag(ByVal strDitta As String, ByVal strTipork As String,
                                    ByVal nAnno As Integer, ByVal strSerie As String, ByVal lnumdoc As Integer,
                                    ByRef dttOut As DataTable) As Boolean
        Try
            GetTestmag = GetTestmag(strDitta, strTipork, nAnno, strSerie, lnumdoc, dttOut, Nothing)
        Catch ex As Exception
            GestErr(ex, Me)
            GetTestmag = False
        Finally
        End Try

    End Function

#End Region
End Class
