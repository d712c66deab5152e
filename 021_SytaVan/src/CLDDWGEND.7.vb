' Data-access routines for a data-warehouse process. They recompute the date breakdown columns of
' dwarehe, read rows from a separate SQL Server database, read sales budget, article and company
' rows, and insert prepared rows into dwarehe and TTDWCOST. Each method takes the parameter table
' dttPar, whose rows pair a name in column cod with a value in column val. LeggidttPar reads these
' pairs, ScrividttPar overwrites them, AccodadttPar appends to them and CreaRigadttPar adds them,
' so the company code, dates, budget type and SQL text all travel through that table. Failures are
' rethrown as NTSException built by GestError, usually with the SQL text attached.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__APP
Imports SytaVan.CLN_XML
Imports System.Math
Imports SytaVan.CLN__CNFG
Imports System.Xml.XPath
Imports SytaVan.CLE__LOGR
Imports System.Data.SqlClient

Partial Public Class CLDDWGEND
    Inherits CLD__BASE

    '-------------------------------------------------------------
    Public Overridable Function RicalcolaSpacchettamentoDate(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean
        ' Declared outside the Try so the Catch can hand the statement text to GestError.
        Dim strSQL As String = ""
        Try
            ' Fills the calendar columns from dw_datmov in one UPDATE. A null date gives year
            ' 1900, month 1, day 1, and 1 for semester, four-month period, quarter and week. A
            ' date in month 5 gives dw_sem 1, dw_quad 2 and dw_trim 2, because the BETWEEN bounds
            ' are inclusive.
            strSQL = " UPDATE dwarehe SET "
            strSQL &= " dw_anno = CASE WHEN dw_datmov IS NULL THEN 1900 ELSE DATEPART(year, dw_datmov) END," & _
                      " dw_mese = CASE WHEN dw_datmov IS NULL THEN 1 ELSE DATEPART(month, dw_datmov) END," & _
                      " dw_giorno = CASE WHEN dw_datmov IS NULL THEN 1 ELSE DATEPART(day, dw_datmov) END," & _
                      " dw_sem = CASE WHEN dw_datmov IS NULL THEN 1 " & _
                      "     WHEN DATEPART(mm, dw_datmov) <= 6 THEN 1 " & _
                      "     WHEN DATEPART(mm, dw_datmov) > 6 THEN 2 END," & _
                      " dw_quad = CASE WHEN dw_datmov IS NULL THEN 1 " & _
                      "     WHEN DATEPART(mm, dw_datmov) BETWEEN 1 AND 4 THEN 1 " & _
                      "     WHEN DATEPART(mm, dw_datmov) BETWEEN 5 AND 8 THEN 2 " & _
                      "     WHEN DATEPART(mm, dw_datmov) BETWEEN 9 AND 12 THEN 3 END," & _
                      " dw_trim = CASE WHEN dw_datmov IS NULL THEN 1 " & _
                      "     WHEN DATEPART(mm, dw_datmov) BETWEEN 1 AND 3 THEN 1 " & _
                      "     WHEN DATEPART(mm, dw_datmov) BETWEEN 4 AND 6 THEN 2 " & _
                      "     WHEN DATEPART(mm, dw_datmov) BETWEEN 7 AND 9 THEN 3 " & _
                      "     WHEN DATEPART(mm, dw_datmov) BETWEEN 10 AND 12 THEN 4 END," & _
                      " dw_settim = CASE WHEN dw_datmov IS NULL THEN 1 ELSE DATEPART(wk, dw_datmov) END,"
            ' DATEPART(dw) and DATEPART(wk) depend on the SQL Server DATEFIRST setting. This
            ' mapping treats 1 as Sunday and renumbers the labels so that Monday is "1-" and
            ' Sunday "7-", which makes the text sort Monday first. A null date gets a fixed
            ' weekday label.
            strSQL = strSQL & " dw_giosett = CASE WHEN dw_datmov IS NULL THEN '2- martedì' " & _
                     "     WHEN DATEPART(dw, dw_datmov) = 1 THEN '7- domenica' " & _
                     "     WHEN DATEPART(dw, dw_datmov) = 2 THEN '1- lunedì' " & _
                     "     WHEN DATEPART(dw, dw_datmov) = 3 THEN '2- martedì' " & _
                     "     WHEN DATEPART(dw, dw_datmov) = 4 THEN '3- mercoledì' " & _
                     "     WHEN DATEPART(dw, dw_datmov) = 5 THEN '4- giovedì' " & _
                     "     WHEN DATEPART(dw, dw_datmov) = 6 THEN '5- venerdì' " & _
                     "     WHEN DATEPART(dw, dw_datmov) = 7 THEN '6- sabato' END" & _
                     " WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & " AND dw_sceprogr <> 0"
            ' Every row of the company whose dw_sceprogr is nonzero is rewritten, not only rows
            ' with changed dates.
            Execute(strSQL)

            ' Reached only when Execute did not throw, so callers never receive False; a failure
            ' arrives as NTSException.
            RicalcolaSpacchettamentoDate = True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : ImportConnettiSql
    ' DateTime  : 27/09/2010 10.09
    ' Purpose   : Apre la connessione sql al db da importare
    '---------------------------------------------------------------------------------------
    Public Overridable Function ImportConnettiSql(ByRef dttPar As DataTable) As SqlClient.SqlConnection
        ' Returns an open connection built from the "strImportProvider" parameter, or Nothing when
        ' Open fails. A malformed connection string throws from the constructor, outside the inner
        ' Try, and becomes an NTSException.
        ImportConnettiSql = Nothing
        Dim ImportoConnessioneSql As SqlClient.SqlConnection = Nothing
        Try
            Dim strConnection As String

            strConnection = LeggidttPar(dttPar, "strImportProvider")

            ImportoConnessioneSql = New SqlClient.SqlConnection(strConnection)

            Try
                ' An open failure is swallowed here and not logged, so the caller must test the
                ' result for Nothing.
                ImportoConnessioneSql.Open()
            Catch exsql As Exception
                ImportConnettiSql = Nothing
                ' Jumps past the assignment below, so the function keeps returning Nothing.
                GoTo Fine
            End Try

            ' The caller takes over this open connection and must close or dispose it.
            ImportConnettiSql = ImportoConnessioneSql

Fine:

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : ImportRecordset
    ' DateTime  : 27/09/2010 09.45
    ' Purpose   : Apre il recordset del database da importare
    '---------------------------------------------------------------------------------------
    Public Overridable Function ImportRecordset(ByRef dttPar As DataTable) As DataSet
        ' The connection is local to this call, so the Nothing test below always passes and each
        ' call opens its own connection.
        Dim ImportoConnessioneSql As SqlClient.SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim da As SqlDataAdapter = Nothing
        ImportRecordset = New DataSet
        Try

            If ImportoConnessioneSql Is Nothing Then
                ' When the open fails this returns Nothing. The command then has no connection,
                ' Fill throws, and the Catch turns that into an NTSException.
                ImportoConnessioneSql = ImportConnettiSql(dttPar)
            End If

            ' The query text is whatever the "strSQLElaboraImport" parameter holds, and the
            ' timeout is taken from the application database settings.
            cmd = New SqlCommand(LeggidttPar(dttPar, "strSQLElaboraImport"), ImportoConnessioneSql)
            cmd.CommandTimeout = CType(oApp.Db, CLA__DBAS).QueryTimeOut

            da = New SqlDataAdapter(cmd)
            ' Fill adds one table per result set to the new DataSet, named Table, Table1 and so
            ' on.
            da.Fill(ImportRecordset)

            ' The Finally below disposes the connection even when Fill throws, so it is released
            ' on both paths.
            ImportoConnessioneSql.Close()

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, LeggidttPar(dttPar, "strSQLElaboraImport"), oApp.InfoError))
        Finally
            If Not ImportoConnessioneSql Is Nothing Then ImportoConnessioneSql.Dispose()
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : LeggidttPar
    ' DateTime  : 22/02/2012
    '---------------------------------------------------------------------------------------
    <System.Diagnostics.DebuggerStepThrough()>
    Public Overridable Function LeggidttPar(ByRef dttPar As DataTable, ByVal strNomevar As String) As String
        Dim Aris() As DataRow
        Dim c As String = ""
        Try
            ' CStrSQL quotes the name for the Select filter. Only the first matching row is read,
            ' so later duplicates are ignored. A missing name returns "", which looks the same as
            ' a stored empty value. Because c is empty, GestError receives no statement text on
            ' failure.
            Aris = dttPar.Select("cod = " & CStrSQL(strNomevar))
            If Aris.Length > 0 Then
                Return NTSCStr(Aris(0).Item("val"))
            End If
            Return ""
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, c, oApp.InfoError))
        Finally
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : ScrividttPar
    ' DateTime  : 22/02/2012
    '---------------------------------------------------------------------------------------
    <System.Diagnostics.DebuggerStepThrough()>
    Public Overridable Function ScrividttPar(ByRef dttPar As DataTable, ByVal strNomevar As String, ByVal strValorevar As String) As Boolean
        Dim Aris() As DataRow
        Dim c As String = ""
        Try
            ' Only an existing entry is overwritten. A missing name returns False and adds
            ' nothing, so new entries must come from CreaRigadttPar. AcceptChanges is not called
            ' here, so the row stays marked as modified.
            Aris = dttPar.Select("cod = " & CStrSQL(strNomevar))
            If Aris.Length > 0 Then
                Aris(0).Item("val") = NTSCStr(strValorevar)
                ScrividttPar = True
            Else
                ScrividttPar = False
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, c, oApp.InfoError))
        Finally
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : AccodadttPar
    ' DateTime  : 07/07/2014
    '---------------------------------------------------------------------------------------
    <System.Diagnostics.DebuggerStepThrough()>
    Public Overridable Function AccodadttPar(ByRef dttPar As DataTable, ByVal strNomevar As String, ByVal strValorevar As String) As Boolean
        Dim Aris() As DataRow
        Dim c As String = ""
        Try
            Aris = dttPar.Select("cod = " & CStrSQL(strNomevar))
            If Aris.Length > 0 Then
                ' Appends to the current text. A value "A" with "B" appended becomes "AB". A
                ' missing name returns False.
                Aris(0).Item("val") = NTSCStr(Aris(0).Item("val")) & NTSCStr(strValorevar)
                AccodadttPar = True
            Else
                AccodadttPar = False
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, c, oApp.InfoError))
        Finally
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : CreaRigadttPar
    ' DateTime  : 07/07/2014
    ' Purpose   : Crea una riga dela tabella Data
    '---------------------------------------------------------------------------------------
    <System.Diagnostics.DebuggerStepThrough()>
    Public Overridable Function CreaRigadttPar(ByRef dttPar As DataTable, ByVal strNomevar As String, ByVal strValorevar As String, ByVal strTipoVar As String) As Boolean
        Dim c As String = ""
        Try
            ' The array fills the first three columns by position, so dttPar's columns must be
            ' ordered name, value, type. Duplicates are not checked, and LeggidttPar will keep
            ' returning the older row.
            dttPar.Rows.Add(New Object() {strNomevar, strValorevar, strTipoVar})
            ' AcceptChanges commits every pending change in the table, including earlier edits
            ' made by ScrividttPar, not only the new row.
            dttPar.AcceptChanges()
            CreaRigadttPar = True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, c, oApp.InfoError))
        Finally
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : ElaboraBudgetGetBudget
    ' DateTime  : 25/06/2015
    '---------------------------------------------------------------------------------------
    Public Overridable Function ElaboraBudgetGetBudget(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            ' nTipoBudgetVendite picks the source. Below 4 it reads budven with bv_ columns. From
            ' 4 up it reads budvend with bvd_ columns and also requires a nonblank bvd_codart.
            ' Both keep only rows with tipork 'M' and a blank codcfam.
            strSQL = "SELECT * " & _
                     "FROM " & NTSCStr(IIf(NTSCInt(LeggidttPar(dttPar, "nTipoBudgetVendite")) < 4, "budven", "budvend")) & _
                    " WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
                    " AND " & NTSCStr(IIf(NTSCInt(LeggidttPar(dttPar, "nTipoBudgetVendite")) < 4, "bv_tipork", "bvd_tipork")) & _
                    " = 'M' AND " & NTSCStr(IIf(NTSCInt(LeggidttPar(dttPar, "nTipoBudgetVendite")) < 4, "bv_codcfam", "bvd_codcfam")) & _
                    " = ' '" & NTSCStr(IIf(NTSCInt(LeggidttPar(dttPar, "nTipoBudgetVendite")) > 3, " AND bvd_codart <> ' '", ""))
            ' Exactly one dimension must be nonzero and the others zero. For budven, 1 selects
            ' agent, 2 warehouse and 3 account. For budvend, 4 selects agent, 5 warehouse and 6
            ' account. Any other value, such as 0 or 7, requires all three to be zero.
            If NTSCInt(LeggidttPar(dttPar, "nTipoBudgetVendite")) < 4 Then
                strSQL = strSQL & " AND bv_magaz" & NTSCStr(IIf(NTSCInt(LeggidttPar(dttPar, "nTipoBudgetVendite")) = 2, " <> ", " = ")) & "0" & _
                    " AND bv_codage" & NTSCStr(IIf(NTSCInt(LeggidttPar(dttPar, "nTipoBudgetVendite")) = 1, " <> ", " = ")) & "0" & _
                    " AND bv_conto" & NTSCStr(IIf(NTSCInt(LeggidttPar(dttPar, "nTipoBudgetVendite")) = 3, " <> ", " = ")) & "0"
            Else
                strSQL = strSQL & " AND bvd_magaz" & NTSCStr(IIf(NTSCInt(LeggidttPar(dttPar, "nTipoBudgetVendite")) = 5, " <> ", " = ")) & "0" & _
                    " AND bvd_codage" & NTSCStr(IIf(NTSCInt(LeggidttPar(dttPar, "nTipoBudgetVendite")) = 4, " <> ", " = ")) & "0" & _
                    " AND bvd_conto" & NTSCStr(IIf(NTSCInt(LeggidttPar(dttPar, "nTipoBudgetVendite")) = 6, " <> ", " = ")) & "0"
            End If

            ' The period runs from strINITmp to strFINTmp, compared only by year and month, so the
            ' day part is ignored. Within one year the filter is a month range. For example, start
            ' month 3 and end month 8 of the same year keep months 3 to 8.
            If NTSCInt(LeggidttPar(dttPar, "nTipoBudgetVendite")) < 4 Then
                If Year(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) = Year(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))) Then
                    strSQL = strSQL & " AND bv_anno = " & Year(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) & _
                                       " AND bv_mese >= " & Month(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) & _
                                       " AND bv_mese <= " & Month(NTSCDate(LeggidttPar(dttPar, "strFINTmp")))
                Else
                    ' With years one apart the filter joins the tail of the first year to the head
                    ' of the second. Start month 11 of year N and end month 2 of year N+1 keep N
                    ' months 11 to 12 and N+1 months 1 to 2.
                    If Abs(NTSCDec(Year(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) - Year(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))))) = 1 Then
                        strSQL = strSQL & " AND ((bv_anno = " & Year(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) & _
                                                 " AND bv_mese >= " & Month(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) & _
                                                 ") OR (bv_anno = " & Year(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))) & _
                                                 " AND bv_mese <= " & Month(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))) & "))"
                    Else
                        ' With a wider gap the whole years in between are added. From year N to
                        ' N+3 this adds years N+1 and N+2 in full, alongside the partial first and
                        ' last years.
                        strSQL = strSQL & " AND ((bv_anno = " & Year(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) & _
                                                 " AND bv_mese >= " & Month(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) & _
                                                 ") OR (bv_anno = " & Year(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))) & _
                                                 " AND bv_mese <= " & Month(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))) & _
                                                 ") OR (bv_anno BETWEEN " & Year(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) + 1 & _
                                                 " AND " & Year(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))) - 1 & "))"
                    End If
                End If
            Else
                ' Same period logic as above, applied to the bvd_anno and bvd_mese columns of
                ' budvend.
                If Year(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) = Year(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))) Then
                    strSQL = strSQL & " AND bvd_anno = " & Year(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) & _
                                       " AND bvd_mese >= " & Month(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) & _
                                       " AND bvd_mese <= " & Month(NTSCDate(LeggidttPar(dttPar, "strFINTmp")))
                Else
                    If Abs(NTSCDec(Year(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) - Year(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))))) = 1 Then
                        strSQL = strSQL & " AND ((bvd_anno = " & Year(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) & _
                                                 " AND bvd_mese >= " & Month(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) & _
                                                 ") OR (bvd_anno = " & Year(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))) & _
                                                 " AND bvd_mese <= " & Month(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))) & "))"
                    Else
                        strSQL = strSQL & " AND ((bvd_anno = " & Year(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) & _
                                                 " AND bvd_mese >= " & Month(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) & _
                                                 ") OR (bvd_anno = " & Year(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))) & _
                                                 " AND bvd_mese <= " & Month(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))) & _
                                                 ") OR (bvd_anno BETWEEN " & Year(NTSCDate(LeggidttPar(dttPar, "strINITmp"))) + 1 & _
                                                 " AND " & Year(NTSCDate(LeggidttPar(dttPar, "strFINTmp"))) - 1 & "))"
                    End If
                End If
            End If

            ' The result replaces the caller's ds through ByRef, with the rows in a table named
            ' BUD.
            ds = OpenRecordset(strSQL, dbTipo:=DBTIPO.DBAZI, strTable:="BUD")

            ElaboraBudgetGetBudget = True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : ElaboraBudgetGetArtico
    ' DateTime  : 29/06/2015
    '---------------------------------------------------------------------------------------
    Public Overridable Function ElaboraBudgetGetArtico(ByRef dttPar As DataTable, dsTabScen As DataSet, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            ' Reads a single article of the company, selected by the code held in the
            ' "strBvd_codart" parameter. That entry must be set before the call.
            strSQL = "SELECT ar_codart, ar_descr, ar_unmis, ar_controp, ar_perqta " & _
                    "FROM artico WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
                    " AND ar_codart = " & CStrSQL(LeggidttPar(dttPar, "strBvd_codart"))
            ' Returns an empty ARTICO table when the code matches no article.
            ds = OpenRecordset(strSQL, dbTipo:=DBTIPO.DBAZI, strTable:="ARTICO")

            ElaboraBudgetGetArtico = True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : ElaboraBudgetInsertDwarehe
    ' DateTime  : 16/07/2015
    '---------------------------------------------------------------------------------------
    Public Overridable Function ElaboraBudgetInsertDwarehe(ByRef dttPar As DataTable, dsTabScen As DataSet, dttTmp As DataTable) As Boolean
        Dim strInsert As String = ""
        Dim strValue As String = ""
        Try
            ' The column list is built once from dttTmp's columns using the "dw_" prefix. Each row
            ' then runs as its own INSERT statement, and an empty dttTmp inserts nothing and still
            ' returns True.
            strInsert = "INSERT INTO dwarehe" & GetQueryInsertField(dttTmp, "dw_")
            For i As Integer = 0 To dttTmp.Rows.Count - 1
                strValue = GetQueryInsertValue(dttTmp, dttTmp.Rows(i), "dw_")
                ' A failing row stops the loop, leaving earlier rows inserted. The error carries
                ' only the column part of the statement, not the failing values.
                Execute(strInsert & " VALUES " & strValue)
            Next
            ElaboraBudgetInsertDwarehe = True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strInsert, oApp.InfoError))
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : RiempiTemporaneoGetTabAnaz
    ' DateTime  : 16/07/2015
    '---------------------------------------------------------------------------------------
    Public Overridable Function RiempiTemporaneoGetTabAnaz(ByRef dttPar As DataTable, dsTabScen As DataSet, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            ' Reads tb_dtulap from the company's tabanaz row into a table named TABANAZ.
            strSQL = "SELECT tb_dtulap FROM tabanaz WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta"))
            ds = OpenRecordset(strSQL, dbTipo:=DBTIPO.DBAZI, strTable:="TABANAZ")

            RiempiTemporaneoGetTabAnaz = True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : RiempiTemporaneoGetDwarehe
    ' DateTime  : 16/07/2015
    '---------------------------------------------------------------------------------------
    Public Overridable Function RiempiTemporaneoGetDwarehe(ByRef dttPar As DataTable, dsTabScen As DataSet, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            ' Sums dw_quant per article, phase, date and dw_perqta over scenario 1 rows of types
            ' VEN, SCP and ASC, skipping blank article codes. BETWEEN includes both strDadata and
            ' strAdata. The ORDER BY repeats the grouping keys, so each article's phases come
            ' together in date order.
            strSQL = "SELECT dw_codart, dw_fase, dw_datmov, dw_perqta, Sum(dw_quant) as dw_quant" & _
                    " FROM dwarehe" & _
                    " WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
                    " AND dw_datmov BETWEEN " & CDataSQL(LeggidttPar(dttPar, "strDadata")) & _
                    " AND " & CDataSQL(LeggidttPar(dttPar, "strAdata")) & _
                    " AND dw_codart <> ' '  AND dw_scenario = 1 AND dw_tipo IN ('VEN', 'SCP', 'ASC')" & _
                    " GROUP BY dw_codart, dw_fase, dw_datmov, dw_perqta " & _
                    " ORDER BY dw_codart, dw_fase, dw_datmov, dw_perqta"
            ds = OpenRecordset(strSQL, dbTipo:=DBTIPO.DBAZI, strTable:="DWAREHE")

            RiempiTemporaneoGetDwarehe = True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : RiempiTemporaneoInsertTtdwcost
    ' DateTime  : 17/07/2015
    '---------------------------------------------------------------------------------------
    Public Overridable Function RiempiTemporaneoInsertTtdwcost(ByRef dttPar As DataTable, dsTabScen As DataSet, dttTmp As DataTable) As Boolean
        Dim strInsert As String = ""
        Dim strValue As String = ""
        Try
            ' Same per-row insert pattern as ElaboraBudgetInsertDwarehe, targeting TTDWCOST with
            ' the "tt_" column prefix.
            strInsert = "INSERT INTO TTDWCOST" & GetQueryInsertField(dttTmp, "tt_")
            For i As Integer = 0 To dttTmp.Rows.Count - 1
                strValue = GetQueryInsertValue(dttTmp, dttTmp.Rows(i), "tt_")
                ' Each row is its own statement, so a failure partway leaves earlier rows already
                ' written to TTDWCOST.
                Execute(strInsert & " VALUES " & strValue)
            Next
            RiempiTemporaneoInsertTtdwcost = True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strInsert, oApp.InfoError))
        End Try
    End Function

End Class
