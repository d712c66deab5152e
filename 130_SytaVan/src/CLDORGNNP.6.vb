' Read and write helpers over the TTMOPERNP, TTGEGNNP, TTDISPNET and testord tables, each filtered
' by an instid value the caller supplies. Every method builds its SQL by string concatenation,
' using CStrSQL, CDblSQL and NTSCStr to format values. It then runs the SQL through the inherited
' OpenRecordset or Execute and hands the result back through a ByRef argument. The methods share
' no state and need no call order; only the shorter GndaModifica overload calls another member. On
' success each returns True; any exception is rethrown as an NTSException built by GestError, with
' the failing SQL attached where one was built.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.SqlClient
Imports System.Reflection

Partial Public Class CLDORGNNP
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns one row with one column, expr1, for the order identified by fd_anno, fd_serie and
    ''' fd_numdoc in dtrTmp, counting only rows with mn_tcindtagl = 0. For each row the value is
    ''' mn_mmquant * mn_valore / (mn_quant - mn_quaeva), rounded to 2 places, and the rows' values
    ''' are then summed. Example: quant 10, quaeva 4, mmquant 3, valore 12 gives 3*12/6 = 6.00. A
    ''' row whose quant does not exceed quaeva adds 0, which avoids division by zero. With no
    ''' matching rows the SQL SUM yields NULL, not 0.
    ''' </summary>
    Public Overridable Function FileModificaSelect(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal lIITTMoPernp As Integer, ByRef ds As DataSet) As Boolean

        Dim sSql As String = ""

        Try

            sSql = "SELECT sum(CASE WHEN mn_quant - mn_quaeva > 0 THEN round((mn_mmquant * mn_valore / (mn_quant - mn_quaeva)),2) ELSE 0 END) as expr1 " & _
                   "from TTMOPERNP WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND TTMOPERNP.mn_anno = " & NTSCStr(dtrTmp("fd_anno")) & _
                    " AND TTMOPERNP.mn_serie = '" & NTSCStr(dtrTmp("fd_serie")) & _
                    "' AND TTMOPERNP.mn_numord = " & NTSCStr(dtrTmp("fd_numdoc")) & _
                    " AND instid = " & lIITTMoPernp & " AND mn_tcindtagl = 0"

            ds = OpenRecordset(sSql, , "TTMOPERNP")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Unlike FileModificaSelect, this groups by mn_riga, so it returns one expr1 row per order
    ''' line, limited to the mn_tcindtagl value k. It also sums each column first and only then
    ''' computes the ratio. Example: two records on one line with quant 10 and 6, quaeva 4 and 2,
    ''' mmquant 3 and 1, valore 12 and 8 give (4*20)/(16-6) = 8.00. This is not the sum of the
    ''' per-record ratios.
    ''' </summary>
    Public Overridable Function FileModificaSelectTC(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal lIITTMoPernp As Integer, ByVal k as Integer, ByRef ds As DataSet) As Boolean

        Dim sSql As String = ""

        Try

            sSql = "SELECT CASE WHEN Sum(mn_quant) - Sum(mn_quaeva) > 0 THEN round((Sum(mn_mmquant) * Sum(mn_valore) / (Sum(mn_quant) - Sum(mn_quaeva))),2) ELSE 0 END as expr1 " & _
                   "from TTMOPERNP WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND TTMOPERNP.mn_anno = " & NTSCStr(dtrTmp("fd_anno")) & _
                    " AND TTMOPERNP.mn_serie = '" & NTSCStr(dtrTmp("fd_serie")) & _
                    "' AND TTMOPERNP.mn_numord = " & NTSCStr(dtrTmp("fd_numdoc")) & _
                    " AND instid = " & lIITTMoPernp & " AND mn_tcindtagl = " & k & _
                    " GROUP BY TTMOPERNP.codditt, instid, mn_anno, mn_serie, mn_numord, mn_riga"

            ds = OpenRecordset(sSql, , "TTMOPERNP")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Writes dTotdoc into fd_totdoc of the TTGEGNNP row(s) matching the document keys in dtrTmp
    ''' and the given instid. The method returns True even when no row matches, because the number
    ''' of affected rows is not checked.
    ''' </summary>
    Public Overridable Function FileModificaUpdate(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal lIITTGeGnnp As Integer, ByVal dTotdoc As Decimal) As Boolean

        Dim sSql As String = ""

        Try

            ' fd_serie is placed between literal quotes with NTSCStr, while fd_anno and fd_numdoc
            ' are inserted unquoted as numbers.
            sSql = "UPDATE TTGEGNNP SET fd_totdoc = " & CDblSQL(dTotdoc) & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND TTGEGNNP.fd_anno = " & NTSCStr(dtrTmp("fd_anno")) & _
                   " AND TTGEGNNP.fd_serie = '" & NTSCStr(dtrTmp("fd_serie")) & "'" & _
                   " AND TTGEGNNP.fd_numdoc = " & NTSCStr(dtrTmp("fd_numdoc")) & _
                   " AND instid = " & lIITTGeGnnp

            Execute(sSql)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Loads all TTDISPNET rows for the instid with a non-zero dn_dispnet, sorted by article and
    ''' then by dn_tcindtagl. It adds the order description (xx_commeca) and the lot descriptions
    ''' (xx_lotto, xx_lottox).
    ''' </summary>
    Public Overridable Function GetDataGnda(ByVal strDitta As String, ByVal lIITTDispNet As Integer, ByRef ds As DataSet) As Boolean
        Dim sSql As String = ""

        Try

            ' Both joins are LEFT joins, so a row with no matching commess or analotti record is
            ' still returned, with NULL in the added xx_ columns.
            sSql = "SELECT TTDISPNET.*, co_descr1 as xx_commeca, alo_descr as xx_lotto, alo_lottox as xx_lottox " & _
                   "FROM (TTDISPNET LEFT JOIN commess ON TTDISPNET.codditt = commess.codditt " & _
                   "AND TTDISPNET.dn_commeca = commess.co_comme) " & _
                   "LEFT JOIN analotti ON " & _
                   "TTDISPNET.codditt = analotti.codditt AND " & _
                   "TTDISPNET.dn_codart = analotti.alo_codart AND " & _
                   "TTDISPNET.dn_lotto = analotti.alo_lotto " & _
                   "WHERE TTDISPNET.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTDispNet & " " & _
                   "AND dn_dispnet <> 0 " & _
                   "ORDER BY dn_codart, dn_tcindtagl"

            ds = OpenRecordset(sSql, , "TTDISPNET")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Convenience overload that runs the full GndaModifica with nIndiceTaglia = 0.
    ''' </summary>
    Public Overridable Function GndaModifica(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByVal strCodart As String, ByVal strCommeca As String, ByVal strLotto As String, ByVal strFase As String, ByRef ds As DataSet) As Boolean

        Try
            Return GndaModifica(strDitta, lIITTMoPernp, strCodart, strCommeca, strLotto, strFase, 0, ds)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns a single row whose Expr1 is the total mn_mmquant for one article within the instid.
    ''' The rows are matched on order, lot, phase and size index. The result is NULL when nothing
    ''' matches.
    ''' </summary>
    Public Overridable Function GndaModifica(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByVal strCodart As String, ByVal strCommeca As String, ByVal strLotto As String, ByVal strFase As String, ByVal nIndiceTaglia As Integer, ByRef ds As DataSet) As Boolean
        Dim sSql As String = ""
        Try

            Dim ret As Object = Nothing
            ' The argument list mirrors the parameter order of this method, so ds sits at index 7.
            ' Reordering the parameters or the array would break the index read back below.
            Dim args As New ArrayList(New Object() {strDitta, lIITTMoPernp, strCodart, strCommeca, strLotto, strFase, nIndiceTaglia, ds, "RISPETTARE l'ORDINE DI COME SONO INDICATI I PARAMETRI NELLA FIRMA DELLA FUNZIONE"})
            ' If a custom override handles the call, its result is used and the standard query is
            ' skipped. ds is copied out of args because a ByRef value cannot return through the
            ' ArrayList any other way.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, args, ret) Then
                ds = DirectCast(args(7), DataSet)
                Return CType(ret, Boolean)
            End If

            ' The order, lot and phase arrive as strings and are converted with NTSCDec into
            ' numeric literals. strDitta takes no part in the filter.
            sSql = " SELECT Sum(mn_mmquant) AS Expr1 " & _
                    " FROM TTMOPERNP " & _
                   " WHERE mn_codart = " & CStrSQL(strCodart) & " AND instid = " & lIITTMoPernp & _
                   " and mn_commen = " & CDblSQL(NTSCDec(strCommeca)) & _
                   " and mn_lotto =  " & CDblSQL(NTSCDec(strLotto)) & _
                   " and mn_fase = " & CDblSQL(NTSCDec(strFase)) & _
                   " and mn_tcindtagl = " & nIndiceTaglia

            ds = OpenRecordset(sSql, , "TTMOPERNP")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Loads TTMOPERNP rows with their order and lot descriptions in one of two modes. An empty
    ''' article code selects all rows of one document, keyed by tipork, anno, serie and numord and
    ''' sorted by line. Any other code selects that article's rows across documents, sorted by
    ''' mn_conto and then by line.
    ''' </summary>
    Public Overridable Function GetDataGndt(ByVal strDitta As String, ByVal strGndtCodart As String, ByVal strGndtTipork As String, ByVal nGndtAnno As Integer, ByVal strGndtSerie As String, ByVal lGndtNumdoc As Integer, ByVal lInstIdTTmopernp As Integer, ByVal lGndtCommeca As Integer, ByVal lGndtLotto As Integer, ByVal nGndtFase As Integer, ByVal nGndtTaglia As Integer, ByRef ds As DataSet) As Boolean

        Dim sSql As String = ""

        Try
            ' The document mode filters neither on strDitta nor on order, lot, phase or size; it
            ' relies on the document keys and instid alone.
            If strGndtCodart = "" Then
                sSql = "SELECT TTMOPERNP.*, co_descr1 as xx_commeca, alo_descr as xx_lotto, alo_lottox as xx_lottox " & _
                       "FROM (TTMOPERNP LEFT JOIN commess ON TTMOPERNP.codditt = commess.codditt " & _
                       "AND TTMOPERNP.mn_commeca = commess.co_comme) " & _
                       "LEFT JOIN analotti ON " & _
                       "TTMOPERNP.codditt = analotti.codditt AND " & _
                       "TTMOPERNP.mn_codart = analotti.alo_codart AND " & _
                       "TTMOPERNP.mn_lotto = analotti.alo_lotto " & _
                       "WHERE mn_tipork = " & CStrSQL(strGndtTipork) & _
                       " AND mn_anno = " & nGndtAnno & _
                       " AND mn_serie = " & CStrSQL(strGndtSerie) & _
                       " AND mn_numord = " & lGndtNumdoc & _
                       " AND instid = " & lInstIdTTmopernp & _
                       " ORDER BY mn_riga"
            Else
                sSql = "SELECT TTMOPERNP.*, co_descr1 as xx_commeca, alo_descr as xx_lotto, alo_lottox as xx_lottox " & _
                       "FROM (TTMOPERNP LEFT JOIN commess ON TTMOPERNP.codditt = commess.codditt " & _
                       "AND TTMOPERNP.mn_commeca = commess.co_comme) " & _
                       "LEFT JOIN analotti ON " & _
                       "TTMOPERNP.codditt = analotti.codditt AND " & _
                       "TTMOPERNP.mn_codart = analotti.alo_codart AND " & _
                       "TTMOPERNP.mn_lotto = analotti.alo_lotto " & _
                       "WHERE TTMOPERNP.codditt = " & CStrSQL(strDitta) & _
                       " AND mn_codart = " & CStrSQL(strGndtCodart) & _
                       " AND instid = " & lInstIdTTmopernp
                ' An order value of 0 means "any order", so no mn_commen condition is added. Note
                ' that the join uses mn_commeca while this filter uses mn_commen.
                If lGndtCommeca <> 0 Then
                    sSql = sSql & " AND mn_commen = " & lGndtCommeca
                End If

                ' A lot filter of 5 returns rows with lot 5 and also rows with lot 0. Rows without
                ' a lot are therefore always included alongside the requested one.
                sSql = sSql & " AND (mn_lotto = " & lGndtLotto & " OR mn_lotto = 0) AND mn_fase = " & nGndtFase & _
                       " AND mn_tcindtagl = " & nGndtTaglia & _
                       " ORDER BY mn_conto, mn_riga"
            End If

            ds = OpenRecordset(sSql, , "TTMOPERNP")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Does the same sum as GndaModifica, but takes the size index as a string and formats it
    ''' through NTSCDec and CDblSQL. It also has no custom-override hook. Expr1 is NULL when no row
    ''' matches.
    ''' </summary>
    Public Overridable Function GetSumTTMopernp(ByVal strDitta As String, ByVal strCodart As String, ByVal lIITTMoPernp As Integer, _
                                    ByVal stredCommeca As String, ByVal stredLotto As String, ByVal stredFase As String, ByVal stredTaglia As String, ByRef ds As DataSet) As Boolean
        Dim sSql As String = ""

        Try
            sSql = "SELECT Sum(mn_mmquant) AS Expr1 FROM TTMOPERNP WHERE mn_codart = " & CStrSQL(strCodart) & " AND instid = " & lIITTMoPernp & " and mn_commen = " & CDblSQL(NTSCDec(stredCommeca)) & " and mn_lotto = " & CDblSQL(NTSCDec(stredLotto)) & " and mn_fase = " & CDblSQL(NTSCDec(stredFase)) & " and mn_tcindtagl = " & CDblSQL(NTSCDec(stredTaglia))

            ds = OpenRecordset(sSql, , "TTMOPERNP")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Reads td_commeca and its co_descr1 description from the testord header that matches the
    ''' document keys. The LEFT join still returns the header when no commess row exists, with
    ''' co_descr1 NULL. If no header matches, the table is empty.
    ''' </summary>
    Public Overridable Function GetCommess(ByVal strDitta As String, ByVal strGndtTipork As String, ByVal strFd_anno As String, ByVal strFd_serie As String, ByVal strFd_numdoc As String, ByRef ds As DataSet) As Boolean

        Dim sSql As String = ""

        Try

            sSql = "SELECT td_commeca, co_descr1 " & _
                   " FROM testord LEFT JOIN commess ON testord.codditt = commess.codditt AND testord.td_commeca = commess.co_comme" & _
                   " WHERE testord.codditt = " & CStrSQL(strDitta) & _
                   " AND td_tipork = " & CStrSQL(strGndtTipork) & _
                   " AND td_anno = " & CDblSQL(NTSCDec(strFd_anno)) & _
                   " AND td_serie = " & CStrSQL(strFd_serie) & _
                   " AND td_numord = " & CDblSQL(NTSCDec(strFd_numdoc))

            ds = OpenRecordset(sSql, , "TESTORD")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
        End Try

    End Function


    ''' <summary>
    ''' Returns one row whose Records column holds the number of TTMOPERNP rows for the document
    ''' within the instid. The count is 0, never NULL, when there are none.
    ''' </summary>
    Public Overridable Function GetRighe(ByVal strDitta As String, ByVal strGndtTipork As String, ByVal strFd_anno As String, ByVal strFd_serie As String, ByVal strFd_numdoc As String, ByVal lIITTMoPernp As Integer, ByRef ds As DataSet) As Boolean

        Dim sSql As String = ""

        Try
            sSql = "SELECT Count(*) As Records FROM TTMOPERNP WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTMoPernp & " AND mn_tipork = " & CStrSQL(strGndtTipork) & " AND mn_anno = " & CDblSQL(NTSCDec(strFd_anno)) & " AND mn_serie = " & CStrSQL(strFd_serie) & " AND mn_numord = " & CDblSQL(NTSCDec(strFd_numdoc))

            ds = OpenRecordset(sSql, , "TTMOPERNP")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Counts the same rows as GetRighe, but only those with mn_mmflevas = 'C'. Comparing both
    ''' counts tells how many of the document's rows carry that flag.
    ''' </summary>
    Public Overridable Function GetRighemancanti(ByVal strDitta As String, ByVal strGndtTipork As String, ByVal strFd_anno As String, ByVal strFd_serie As String, ByVal strFd_numdoc As String, ByVal lIITTMoPernp As Integer, ByRef ds As DataSet) As Boolean

        Dim sSql As String = ""

        Try

            sSql = "SELECT Count(*) As Records FROM TTMOPERNP" & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND instid = " & lIITTMoPernp & _
                   " AND mn_tipork = " & CStrSQL(strGndtTipork) & _
                   " AND mn_anno = " & CDblSQL(NTSCDec(strFd_anno)) & _
                   " AND mn_serie = " & CStrSQL(strFd_serie) & _
                   " AND mn_numord = " & CDblSQL(NTSCDec(strFd_numdoc)) & _
                   " AND mn_mmflevas = 'C'"

            ds = OpenRecordset(sSql, , "TTMOPERNP")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads the header's td_coddest and the matching dd_nomdest. The destdiv join needs both
    ''' td_conto and td_coddest to match, and a missing destination leaves dd_nomdest NULL.
    ''' </summary>
    Public Overridable Function GetDest(ByVal strDitta As String, ByVal strGndtTipork As String, ByVal strFd_anno As String, ByVal strFd_serie As String, ByVal strFd_numdoc As String, ByRef ds As DataSet) As Boolean

        Dim sSql As String = ""

        Try

            sSql = "SELECT td_coddest, dd_nomdest " & _
                   " FROM testord LEFT JOIN destdiv ON testord.codditt = destdiv.codditt AND testord.td_conto = destdiv.dd_conto AND testord.td_coddest = destdiv.dd_coddest" & _
                   " WHERE testord.codditt = " & CStrSQL(strDitta) & _
                   " AND td_tipork = " & CStrSQL(strGndtTipork) & _
                   " AND td_anno = " & CDblSQL(NTSCDec(strFd_anno)) & _
                   " AND td_serie = " & CStrSQL(strFd_serie) & _
                   " AND td_numord = " & CDblSQL(NTSCDec(strFd_numdoc))

            ds = OpenRecordset(sSql, , "TESTORD")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Fetches header notes into dttTmp, with the source picked by the two flags. The first flag
    ''' reads the note of the order referenced by dtrImpCli. Otherwise the second flag reads the
    ''' note of the first order sharing dtrImpCli's header fields. When both flags are False no
    ''' query runs, dttTmp stays as passed in, and True is still returned.
    ''' </summary>
    Public Overridable Function GetNote(ByVal strDitta As String, ByVal bDtacUnaNotaPerImpegno As Boolean, ByVal nSeicTipo As Integer, ByVal lIITTMoPernp As Integer, ByVal bRiportaNoteDaImpegno As Boolean, ByVal dtrImpCli As DataRow, ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""
        Dim dtrWrk As DataRow = dtrImpCli

        Try

            If bDtacUnaNotaPerImpegno Then

                strSQL = "SELECT td_note as xx_note " & _
                         "FROM testord WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND td_anno = " & NTSCStr(dtrWrk("mn_anno")) & _
                         " AND td_serie = " & CStrSQL(dtrWrk("mn_serie")) & _
                         " AND td_numord = " & NTSCStr(dtrWrk("mn_numord"))
                ' nSeicTipo 1, 2 and 3 restrict the lookup to td_tipork R, X and Y. Any other
                ' value adds no tipork condition, so every header with those year, series and
                ' number keys can be returned.
                Select Case nSeicTipo
                    Case 1
                        strSQL = strSQL & " AND td_tipork = 'R'"
                    Case 2
                        strSQL = strSQL & " AND td_tipork = 'X'"
                    Case 3
                        strSQL = strSQL & " AND td_tipork = 'Y'"
                End Select

                dttTmp = OpenRecordset(strSQL)

            Else

                If bRiportaNoteDaImpegno Then

                    ' Picks a single note: among the orders whose TTMOPERNP rows in this instid
                    ' match every listed header field of dtrWrk, it takes the one ordered first by
                    ' td_datord and then by the order keys.
                    strSQL = "SELECT TOP 1 td_note as xx_note " & _
                              "FROM TTMOPERNP " & _
                              "INNER JOIN testord ON " & _
                              "testord.codditt = TTMOPERNP.codditt " & _
                              "AND mn_tipork = td_tipork " & _
                              "AND mn_anno = td_anno " & _
                              "AND mn_serie = td_serie " & _
                              "AND mn_numord = td_numord " & _
                              " WHERE TTMOPERNP.codditt = " & CStrSQL(strDitta) & _
                              " AND instid = " & lIITTMoPernp & _
                              " AND mn_conto = " & NTSCStr(dtrWrk("mn_conto")) & _
                              " AND mn_codagen = " & NTSCStr(dtrWrk("mn_codagen")) & _
                              " AND mn_codagen2 = " & NTSCStr(dtrWrk("mn_codagen2")) & _
                              " AND mn_tipobf = " & NTSCStr(dtrWrk("mn_tipobf")) & _
                              " AND mn_codpaga = " & NTSCStr(dtrWrk("mn_codpaga")) & _
                              " AND mn_codese = " & NTSCStr(dtrWrk("mn_codese")) & _
                              " AND mn_tmscont1 = " & CDblSQL(NTSCDec(dtrWrk("mn_tmscont1"))) & _
                              " AND mn_tmscont2 = " & CDblSQL(NTSCDec(dtrWrk("mn_tmscont2"))) & _
                              " AND mn_scopag = " & CDblSQL(NTSCDec(dtrWrk("mn_scopag"))) & _
                              " AND mn_valuta = " & NTSCStr(dtrWrk("mn_valuta")) & _
                              " AND mn_scorpo = " & CStrSQL(dtrWrk("mn_scorpo")) & _
                              " AND mn_datapag " & NTSCStr(IIf(NTSCStr(dtrWrk("mn_datapag")) = "", " IS ", " = ")) & _
                              CDataSQL(NTSCStr(dtrWrk("mn_datapag"))) & _
                              " AND mn_flspinc = " & CStrSQL(dtrWrk("mn_flspinc")) & _
                              " AND mn_flbolli = " & CStrSQL(dtrWrk("mn_flbolli")) & _
                              " AND mn_coddest = " & NTSCStr(dtrWrk("mn_coddest")) & _
                              " AND mn_coddest2 = " & NTSCStr(dtrWrk("mn_coddest2")) & _
                              " AND mn_magaz2 = " & NTSCStr(dtrWrk("mn_magaz2")) & _
                              " ORDER BY td_datord, td_tipork, td_anno, td_serie, td_numord "

                    dttTmp = OpenRecordset(strSQL)

                End If

            End If

            ' Only clears the local reference; the caller's dtrImpCli row is not affected.
            dtrWrk = Nothing

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

End Class
