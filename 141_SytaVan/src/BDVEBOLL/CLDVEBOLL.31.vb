' Query helpers for a document class that read from or update the company database (DBAZI) through
' the inherited OpenRecordset and Execute, building each SQL string by concatenation with CStrSQL
' for text values and NTSCInt for numbers. The methods do not call one another and share no state;
' each one runs its own statement and routes exceptions to GestErr. Most return a Boolean and hand
' data back through ByRef parameters, while some return the DataTable or string directly. When an
' exception is caught, a function that sets no explicit result falls back to its type's default,
' which is False, Nothing or an empty string.
Imports System.Data.Common

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLIDB
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__SQL
Imports SytaVan.CLE__UTLORG
Imports SytaVan.CLN__NOMV
Imports SytaVan.CLE__PARAM
Imports SytaVan.CLE__GENERAL


Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    ''' <summary>
    ''' Reads the price-printing settings for the document's account into the two ByRef outputs. An
    ''' output is written only when a matching row exists, so it otherwise keeps the value the
    ''' caller passed in. The result is False only after a caught exception.
    ''' </summary>
    Public Overridable Function RitornaStampaPrezzi(ByVal dtrT As DataRow, ByRef nPrzstp As Integer, ByRef nTipoprzstp As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dtbDestinazioni As New DataTable
        RitornaStampaPrezzi = False
        Try
            With dtrT
                'se non sono tutte righe materiale esci
                If NTSCStr(.Item("et_tipork")) <> "B" Then
                    ' For any et_tipork other than "B", the function returns True without reading
                    ' any table, so both outputs keep the caller's values.
                    RitornaStampaPrezzi = True
                    Exit Function
                End If

                ' The result is set to True before the queries, so a normal run returns True
                ' whether or not rows are found; only the Catch block turns it to False.
                RitornaStampaPrezzi = True

                ' Account-level values come first from anagra, keyed on the company and et_conto.
                strSQL = "SELECT an_przstpddte, an_tipoprzstpddte FROM anagra"
                strSQL &= " WHERE codditt = " & CStrSQL(.Item("codditt"))
                strSQL &= " AND an_conto = " & NTSCInt(.Item("et_conto"))

                dtbDestinazioni = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                If dtbDestinazioni.Rows.Count <> 0 Then
                    nPrzstp = NTSCInt(dtbDestinazioni.Rows(0).Item("an_przstpddte"))
                    nTipoprzstp = NTSCInt(dtbDestinazioni.Rows(0).Item("an_tipoprzstpddte"))
                End If
                ' The first table is released here because the variable is reassigned below;
                ' Finally clears and disposes whichever table the variable holds last.
                dtbDestinazioni.Clear()
                dtbDestinazioni.Dispose()

                ' When the document has a positive destination code, the matching destdiv row
                ' overrides the account values. For example, anagra giving 1/0 and destdiv giving
                ' 2/1 for destination 3 leaves nPrzstp = 2 and nTipoprzstp = 1.
                If NTSCInt(.Item("et_coddest")) > 0 Then
                    strSQL = "SELECT dd_przstpddte, dd_tipoprzstpddte FROM destdiv"
                    strSQL &= " WHERE codditt = " & CStrSQL(.Item("codditt"))
                    strSQL &= " AND dd_conto = " & NTSCInt(.Item("et_conto"))
                    strSQL &= " AND dd_coddest = " & NTSCInt(.Item("et_coddest"))

                    dtbDestinazioni = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                    If dtbDestinazioni.Rows.Count <> 0 Then
                        nPrzstp = NTSCInt(dtbDestinazioni.Rows(0).Item("dd_przstpddte"))
                        nTipoprzstp = NTSCInt(dtbDestinazioni.Rows(0).Item("dd_tipoprzstpddte"))
                    End If
                    dtbDestinazioni.Clear()
                    dtbDestinazioni.Dispose()
                End If


            End With
            ' Leaves with the True set above; Finally still runs on this path.
            Exit Function
        Catch ex As Exception
            GestErr(ex, Me, "")
            RitornaStampaPrezzi = False
        Finally
            dtbDestinazioni.Clear()
            dtbDestinazioni.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Loads every distbas column for one code into dttOut and returns True only when at least one
    ''' row came back. An empty result returns False, and so does a caught exception, in which case
    ''' dttOut may not have been assigned.
    ''' </summary>
    Public Overridable Function RitornaDatiDistintaBase(ByVal strDitta As String, ByVal strCoddb As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try

            strSQL = "SELECT * FROM distbas WHERE codditt = " & CStrSQL(strDitta)
            strSQL &= " AND db_coddb = " & CStrSQL(strCoddb)
            dttOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttOut.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' Writes the new number into ao_numdoc on the ALLOLE rows that match the company and
    ''' ao_progress. The Execute result is not checked, so the function returns True even when no
    ''' row matched.
    ''' </summary>
    Public Overridable Function CambiaNumdoc_AggAllole(ByVal strDitta As String, ByVal nProgr As Integer, ByVal lNewNumord As Integer) As Boolean
        Dim strSQL As String
        Try

            ' The multiline literal keeps its line breaks inside the SQL text. Placeholder {0}
            ' takes the new number, {1} the quoted company code and {2} the progressive.
            strSQL = String.Format("UPDATE ALLOLE
                 SET ao_numdoc = {0}
                 WHERE codditt = {1}
                 AND ao_progress = {2}", lNewNumord, CStrSQL(strDitta), nProgr)

            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
            CambiaNumdoc_AggAllole = False
        End Try

    End Function

    ''' <summary>
    ''' Finds the testmag header whose movmag rows carry the given mga reference and returns that
    ''' header's tm_mgastato. TOP 1 has no ORDER BY, so when several headers match, the row returned
    ''' is not fixed. The function returns "" when nothing matches or an error occurs.
    ''' </summary>
    Public Overridable Function StatusTrasferimentoMga(ByVal strDitta As String, ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer) As String
        Dim strSQL As String = ""
        Dim dtbDocs As DataTable

        Try
            ' The join links each header to its rows on company, type, year, series and number.
            ' The filter, however, is applied to the rows' mga reference fields.
            strSQL = "SELECT TOP 1 tm_mgastato " &
                " FROM testmag " &
                " INNER JOIN movmag ON movmag.codditt = testmag.codditt" &
                " And tm_tipork = mm_tipork" &
                " And tm_anno = mm_anno" &
                " And tm_serie = mm_serie" &
                " And tm_numdoc = mm_numdoc " &
                " WHERE movmag.codditt = " & CStrSQL(strDitta) &
                "   And movmag.mm_mgatipo = " & CStrSQL(strTipo) &
                "   And movmag.mm_mgaanno = " & NTSCInt(lAnno) &
                "   And movmag.mm_mgaserie = " & CStrSQL(strSerie) &
                "   And movmag.mm_mganum = " & NTSCInt(lNum)

            dtbDocs = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dtbDocs.Rows.Count > 0 Then
                'logica per identificare il risultato finale in funzine dei vari status delle righe del documento tm_mgastato
                'restituisco una stringa che ha senso per il contest della singole chiamate
                Return NTSCStr(dtbDocs.Rows(0).Item("tm_mgastato"))
            Else
                Return ""
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

        Return ""
    End Function


    'Driver open RecordSet multi con il supporto di una Collection 
    'di documenti veb di generazione.
    Public Overridable Function StatusTrasferimentoMgaMultiRiga(ByVal strDitta As String, ByVal oListaDoc As List(Of NTSDoc)) As DataTable
        ' Checks many mga references in one round trip and returns one row per distinct reference
        ' and status pair. A reference whose rows sit under headers with different tm_mgastato
        ' values appears once for each status.
        Dim strSQL As String = ""
        Dim dttDoc As DataTable
        Dim itm As NTSDoc

        Try
            ' An empty list returns a new empty table without querying, since the OR block below
            ' would otherwise be left empty as "AND ()".
            If oListaDoc.Count = 0 Then Return New DataTable

            strSQL = "SELECT DISTINCT mm_mgatipo, mm_mgaanno, mm_mgaserie, mm_mganum, tm_mgastato " &
                " FROM testmag " &
                " INNER JOIN movmag ON movmag.codditt = testmag.codditt" &
                " And tm_tipork = mm_tipork" &
                " And tm_anno = mm_anno" &
                " And tm_serie = mm_serie" &
                " And tm_numdoc = mm_numdoc " &
                " WHERE movmag.codditt = " & CStrSQL(strDitta) &
                " AND ("
            ' Each document adds a parenthesized condition followed by " OR ".
            For Each itm In oListaDoc
                strSQL &= "   (movmag.mm_mgatipo = " & CStrSQL(itm.strTipoRk) &
                         "   AND movmag.mm_mgaanno = " & NTSCInt(itm.lAnno) &
                         "   AND movmag.mm_mgaserie = " & CStrSQL(itm.strSerie) &
                         "   AND movmag.mm_mganum = " & NTSCInt(itm.lNumero) & ") OR "
            Next
            ' Dropping the last three characters removes the trailing "OR " and leaves ") ". For
            ' two documents the filter ends up as "AND ( (…) OR (…) )".
            strSQL = strSQL.Remove(strSQL.Length - 3, 3)
            strSQL &= ")"

            dttDoc = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Both branches return the same table, so an empty result is returned as an empty
            ' table. Nothing is returned only after a caught exception.
            If dttDoc.Rows.Count > 0 Then
                'logica per identificare il risultato finale in funzine dei vari status delle righe del documento tm_mgastato
                Return dttDoc
            Else
                Return dttDoc
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Returns every movmag row that references the given mga document, or Nothing after a caught
    ''' exception.
    ''' </summary>
    Public Overridable Function RiferimentiBollaMga(ByVal strDitta As String, ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer) As DataTable
        Dim strSQL As String = ""

        Try


            strSQL = "SELECT *" &
                " FROM movmag " &
                " WHERE movmag.codditt = " & CStrSQL(strDitta) &
                "   And movmag.mm_mgatipo = " & CStrSQL(strTipo) &
                "   And movmag.mm_mgaanno = " & NTSCInt(lAnno) &
                "   And movmag.mm_mgaserie = " & CStrSQL(strSerie) &
                "   And movmag.mm_mganum = " & NTSCInt(lNum)

            Return Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function


    ''' <summary>
    ''' Detaches the rows that reference the given mga document. The order of the two statements
    ''' matters: the first UPDATE finds the headers through those same references, so once the
    ''' references are blanked it would match no rows. The function returns True after both
    ''' statements run, and False by default on a caught exception.
    ''' </summary>
    Public Overridable Function SvuotaRiferimentiMGA(ByVal strDitta As String, ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer) As Boolean
        Dim strSQL As String = ""

        Try
            'Aggiorno il campo tm_ultagg della testata della bolla collegata
            strSQL = "UPDATE testmag" &
                " SET tm_ultagg = " & CDataOraSQL(Now()) &
                " FROM testmag  " &
                " INNER JOIN movmag ON movmag.codditt = testmag.codditt" &
                " And tm_tipork = mm_tipork" &
                " And tm_anno = mm_anno" &
                " And tm_serie = mm_serie" &
                " And tm_numdoc = mm_numdoc " &
                " WHERE movmag.codditt = " & CStrSQL(strDitta) &
                "   And mm_mgatipo = " & CStrSQL(strTipo) &
                "   And mm_mgaanno = " & NTSCInt(lAnno) &
                "   And mm_mgaserie = " & CStrSQL(strSerie) &
                "   And mm_mganum = " & NTSCInt(lNum)
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            'tolgo il riferimento del documento originale nelle righe della bolla di lavorazione terzi
            strSQL = "UPDATE movmag" &
                " SET mm_mgatipo = ' '," &
                " mm_mgaanno = 0," &
                " mm_mgaserie = ' '," &
                " mm_mganum = 0," &
                " mm_mgariga = 0 " &
                " WHERE codditt = " & CStrSQL(strDitta) &
                "   AND mm_mgatipo = " & CStrSQL(strTipo) &
                "   AND mm_mgaanno = " & NTSCInt(lAnno) &
                "   AND mm_mgaserie = " & CStrSQL(strSerie) &
                "   AND mm_mganum = " & NTSCInt(lNum)
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Works in the opposite direction to RiferimentiBollaMga: given the key of a testmag document,
    ''' it returns the mga reference stored on each of that document's movmag rows. There is one row
    ''' per movmag row, so the same reference can appear several times.
    ''' </summary>
    Public Overridable Function RiferimentiNumeroDocumentoOriginaleDaBollaMga(ByVal strDitta As String, ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer) As DataTable
        Dim strSQL As String = ""

        Try
            ' The placeholders are not in argument order: {1} is the year, {2} the number, {3} the
            ' type and {4} the series.
            strSQL = String.Format("SELECT mm_mgatipo, mm_mgaanno, mm_mgaserie, mm_mganum " &
                                   "FROM testmag " &
                                   "INNER JOIN movmag  " &
                                   "ON movmag.codditt = testmag.codditt  " &
                                   "AND tm_tipork = mm_tipork  " &
                                   "AND tm_anno = mm_anno  " &
                                   "AND tm_serie = mm_serie  " &
                                   "AND tm_numdoc = mm_numdoc " &
                                   "WHERE  movmag.codditt =  {0}  " &
                                   "AND tm_anno = {1}  " &
                                   "AND tm_numdoc = {2}  " &
                                   "AND tm_tipork =  {3}  " &
                                   "AND tm_serie = {4} ",
                                   CStrSQL(strDitta),
                                   lAnno,
                                   lNum,
                                   CStrSQL(strTipo),
                                   CStrSQL(strSerie))

            Return Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Reads the sending status of one fetestmag document into strStatus. Status 'I' with
    ''' tm_ndhcheckinvio 'S' is reported as 'Z', so 'I' with 'N' stays 'I'. Rows whose status is '.'
    ''' are skipped, which gives "". The function returns True even when no row is found; strStatus
    ''' is reset first, so it is "" on every path without a match.
    ''' </summary>
    Public Overridable Function GetStatusFtEl(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef strStatus As String) As Boolean
        Dim strSQL As String = ""
        Dim dtbStatus As New DataTable

        Try
            strStatus = ""
            strSQL = "SELECT case when tm_statusinvio = 'I' and tm_ndhcheckinvio = 'S' then 'Z' else tm_statusinvio end as tm_statusinvio FROM fetestmag " &
                       " WHERE codditt = " & CStrSQL(strDitta) &
                       " AND tm_tipork = " & CStrSQL(strTipork) &
                       " AND tm_anno = " & nAnno.ToString &
                       " AND tm_serie = " & CStrSQL(strSerie.ToString) &
                       " AND tm_numdoc = " & lNumdoc.ToString() &
                       " AND tm_statusinvio <> '.'"

            dtbStatus = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dtbStatus.Rows.Count > 0 Then
                strStatus = NTSCStr(dtbStatus.Rows(0).Item("tm_statusinvio"))
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dtbStatus.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Returns True when a base table with the given name exists in the company database. Views are
    ''' excluded by TABLE_TYPE. A caught exception returns False, and Finally runs after either
    ''' Return.
    ''' </summary>
    Public Overridable Function EsisteTabella(ByVal strTabella As String) As Boolean
        Dim strSQL As String = ""
        Dim dtbTabelle As New DataTable

        Try
            strSQL = " SELECT 1 FROM INFORMATION_SCHEMA.TABLES " &
                     " WHERE TABLE_TYPE = 'BASE TABLE' " &
             "AND TABLE_NAME = " & CStrSQL(strTabella)

            dtbTabelle = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dtbTabelle.Rows.Count = 0 Then Return False
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dtbTabelle.Clear()
            dtbTabelle.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads the full fetestmag header for a document key into dttOut. A zero nconto adds no
    ''' account filter. The function returns True once the query runs, even when the result is
    ''' empty.
    ''' </summary>
    Public Overridable Function GetFetestmag(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal nconto As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = " SELECT * " &
                     " FROM FETESTMAG " &
                     " WHERE fetestmag.codditt = " & CStrSQL(strDitta) &
                     " and fetestmag.tm_tipork = " & CStrSQL(strTipork) &
                     " and fetestmag.tm_anno = " & nAnno &
                     " and fetestmag.tm_serie = " & CStrSQL(strSerie) &
                     " and fetestmag.tm_numdoc = " & lNumdoc
            If nconto <> 0 Then
                strSQL &= " and fetestmag.tm_conto = " & nconto
            End If
            dttOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the release table holds any row with rel_minor of at least 14. It returns
    ''' False otherwise or on error.
    ''' </summary>
    Public Overridable Function GetReleaseMinorDB() As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT rel_cod FROM release WHERE rel_minor >= 14"
            If Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows.Count > 0 Then Return True
            Return False

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the flag column name from nIndex padded to two digits: 3 gives "03" and so art_bl03,
    ''' and 12 gives "012" then "12". Only the last two digits survive, so 123 maps to art_bl23. The
    ''' function returns True when that column is 'D' or 'S' for the article.
    ''' </summary>
    Public Overridable Function TagliaBloccata(ByVal strDitta As String, ByVal strCodart As String, ByVal nIndex As Integer) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT art_codart FROM articotc WHERE codditt = " & CStrSQL(strDitta) & " AND art_codart = " & CStrSQL(strCodart) & " AND art_bl" & Right(String.Concat("0", nIndex.ToString), 2) & " IN ('D', 'S')"
            If Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows.Count > 0 Then Return True
            Return False
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lists the distinct testmag documents whose tm_tiporkfat, tm_annfat, tm_alffat and tm_numfat
    ''' fields point at the given document, sorted by key. The function returns True once the query
    ''' runs, even when no documents match.
    ''' </summary>
    Public Overridable Function GetDDTFtDiff(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttFT As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT DISTINCT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc " &
                 " FROM testmag WHERE codditt = " & CStrSQL(strDitta) &
                 " AND tm_tiporkfat = " & CStrSQL(strTipork) &
                 " AND tm_annfat = " & nAnno &
                 " AND tm_alffat = " & CStrSQL(strSerie) &
                 " AND tm_numfat = " & lNumdoc &
                 " ORDER BY tm_tipork, tm_anno, tm_serie, tm_numdoc "
            dttFT = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Checks whether the rows in dttEC, added to what other documents have already posted, exceed
    ''' the ordered quantity of any order line. On the first line that does, dtrT receives the dttEC
    ''' rows for that line and the function returns True.
    ''' </summary>
    Public Overridable Function CheckEsist_RigheEvaseProforma(ByVal strDitta As String, ByVal dttEC As DataTable,
                                                              ByRef dtrT() As DataRow) As Boolean

        Dim strSQL As String = ""
        Dim objGroup As CLEGROUPBY = Nothing
        Dim dtbOrd As New DataTable
        Dim dttRM As New DataTable

        Try
            objGroup = New CLEGROUPBY
            ' Groups dttEC by order line and sums ec_quant, skipping rows with ec_oranno = 0. The
            ' arguments are the select list, the filter and the group-by list.
            If objGroup.NTSGroupBy(dttEC, dtbOrd, "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga, sum(ec_quant) as ec_quant",
                                "ec_oranno <> 0",
                                "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga") Then
                If dtbOrd.Rows.Count > 0 Then
                    ' The NOT clause leaves out the rows of the current document, identified by
                    ' the first dttEC row. Its quantity is added separately from dtbOrd below, so
                    ' it is not counted twice. The document's order number is matched through
                    ' mm_commen against mo_numord.
                    strSQL = " SELECT mm_ortipo, mm_oranno, mm_orserie, mm_commen, mm_orriga, sum(mm_quant) as mm_quant, mo_quant 
 FROM movmag 
 INNER JOIN movord ON movmag.codditt = movord.codditt AND movmag.mm_ortipo = movord.mo_tipork 
                  AND movmag.mm_oranno = movord.mo_anno AND movmag.mm_orserie = movord.mo_serie 
                  AND movmag.mm_commen = movord.mo_numord AND movmag.mm_orriga = movord.mo_riga 
 WHERE movmag.codditt = " & CStrSQL(strDitta) &
                    "
   AND NOT (mm_tipork = " & CStrSQL(dttEC.Rows(0).Item("ec_tipork")) &
   "
            AND mm_anno = " & NTSCInt(dttEC.Rows(0).Item("ec_anno")) &
   "
            AND mm_serie = " & CStrSQL(dttEC.Rows(0).Item("ec_serie")) &
   "
            AND mm_numdoc = " & NTSCInt(dttEC.Rows(0).Item("ec_numdoc")) & ")
   AND ( "

    Dim strSQL1 As String
                    ' Keeps the prefix up to "AND ( " so that each later block can open a new
                    ' SELECT with it.
                    strSQL1 = strSQL
                    Dim j As Integer
                    Dim i As Integer
                    Dim j1 As Boolean
                    Dim rw As DataRow
                    For i = 0 To dtbOrd.Rows.Count - 1
                        j1 = False
                        If i > 0 And NTSCInt(i / 10#) * 10 = i Then j1 = True
                        If j1 Then
                            strSQL = strSQL & " ) GROUP BY mm_ortipo, mm_oranno, mm_orserie, mm_commen, mm_orriga, mo_quant 
 UNION 
" & strSQL1
                        End If

                        rw = dtbOrd.Rows(i)
                        ' " OR " goes only between conditions inside the same block; the first
                        ' condition of each block takes none.
                        strSQL = strSQL & IIf(i > 0 And j1 = False, " OR ", "").ToString & " (mm_ortipo = " & CStrSQL(NTSCStr(rw.Item("ec_ortipo"))) &
                                    " AND mm_oranno = " & NTSCInt(rw.Item("ec_oranno")) &
                                    " AND mm_orserie = " & CStrSQL(NTSCStr(rw.Item("ec_orserie"))) &
                                    " AND mm_commen = " & NTSCInt(rw.Item("ec_ornum")) &
                                    " AND mm_ornum = 0 AND mm_orriga = " & NTSCInt(rw.Item("ec_orriga")) & ") "
                        rw = Nothing
                    Next

                    ' Closes the last open block.
                    strSQL &= ") group by mm_ortipo, mm_oranno, mm_orserie, mm_commen, mm_orriga, mo_quant"

                    dttRM = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                    For Each rmd As DataRow In dttRM.Rows
                        ' Adds the current document's grouped quantity for the same order line.
                        ' For example, 6 already posted plus 5 now against mo_quant 10 gives 11,
                        ' so the line is kept as exceeding.
                        rmd.Item("mm_quant") = NTSCDec(rmd.Item("mm_quant")) +
                                NTSCDec(dtbOrd.Select("ec_ortipo = " & CStrSQL(NTSCStr(rmd.Item("mm_ortipo"))) &
                                                       " AND ec_oranno = " & NTSCStr(rmd.Item("mm_oranno")) &
                                                       " AND ec_orserie = " & CStrSQL(NTSCStr(rmd.Item("mm_orserie"))) &
                                                       " AND ec_ornum = " & NTSCStr(rmd.Item("mm_commen")) &
                                                       " AND ec_orriga = " & NTSCStr(rmd.Item("mm_orriga")))(0).Item("ec_quant"))
                    Next
                    dttRM.AcceptChanges()
                    ' Lines whose total stays within the ordered quantity are deleted. The
                    ' AcceptChanges that follows removes them physically, so Rows.Count counts
                    ' only the exceeding lines.
                    For Each rmd As DataRow In dttRM.Select("mm_quant <= mo_quant")
                        rmd.Delete()
                    Next
                    dttRM.AcceptChanges()

                    ' Only the first exceeding line is reported; its order depends on the query,
                    ' which has no ORDER BY. dtrT receives the ungrouped dttEC rows for that line.
                    If dttRM.Rows.Count > 0 Then
                        With dttRM.Rows(0)
                            dtrT = dttEC.Select("ec_ortipo = " & CStrSQL(NTSCStr(.Item("mm_ortipo"))) &
                                " AND ec_oranno = " & NTSCInt(.Item("mm_oranno")) &
                                " AND ec_orserie = " & CStrSQL(NTSCStr(.Item("mm_orserie"))) &
                                " AND ec_ornum = " & NTSCInt(.Item("mm_commen")) &
                                " AND ec_orriga = " & NTSCInt(.Item("mm_orriga")))
                        End With
                        CheckEsist_RigheEvaseProforma = True
                        ' The jump skips the False assignment below.
                        GoTo EndOfFunction
                    End If
                End If
            End If

            ' This is reached when grouping fails, when no row has a nonzero order year, or when
            ' no line exceeds its quantity.
            CheckEsist_RigheEvaseProforma = False

            Exit Function

EndOfFunction:
            Exit Function
        Catch ex As Exception
            GestErr(ex, Me, "")
            CheckEsist_RigheEvaseProforma = False
        Finally
            ' Runs on both the True and the False paths and releases the two work tables.
            dtbOrd.Clear()
            dtbOrd.Dispose()
            dttRM.Clear()
            dttRM.Dispose()
        End Try
    End Function

End Class
