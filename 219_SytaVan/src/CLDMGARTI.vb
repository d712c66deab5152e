' Data access for the article master and the data that depends on it, done by building SQL text
' and running it through OpenRecordset (reads) and Execute (writes). Loader methods fill a DataSet
' or DataTable for the caller, often joining lookup tables so each code comes with a description
' column named xx_*. Cancella* methods remove an article's dependent rows, and Aggiorna* methods
' copy those rows from an old article code to a new one with INSERT ... SELECT. When customer
' accounts are involved, their an_ultagg is refreshed through UpdateTimeStampConto, and this must
' happen before a delete so the accounts can still be read. RicreaSuccedaneiAccessori and
' GeneraBarcode open their own connection and transaction; GeneraBarcode chains the BC numerator,
' GeneraEAN13 and CheckDigit to build and store a barcode.
Imports System.Data.Common
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' Every public method is Overridable, so a derived class can replace a single query. GetDataApri
''' and GetMaxValarti also let CustomClass handle the call first through CheckInvokeCustomFunction.
''' Errors are rethrown as NTSException built by GestError, carrying the SQL being run when one was
''' built.
''' </summary>
Public Class CLDMGARTI
    Inherits CLD__BASE

    ''' <summary>
    ''' Convenience overload that passes an empty order clause, so the row order comes from the
    ''' OrdinamentoSelezione setting.
    ''' </summary>
    Public Overridable Function GetDataApri(ByVal strDitta As String, ByVal strQuery As String, ByVal strCodArt As String, ByRef ds As DataSet) As Boolean
        Try
            Return GetDataApri(strDitta, strQuery, strCodArt, ds, "")
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Loads articles into table ARTICO, with a description column for each coded field. When
    ''' strQuery is not empty it runs a search over the company's articles using the filter that
    ''' TraduciWhere produces. Otherwise it loads only the article strCodArt. A non-blank strOrderBy
    ''' replaces the configured ordering.
    ''' </summary>
    Public Overridable Function GetDataApri(ByVal strDitta As String, ByVal strQuery As String, ByVal strCodArt As String, ByRef ds As DataSet, ByVal strOrderBy As String) As Boolean
        Dim strSQL As String = ""
        Dim strWhere As String = ""
        ' Reads the OrdinamentoSelezione option of BSMGARTI/OPZIONI, with "C" as the default. Only
        ' "C" (by code) and "D" (by description) add an ORDER BY below; any other stored value
        ' leaves the result without an ORDER BY.
        Dim strOrdinamento As String = NTSCStr(GetSettingBus("BSMGARTI", "OPZIONI", ".", "OrdinamentoSelezione", "C", " ", "C"))
        Dim myStr As String = ""
        Dim cat As Integer
        Dim currRow As DataRow

        Try
            'aggiunto per gestione personalizzazioni
            Dim oOut As Object = Nothing
            ' Arguments are boxed in the order of the signature so a custom handler can read them.
            ' Index 3 holds ds, which is read back after the call because the handler can put a
            ' different DataSet there.
            Dim oParamIn As New ArrayList(New Object() {strDitta, strQuery, strCodArt, ds, strOrderBy})
            ' When CheckInvokeCustomFunction returns True, the custom implementation has already
            ' produced the result in oOut, and the standard query below is skipped entirely.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, oParamIn, oOut) = True Then
                ds = CType(oParamIn(3), DataSet)
                Return CBool(oOut)
            End If

            ' Every join is a LEFT JOIN, so an article whose code has no match in a lookup table
            ' is still returned, with NULL in that xx_ column. The three xx_cart* columns are
            ' empty literals: the related articles are not joined here, and the columns exist only
            ' so the loop after the query has somewhere to write their descriptions. tabciva,
            ' tabtcdc and tabdica are joined on the code alone, without codditt.
            strSQL = "SELECT artico.*, " _
                    & "tabmarc.tb_desmarc as xx_codmarc, " _
                    & "tabpdon.tb_despdon as xx_codpdon, " _
                    & "tabappr.tb_desappr as xx_codappr, " _
                    & "tabcena.tb_descena as xx_numecr, " _
                    & "anagra.an_descr1 as xx_forn, " _
                    & "anagra2.an_descr1 as xx_forn2, " _
                    & "tabciva.tb_desciva as xx_codiva, " _
                    & "tabgmer.tb_desgmer as xx_gruppo, " _
                    & "tabsgme.tb_dessgme as xx_sotgru, " _
                    & "tabcove.tb_descove as xx_controp, " _
                    & "tabcove2.tb_descove as xx_controa, " _
                    & "tabcove3.tb_descove as xx_contros, " _
                    & "tabcfam.tb_descfam as xx_famprod, " _
                    & "tabcvuo.tb_descvuo as xx_codvuo, " _
                    & "tabmaga.tb_desmaga as xx_magstock, " _
                    & "tabmaga2.tb_desmaga as xx_magprod, " _
                    & "tabimba.tb_desimba as xx_codimba, " _
                    & "'' AS xx_cartric, " _
                    & "'' AS xx_cartcanas, " _
                    & "'' AS xx_cartcanol, " _
                    & "tabcsar.tb_descsar as xx_clascon, " _
                    & "tabcpar.tb_descpar as xx_claprov, " _
                    & " tabtcdc.tb_destcdc AS xx_codtcdc, " _
                    & "tabdica.tb_desdica AS xx_coddica, " _
                    & " tabdicv.tb_desdicv AS xx_coddicv, " _
                    & "tablotx.tb_deslotx AS xx_codtlox, " _
                    & "tabrear.tb_desrear AS xx_reparto, " _
                    & "tabseat.tb_desseat as xx_codseat " _
                    & "FROM artico " _
                    & "LEFT JOIN tabmarc ON artico.codditt = tabmarc.codditt AND artico.ar_codmarc = tabmarc.tb_codmarc " _
                    & "LEFT JOIN tabpdon ON artico.codditt = tabpdon.codditt AND artico.ar_codpdon = tabpdon.tb_codpdon " _
                    & "LEFT JOIN tabappr ON artico.codditt = tabappr.codditt AND artico.ar_codappr = tabappr.tb_codappr " _
                    & "LEFT JOIN tabcena ON artico.codditt = tabcena.codditt AND artico.ar_numecr = tabcena.tb_codcena " _
                    & "LEFT JOIN anagra ON artico.codditt = anagra.codditt AND artico.ar_forn = anagra.an_conto " _
                    & "LEFT JOIN anagra as anagra2 ON artico.codditt = anagra2.codditt AND artico.ar_forn2 = anagra2.an_conto " _
                    & "LEFT JOIN tabciva ON artico.ar_codiva = tabciva.tb_codciva " _
                    & "LEFT JOIN tabgmer ON artico.codditt = tabgmer.codditt AND artico.ar_gruppo = tabgmer.tb_codgmer " _
                    & "LEFT JOIN tabsgme ON artico.codditt = tabsgme.codditt AND artico.ar_sotgru = tabsgme.tb_codsgme " _
                    & "LEFT JOIN tabcove ON artico.codditt = tabcove.codditt AND artico.ar_controp = tabcove.tb_codcove " _
                    & "LEFT JOIN tabcove as tabcove2 ON artico.codditt = tabcove2.codditt AND artico.ar_controa = tabcove2.tb_codcove " _
                    & "LEFT JOIN tabcove as tabcove3 ON artico.codditt = tabcove3.codditt AND artico.ar_contros = tabcove3.tb_codcove " _
                    & "LEFT JOIN tabcfam ON artico.codditt = tabcfam.codditt AND artico.ar_famprod = tabcfam.tb_codcfam " _
                    & "LEFT JOIN tabcvuo ON artico.codditt = tabcvuo.codditt AND artico.ar_codvuo = tabcvuo.tb_codcvuo " _
                    & "LEFT JOIN tabmaga ON artico.codditt = tabmaga.codditt AND artico.ar_magstock = tabmaga.tb_codmaga " _
                    & "LEFT JOIN tabmaga as tabmaga2 ON artico.codditt = tabmaga2.codditt AND artico.ar_magprod = tabmaga2.tb_codmaga " _
                    & "LEFT JOIN tabimba ON artico.codditt = tabimba.codditt AND artico.ar_codimba = tabimba.tb_codimba " _
                    & "LEFT JOIN tabcsar ON artico.codditt = tabcsar.codditt AND artico.ar_clascon = tabcsar.tb_codcsar " _
                    & "LEFT JOIN tabcpar ON artico.codditt = tabcpar.codditt AND artico.ar_claprov = tabcpar.tb_codcpar " _
                    & "LEFT JOIN tablotx ON artico.codditt = tablotx.codditt AND artico.ar_codtlox = tablotx.tb_codlotx " _
                    & "LEFT JOIN tabtcdc ON artico.ar_codtcdc = tabtcdc.tb_codtcdc " _
                    & "LEFT JOIN tabdica ON artico.ar_coddica = tabdica.tb_coddica " _
                    & "LEFT JOIN tabdicv ON artico.codditt = tabdicv.codditt AND artico.ar_coddica = tabdicv.tb_coddica AND artico.ar_coddicv = tabdicv.tb_coddicv" _
                    & " LEFT JOIN tabrear ON artico.codditt = tabrear.codditt AND artico.ar_reparto = tabrear.tb_codrear " _
                    & " LEFT JOIN tabseat ON artico.codditt = tabseat.codditt AND artico.ar_codseat = tabseat.tb_codseat "

            ' Search mode: rows are restricted to the company and to articles whose ar_gesvar is
            ' not 'S'; the translated filter follows.
            If strQuery <> "" Then
                strSQL = strSQL & " WHERE artico.codditt = " & CStrSQL(strDitta) & " AND artico.ar_gesvar <> 'S'"

                ' TraduciWhere fills strWhere by reference from strQuery. Its text is appended
                ' right after the fixed conditions, so it has to begin with a connector such as
                ' AND to form a valid WHERE.
                TraduciWhere(strQuery, strWhere)
                ' Column references written as ar_ right after " (" are rewritten as artico.ar_,
                ' so they point at the main artico table among the many joined ones. For example "
                ' AND (ar_codart = 'X')" becomes " AND (artico.ar_codart = 'X')". An ar_ reference
                ' not preceded by " (" is left as it is.
                strSQL = strSQL & Replace(strWhere, " (ar_", " (artico.ar_")
            Else
                ' Single-article mode applies no ar_gesvar filter, so an article with ar_gesvar
                ' 'S' is still loaded when it is asked for by code.
                strSQL = strSQL & " WHERE artico.codditt = " & CStrSQL(strDitta) & " AND artico.ar_codart = " & CStrSQL(strCodArt)
            End If

            ' A blank or whitespace-only strOrderBy falls back to the setting. Any other value is
            ' appended as raw SQL after ORDER BY, so it must name columns valid in this join.
            If strOrderBy.Trim() = "" Then
                Select Case strOrdinamento
                    Case "C"
                        strSQL = strSQL & " ORDER BY artico.ar_codart"

                    Case "D"
                        strSQL = strSQL & " ORDER BY artico.ar_descr"
                End Select
            Else
                strSQL = strSQL & "ORDER BY " & strOrderBy
            End If

            ' OpenRecordset returns a DataSet whose table is named ARTICO, and every later step
            ' reads that table by name.
            ds = OpenRecordset(strSQL, , "ARTICO")
            If ds.Tables("ARTICO").Rows.Count > 0 Then
                ' For each loaded row, the codes in ar_cartric, ar_cartcanas and ar_cartcanol are
                ' resolved one at a time with ValCodiceDb against ARTICO. Each description is
                ' written into the matching xx_ column. A NULL code is skipped, and a failed
                ' lookup leaves that column empty.
                For cat = 0 To ds.Tables("ARTICO").Rows.Count - 1
                    currRow = ds.Tables("ARTICO").Rows(cat)

                    ' myStr is shared by the three lookups, but it is written to a column only
                    ' when ValCodiceDb returns True, so text from an earlier successful lookup is
                    ' not copied after a failed one.
                    If Not currRow("ar_cartric").Equals(DBNull.Value) Then
                        If ValCodiceDb(NTSCStr(currRow("ar_cartric")), strDitta, "ARTICO", "S", myStr) Then
                            currRow("xx_cartric") = myStr
                        End If
                    End If
                    If Not currRow("ar_cartcanas").Equals(DBNull.Value) Then
                        If ValCodiceDb(NTSCStr(currRow("ar_cartcanas")), strDitta, "ARTICO", "S", myStr) Then
                            currRow("xx_cartcanas") = myStr
                        End If
                    End If
                    If Not currRow("ar_cartcanol").Equals(DBNull.Value) Then
                        If ValCodiceDb(NTSCStr(currRow("ar_cartcanol")), strDitta, "ARTICO", "S", myStr) Then
                            currRow("xx_cartcanol") = myStr
                        End If
                    End If
                Next
                ' AcceptChanges marks the rows as unchanged, so the descriptions filled in above
                ' do not count as pending edits when this DataSet is later saved.
                ds.Tables("ARTICO").AcceptChanges()
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty ARTICO table with the same xx_ columns as GetDataApri, as the starting
    ''' point for a new article. Unlike GetDataApri, the three related-article descriptions come
    ''' from self-joins on artico (artico2 to artico4) rather than from ValCodiceDb.
    ''' </summary>
    Public Overridable Function GetDataNuovo(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            ' The FROM clause opens 21 parentheses and closes one after each join up to tabcsar;
            ' the joins after tabcsar are appended without parentheses.
            strSQL = "SELECT artico.*, " _
                    & "tabmarc.tb_desmarc as xx_codmarc, " _
                    & "tabpdon.tb_despdon as xx_codpdon, " _
                    & "tabappr.tb_desappr as xx_codappr, " _
                    & "tabcena.tb_descena as xx_numecr, " _
                    & "anagra.an_descr1 as xx_forn, " _
                    & "anagra2.an_descr1 as xx_forn2, " _
                    & "tabciva.tb_desciva as xx_codiva, " _
                    & "tabgmer.tb_desgmer as xx_gruppo, " _
                    & "tabsgme.tb_dessgme as xx_sotgru, " _
                    & "tabcove.tb_descove as xx_controp, " _
                    & "tabcove2.tb_descove as xx_controa, " _
                    & "tabcove3.tb_descove as xx_contros, " _
                    & "tabcfam.tb_descfam as xx_famprod, " _
                    & "tabcvuo.tb_descvuo as xx_codvuo, " _
                    & "tabmaga.tb_desmaga as xx_magstock, " _
                    & "tabmaga2.tb_desmaga as xx_magprod, " _
                    & "tabimba.tb_desimba as xx_codimba, " _
                    & "artico2.ar_descr as xx_cartric, " _
                    & "artico3.ar_descr as xx_cartcanas, " _
                    & "artico4.ar_descr as xx_cartcanol, " _
                    & "tabcsar.tb_descsar as xx_clascon, " _
                    & "tabcpar.tb_descpar as xx_claprov, " _
                    & "tabtcdc.tb_destcdc AS xx_codtcdc, " _
                    & "tabdica.tb_desdica AS xx_coddica, " _
                    & " tabdicv.tb_desdicv AS xx_coddicv, " _
                    & "tablotx.tb_deslotx AS xx_codtlox, " _
                    & "tabrear.tb_desrear AS xx_reparto, " _
                    & "tabseat.tb_desseat as xx_codseat " _
                    & "FROM (((((((((((((((((((((artico " _
                    & "LEFT JOIN tabmarc ON artico.codditt = tabmarc.codditt AND artico.ar_codmarc = tabmarc.tb_codmarc) " _
                    & "LEFT JOIN tabpdon ON artico.codditt = tabpdon.codditt AND artico.ar_codpdon = tabpdon.tb_codpdon) " _
                    & "LEFT JOIN tabappr ON artico.codditt = tabappr.codditt AND artico.ar_codappr = tabappr.tb_codappr) " _
                    & "LEFT JOIN tabcena ON artico.codditt = tabcena.codditt AND artico.ar_numecr = tabcena.tb_codcena) " _
                    & "LEFT JOIN anagra ON artico.codditt = anagra.codditt AND artico.ar_forn = anagra.an_conto) " _
                    & "LEFT JOIN anagra as anagra2 ON artico.codditt = anagra2.codditt AND artico.ar_forn2 = anagra2.an_conto) " _
                    & "LEFT JOIN tabciva ON artico.ar_codiva = tabciva.tb_codciva) " _
                    & "LEFT JOIN tabgmer ON artico.codditt = tabgmer.codditt AND artico.ar_gruppo = tabgmer.tb_codgmer) " _
                    & "LEFT JOIN tabsgme ON artico.codditt = tabsgme.codditt AND artico.ar_sotgru = tabsgme.tb_codsgme) " _
                    & "LEFT JOIN tabcove ON artico.codditt = tabcove.codditt AND artico.ar_controp = tabcove.tb_codcove) " _
                    & "LEFT JOIN tabcove as tabcove2 ON artico.codditt = tabcove2.codditt AND artico.ar_controa = tabcove2.tb_codcove) " _
                    & "LEFT JOIN tabcove as tabcove3 ON artico.codditt = tabcove3.codditt AND artico.ar_contros = tabcove3.tb_codcove) " _
                    & "LEFT JOIN tabcfam ON artico.codditt = tabcfam.codditt AND artico.ar_famprod = tabcfam.tb_codcfam) " _
                    & "LEFT JOIN tabcvuo ON artico.codditt = tabcvuo.codditt AND artico.ar_codvuo = tabcvuo.tb_codcvuo) " _
                    & "LEFT JOIN tabmaga ON artico.codditt = tabmaga.codditt AND artico.ar_magstock = tabmaga.tb_codmaga) " _
                    & "LEFT JOIN tabmaga as tabmaga2 ON artico.codditt = tabmaga2.codditt AND artico.ar_magprod = tabmaga2.tb_codmaga) " _
                    & "LEFT JOIN tabimba ON artico.codditt = tabimba.codditt AND artico.ar_codimba = tabimba.tb_codimba) " _
                    & "LEFT JOIN artico as artico2 ON artico.codditt = artico2.codditt AND artico.ar_cartric = artico2.ar_codart) " _
                    & "LEFT JOIN artico as artico3 ON artico.codditt = artico3.codditt AND artico.ar_cartcanas = artico3.ar_codart) " _
                    & "LEFT JOIN artico as artico4 ON artico.codditt = artico4.codditt AND artico.ar_cartcanol = artico4.ar_codart) " _
                    & "LEFT JOIN tabcsar ON artico.codditt = tabcsar.codditt AND artico.ar_clascon = tabcsar.tb_codcsar) " _
                    & "LEFT JOIN tabcpar ON artico.codditt = tabcpar.codditt AND artico.ar_claprov = tabcpar.tb_codcpar" _
                    & " LEFT JOIN tablotx ON artico.codditt = tablotx.codditt AND artico.ar_codtlox = tablotx.tb_codlotx" _
                    & " LEFT JOIN tabtcdc ON artico.ar_codtcdc = tabtcdc.tb_codtcdc" _
                    & " LEFT JOIN tabdica ON artico.ar_coddica = tabdica.tb_coddica" _
                    & " LEFT JOIN tabdicv ON artico.codditt = tabdicv.codditt AND artico.ar_coddica = tabdicv.tb_coddica AND artico.ar_coddicv = tabdicv.tb_coddicv " _
                    & " LEFT JOIN tabrear ON artico.codditt = tabrear.codditt AND artico.ar_reparto = tabrear.tb_codrear " _
                    & " LEFT JOIN tabseat ON artico.codditt = tabseat.codditt AND artico.ar_codseat = tabseat.tb_codseat "
            ' The ar_codart filter uses a fixed literal, so the query returns no rows unless an
            ' article is stored under exactly that code. The caller still gets the full column
            ' layout of the join.
            strSQL = strSQL & " WHERE artico.codditt = " & CStrSQL(strDitta) & " AND artico.ar_codart = 'zzzzzzzzzzzzzzzzzz'"

            ' No AcceptChanges or lookups follow: the table stays empty and is handed back as is.
            ds = OpenRecordset(strSQL, , "ARTICO")

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads only the type row with tb_codtipa = 1. A non-empty TABTIPA table tells the caller that
    ''' type 1 exists for the company.
    ''' </summary>
    Public Overridable Function GetTabTipa1(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tb_codtipa FROM tabtipa WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codtipa = 1 ORDER BY codditt, tb_codtipa"

            ds = OpenRecordset(strSQL, , "TABTIPA")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Lists every article type of the company with its description, ordered by type code.
    ''' </summary>
    Public Overridable Function GetTabTipa(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tb_codtipa, tb_destipa FROM tabtipa WHERE codditt = " & CStrSQL(strDitta) & " ORDER BY codditt, tb_codtipa"

            ds = OpenRecordset(strSQL, , "TABTIPA")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Resolves a supplier's article code (caf_codarfo) to the company's own article code. The
    ''' INNER JOIN drops codarfo rows whose article is no longer in artico. When several rows match,
    ''' TOP 1 with this ORDER BY picks the lowest caf_conto, then the lowest caf_codart.
    ''' </summary>
    Public Overridable Function GetArticoCodarfo(ByVal strDitta As String, ByVal strSecfCodarfo As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TOP 1 codarfo.caf_codart FROM codarfo " _
                        & "INNER JOIN artico ON (codarfo.codditt = artico.codditt) AND (codarfo.caf_codart = artico.ar_codart) " _
                        & "WHERE codarfo.codditt = " & CStrSQL(strDitta) & " AND caf_codarfo = " & CStrSQL(strSecfCodarfo) _
                        & " ORDER BY codarfo.codditt, caf_conto, caf_codart"


            ds = OpenRecordset(strSQL, , "ARTICO")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Looks up which article owns barcode strCodbar. An empty BARCODE table means no article of
    ''' the company uses that code.
    ''' </summary>
    Public Overridable Function CheckCodbar(ByVal strDitta As String, ByVal strCodbar As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT bc_codart FROM barcode WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND bc_code = " & CStrSQL(strCodbar)

            ds = OpenRecordset(strSQL, , "BARCODE")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads the progressive of numerator type 'AA' whose series is the first nLungRoot characters
    ''' of the article code, with tb_numcodl 0.
    ''' </summary>
    Public Overridable Function GetTabNuma(ByVal strDitta As String, ByVal strCodart As String, ByVal nLungRoot As Integer, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            ' The series literal is built by hand, with single quotes doubled. Code AB'123 with
            ' nLungRoot 3 gives series AB' and the literal 'AB'''. If nLungRoot is longer than the
            ' code, Left returns the whole code.
            strSQL = "SELECT tb_numprog FROM tabnuma" _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND tb_numtipo = 'AA'" _
                    & " AND tb_numserie = '" & Replace(Left(strCodart, nLungRoot), "'", "''") & "'" _
                    & " AND tb_numcodl = 0" _
                    & " ORDER BY codditt, tb_numtipo, tb_numserie, tb_numcodl"

            ds = OpenRecordset(strSQL, , "TABNUMA")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Existence check: ARTICO has one row if strCodart is already used by the company, and none
    ''' otherwise.
    ''' </summary>
    Public Overridable Function GetArtico(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT ar_codart FROM artico WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND ar_codart = " & CStrSQL(strCodart) _
                        & " ORDER BY codditt, ar_codart"

            ds = OpenRecordset(strSQL, , "ARTICO")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Loads all artest rows whose ae_codartf equals the given code, ordered by supplier (ae_forn)
    ''' and then brand code (ae_codmarc).
    ''' </summary>
    Public Overridable Function GetArtest(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM artest WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND ae_codartf = " & CStrSQL(strCodart) _
                        & " ORDER BY codditt, ae_codartf, ae_forn, ae_codmarc"

            ds = OpenRecordset(strSQL, , "ARTEST")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Lists the co_codart values of composix rows whose co_codconf is the given code. An empty
    ''' result means no composix row refers to it as co_codconf.
    ''' </summary>
    Public Overridable Function ControllaConfigurazioni(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT co_codart FROM composix WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND co_codconf = " & CStrSQL(strCodart) _
                        & " ORDER BY codditt, co_codart"

            ds = OpenRecordset(strSQL, , "COMPOSIX")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Checks whether distbas has a row whose db_coddb equals the article code. A non-empty DISTBAS
    ''' table means it does.
    ''' </summary>
    Public Overridable Function ControllaArticolo(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT db_coddb FROM distbas WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND db_coddb = " & CStrSQL(strCodart) _
                        & " ORDER BY codditt, db_coddb"

            ds = OpenRecordset(strSQL, , "DISTBAS")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Refreshes the timestamp of each account (lc_conto &gt; 0) that has list rows for the article
    ''' with a blank lc_codcas, then deletes all of those rows, including those with account 0.
    ''' Reading the accounts must come first, because after the DELETE they can no longer be found.
    ''' Rows with a non-blank lc_codcas are not touched here; CancellaConfigurazioniCP2 removes
    ''' them.
    ''' </summary>
    Public Overridable Function CancellaListini(ByVal strDitta As String, ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing
        Dim cat As Integer

        Try
            strSQL = "SELECT DISTINCT lc_conto " _
                    & " FROM listini WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND lc_codart = " & CStrSQL(strCodart) _
                    & " AND lc_codcas = ' ' AND lc_conto > 0 " _
                    & " ORDER BY lc_conto"

            ds = OpenRecordset(strSQL, , "LISTINI")

            ' DISTINCT makes each account get one update even when it has many list rows. With no
            ' rows the loop is skipped and the DELETE still runs.
            For cat = 0 To ds.Tables("LISTINI").Rows.Count - 1
                UpdateTimeStampConto(strDitta, NTSCInt(ds.Tables("LISTINI").Rows(cat).Item("lc_conto")))
            Next

            strSQL = "DELETE FROM listini WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND lc_codart = " & CStrSQL(strCodart) _
                        & " AND lc_codcas = ' '"

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Sets an_ultagg of one account to the database server's clock through GETDATE(), so changes
    ''' to the account's prices, discounts or commissions show on the account record. lConto is
    ''' written into the SQL as a plain number. A missing account simply updates zero rows.
    ''' </summary>
    Public Overridable Function UpdateTimeStampConto(ByVal strDitta As String, ByVal lConto As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "UPDATE anagra" _
                    & " SET an_ultagg = GETDATE()" _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND an_conto = " & lConto
            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as CancellaListini, for discount rows with so_clscar = 0. Accounts with
    ''' so_conto &gt; 0 are stamped first, then the article's rows are deleted, account 0 included.
    ''' The extra so_codart &lt;&gt; ' ' keeps the DELETE from matching anything when the article
    ''' code is a single blank.
    ''' </summary>
    Public Overridable Function CancellaSconti(ByVal strDitta As String, ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing
        Dim cat As Integer

        Try
            strSQL = "SELECT DISTINCT so_conto " _
                    & " FROM sconti WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND so_codart = " & CStrSQL(strCodart) _
                    & " AND so_clscar = 0 " _
                    & " AND so_conto > 0 " _
                    & " ORDER BY so_conto"

            ds = OpenRecordset(strSQL, , "SCONTI")

            For cat = 0 To ds.Tables("SCONTI").Rows.Count - 1
                UpdateTimeStampConto(strDitta, NTSCInt(ds.Tables("SCONTI").Rows(cat).Item("so_conto")))
            Next

            strSQL = "DELETE FROM sconti WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND so_codart = " & CStrSQL(strCodart) _
                        & " AND so_codart <> ' ' AND so_clscar = 0"

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Stamps every account (per_conto &gt; 0) that has commission rows for the article, whatever
    ''' their per_clprar. The DELETE then removes only rows with per_clprar = 0, and per_codart
    ''' &lt;&gt; ' ' stops it when the code is a single blank.
    ''' </summary>
    Public Overridable Function CancellaProvvigioni(ByVal strDitta As String, ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing
        Dim cat As Integer

        Try
            strSQL = "SELECT DISTINCT per_conto " _
                    & " FROM perprov WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND per_codart = " & CStrSQL(strCodart) _
                    & " AND per_conto > 0 " _
                    & " ORDER BY per_conto"

            ds = OpenRecordset(strSQL, , "PERPROV")

            For cat = 0 To ds.Tables("PERPROV").Rows.Count - 1
                UpdateTimeStampConto(strDitta, NTSCInt(ds.Tables("PERPROV").Rows(cat).Item("per_conto")))
            Next

            strSQL = "DELETE FROM perprov WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND per_codart = " & CStrSQL(strCodart) _
                        & " AND per_codart <> ' ' AND per_clprar = 0"

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Supplier article codes: accounts of rows with caf_conto &gt; 0 are stamped, then every
    ''' codarfo row of the article is deleted, whatever the account.
    ''' </summary>
    Public Overridable Function CancellaCodarfo(ByVal strDitta As String, ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing
        Dim cat As Integer

        Try
            strSQL = "SELECT DISTINCT caf_conto " _
                    & " FROM codarfo WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND caf_codart = " & CStrSQL(strCodart) _
                    & " AND caf_conto > 0 " _
                    & " ORDER BY caf_conto"

            ds = OpenRecordset(strSQL, , "CODARFO")

            ' The loop has to finish before the DELETE below, which reuses strSQL and removes the
            ' rows the accounts came from.
            For cat = 0 To ds.Tables("CODARFO").Rows.Count - 1
                UpdateTimeStampConto(strDitta, NTSCInt(ds.Tables("CODARFO").Rows(cat).Item("caf_conto")))
            Next
            strSQL = "DELETE FROM codarfo WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND caf_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Removes every barcode of the article, whatever its unit or type.
    ''' </summary>
    Public Overridable Function CancellaBarcode(ByVal strDitta As String, ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM barcode WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND bc_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes the article's per-warehouse rows in artmaga; AggiornaArtMaga is the matching copy.
    ''' </summary>
    Public Overridable Function CancellaArtmaga(ByVal strDitta As String, _
            ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM artmaga WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND am_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes only the rows where the article is the kit header (ak_codart); rows in other kits
    ''' that list it in ak_codfigli stay.
    ''' </summary>
    Public Overridable Function CancellaKit(ByVal strDitta As String, _
                                            ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM artkit WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND ak_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    'Conai
    Public Overridable Function CancellaConai(ByVal strDitta As String, _
                                            ByVal strCodart As String) As Boolean
        ' artcona uses the same ak_ column names as artkit, and rows are deleted by header article
        ' code, as in CancellaKit.
        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM artcona WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND ak_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Removes the article's attribute values. tabtipa gives, in tb_nomtabcs, the name of an extra
    ''' table for type nCodtipa; that table's arcs_codart rows for the article are deleted. The
    ''' valarti rows of the article are then deleted for every type, not only nCodtipa. With no
    ''' tabtipa row, or a blank table name, only valarti is cleared.
    ''' </summary>
    Public Overridable Function CancellaTipologia(ByVal strDitta As String, _
                ByVal nCodtipa As Integer, ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing
        Dim cat As Integer

        Try
            strSQL = " SELECT tb_nomtabcs FROM tabtipa" _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND tb_codtipa = " & nCodtipa _
                    & " ORDER BY codditt, tb_codtipa"

            ds = OpenRecordset(strSQL, , "TABTIPA")

            With ds.Tables("TABTIPA")
                For cat = 0 To .Rows.Count - 1
                    With .Rows(cat)
                        If Not .Item("tb_nomtabcs") Is DBNull.Value Then
                            If Trim(NTSCStr(.Item("tb_nomtabcs"))) <> "" Then
                                ' The table name comes from tabtipa data and is inserted into the
                                ' SQL text as is. codditt is added only when IsPerDitta reports
                                ' that table as kept per company; otherwise the article's rows are
                                ' deleted for all companies.
                                strSQL = "DELETE FROM " & NTSCStr(.Item("tb_nomtabcs")) _
                                        & " WHERE arcs_codart = " & CStrSQL(strCodart)
                                If NTSCStr(.Item("tb_nomtabcs")) <> "" Then
                                    If IsPerDitta(True, NTSCStr(.Item("tb_nomtabcs"))) Then
                                        strSQL = strSQL & " AND codditt = " & CStrSQL(strDitta)
                                    End If
                                End If

                                Execute(strSQL)
                            End If
                        End If
                    End With
                Next
            End With

            ' This DELETE has no alv_codtipa condition, so values of every type are removed for
            ' the article.
            strSQL = "DELETE FROM valarti" _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND alv_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes the article's phase rows in artfasi; AggiornaArtfasi is the matching copy.
    ''' </summary>
    Public Overridable Function CancellaArtfasi(ByVal strDitta As String, _
            ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM artfasi WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND af_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' strTipoOpz chooses which configuration tables to clear. "B" or "Q" removes list rows with a
    ''' non-blank lc_codcas, casellx rows keyed by ca_codconf, and artconf rows. Any other value,
    ''' including an empty string, removes compcax and composix rows instead. Each DELETE runs on
    ''' its own with no transaction, so a failure part way leaves the earlier deletes done.
    ''' </summary>
    Public Overridable Function CancellaConfigurazioniCP2(ByVal strDitta As String, _
            ByVal strCodart As String, ByVal strTipoOpz As String) As Boolean
        Dim strSQL As String = ""

        Try
            Select Case strTipoOpz
                Case "B", "Q"
                    strSQL = " DELETE FROM listini WHERE codditt = " & CStrSQL(strDitta) _
                            & " And lc_codart = " & CStrSQL(strCodart) _
                            & " And lc_codcas <> ' '"

                    Execute(strSQL)
                    strSQL = "DELETE FROM casellx WHERE codditt = " & CStrSQL(strDitta) _
                            & " AND ca_codconf = " & CStrSQL(strCodart)

                    Execute(strSQL)

                    strSQL = "DELETE FROM artconf WHERE codditt = " & CStrSQL(strDitta) _
                            & " AND ac_codart = " & CStrSQL(strCodart)

                    Execute(strSQL)

                Case Else
                    strSQL = "DELETE FROM compcax WHERE codditt = " & CStrSQL(strDitta) _
                            & " AND cca_codart = " & CStrSQL(strCodart)

                    Execute(strSQL)
                    strSQL = "DELETE FROM composix WHERE codditt = " & CStrSQL(strDitta) _
                            & " AND co_codart = " & CStrSQL(strCodart)

                    Execute(strSQL)
            End Select

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Clears compchp, composip, movdimot and composis rows of the article in that order, each by
    ''' its own article column. As in CP2, the statements run one by one without a transaction.
    ''' </summary>
    Public Overridable Function CancellaConfigurazioniCP3(ByVal strDitta As String, _
            ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM compchp WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND cch_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            strSQL = "DELETE FROM composip WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND co_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            strSQL = "DELETE FROM movdimot " _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND mdc_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            strSQL = "DELETE FROM composis " _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND cs_codart = " & CStrSQL(strCodart)

            Execute(strSQL)


            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes the article's lotcpro rows, keyed on lp_codart.
    ''' </summary>
    Public Overridable Function CancellaLotcpro(ByVal strDitta As String, _
            ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM lotcpro WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND lp_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes the article's lotcdef rows, keyed on ld_codart.
    ''' </summary>
    Public Overridable Function CancellaLotcdef(ByVal strDitta As String, _
            ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM lotcdef WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND ld_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Removes the article's accessory/substitute links in both directions. The first DELETE
    ''' removes links the article owns (apa_codart); the second removes links in which another
    ''' article points to it through apa_codartas.
    ''' </summary>
    Public Overridable Function CancellaArtacce(ByVal strDitta As String, _
            ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM artacce WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND apa_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            strSQL = "DELETE FROM artacce WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND apa_codart <> " & CStrSQL(strCodart) _
                        & " AND apa_codartas = " & CStrSQL(strCodart)

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes the article's promotion rows, the same rows GetDataApro loads.
    ''' </summary>
    Public Overridable Function CancellaArtprom(ByVal strDitta As String, _
            ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM artprom WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND apr_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes the article's artval rows; AggiornaArtval is the matching copy.
    ''' </summary>
    Public Overridable Function CancellaArtval(ByVal strDitta As String, _
            ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM artval WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND ax_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Detaches the article from artest without deleting the rows: ae_codart is set to NULL and
    ''' ae_ultagg to the client clock, formatted by CDataOraSQL from Date.Now.ToString.
    ''' </summary>
    Public Overridable Function UpdateArtest(ByVal strDitta As String, _
                                ByVal strCodart As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "UPDATE artest SET ae_codart = NULL, ae_ultagg = " & CDataOraSQL(Date.Now.ToString) _
                        & " WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND ae_codart = " & CStrSQL(strCodart)

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Copies the list rows with a blank lc_codcas from strCodartOld to strCodartNew in a single
    ''' INSERT ... SELECT. lc_codart becomes the new code, lc_ultagg the current time and lc_codcas
    ''' a blank; every other column is copied. The ORDER BY affects only the order of insertion.
    ''' </summary>
    Public Overridable Function AggiornaListini(ByVal strDitta As String, _
                                ByVal strCodartNew As String, _
                                ByVal strCodartOld As String) As Boolean

        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing
        Dim cat As Integer

        Try
            strSQL = "INSERT INTO listini (codditt, lc_codart, lc_codlavo, lc_conto, " _
                        & "lc_codvalu, lc_codtpro, lc_listino, lc_datagg, lc_tipo, " _
                        & "lc_prezzo, lc_datscad, lc_daquant, lc_aquant, lc_perqta, lc_unmis, " _
                        & "lc_note, lc_netto, lc_fase, lc_ultagg, lc_codcas, lc_coddest) " _
                        & "SELECT codditt, " & CStrSQL(strCodartNew) _
                        & ", lc_codlavo, lc_conto, lc_codvalu, lc_codtpro, lc_listino, " _
                        & "lc_datagg, lc_tipo, lc_prezzo, lc_datscad, lc_daquant, lc_aquant, " _
                        & "lc_perqta, lc_unmis, lc_note, lc_netto, lc_fase, " & CDataOraSQL(Now) _
                        & ", ' ', lc_coddest FROM listini WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND lc_codart = " & CStrSQL(strCodartOld) _
                        & " AND lc_codcas = ' ' " _
                        & "ORDER BY codditt, lc_codart, lc_codlavo, lc_conto, lc_coddest, lc_listino, lc_codvalu, " _
                        & "lc_codtpro, lc_datagg DESC, lc_daquant, lc_fase"

            Execute(strSQL)

            ' The accounts are read from the old code, which still holds the same rows and
            ' therefore the same accounts as the new copies; each one is stamped once.
            strSQL = "SELECT DISTINCT lc_conto " _
                    & " FROM listini WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND lc_codart = " & CStrSQL(strCodartOld) _
                    & " AND lc_codcas = ' ' AND lc_conto > 0 " _
                    & " ORDER BY lc_conto"

            ds = OpenRecordset(strSQL, , "LISTINI")

            For cat = 0 To ds.Tables("LISTINI").Rows.Count - 1
                UpdateTimeStampConto(strDitta, NTSCInt(ds.Tables("LISTINI").Rows(cat).Item("lc_conto")))
            Next

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes every list row of the article in unit strUnMis, whatever its lc_codcas. Returns True
    ''' only when Execute reports at least one deleted row, and False when nothing matched.
    ''' </summary>
    Public Overridable Function EliminaListiniNonValidiPerUnMis(ByVal strDitta As String, _
                                ByVal strCodart As String, _
                                ByVal strUnMis As String) As Boolean


        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM listini  " & _
                            "WHERE codditt = " & CStrSQL(strDitta) & _
                            "   AND lc_codart = " & CStrSQL(strCodart) & _
                            "   AND lc_unmis = " & CStrSQL(strUnMis)

            Return Execute(strSQL) > 0

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Copies the discount rows with so_clscar = 0 to the new code, with so_ultagg set to now. The
    ''' accounts of those rows are then read from the old code and stamped.
    ''' </summary>
    Public Overridable Function AggiornaSconti(ByVal strDitta As String, _
                                ByVal strCodartNew As String, _
                                ByVal strCodartOld As String) As Boolean

        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing
        Dim cat As Integer

        Try
            strSQL = "INSERT INTO sconti (codditt, so_codart, so_conto, so_coddest, so_clscan, " _
                        & "so_clscar, so_scont1, so_scont2, so_scont3, so_datagg, so_datscad, " _
                        & "so_codtpro, so_daquant, so_aquant, so_scont4, so_scont5, so_scont6, " _
                        & "so_unmis, so_fase, so_ultagg) " _
                        & "SELECT codditt, " & CStrSQL(strCodartNew) _
                        & ", so_conto, so_coddest, so_clscan, so_clscar, so_scont1, so_scont2, " _
                        & "so_scont3, so_datagg, so_datscad, so_codtpro, so_daquant, so_aquant, " _
                        & "so_scont4, so_scont5, so_scont6, so_unmis, so_fase, " _
                        & CDataOraSQL(Now) _
                        & " FROM sconti WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND so_codart = " & CStrSQL(strCodartOld) _
                        & " AND so_clscar = 0 " _
                        & "ORDER BY codditt, so_codart, so_conto, so_coddest, so_clscan, " _
                        & "so_clscar, so_datagg, so_codtpro, so_daquant"

            Execute(strSQL)

            strSQL = "SELECT DISTINCT so_conto " _
                    & " FROM sconti WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND so_codart = " & CStrSQL(strCodartOld) _
                    & " AND so_clscar = 0 AND so_conto > 0 " _
                    & " ORDER BY so_conto"

            ds = OpenRecordset(strSQL, , "SCONTI")

            For cat = 0 To ds.Tables("SCONTI").Rows.Count - 1
                UpdateTimeStampConto(strDitta, NTSCInt(ds.Tables("SCONTI").Rows(cat).Item("so_conto")))
            Next

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Copies the commission rows with per_clprar = 0 to the new code, with per_ultagg set to now.
    ''' The accounts with per_conto &gt; 0 are then stamped, read from the old code as in
    ''' AggiornaSconti.
    ''' </summary>
    Public Overridable Function AggiornaProvvigioni(ByVal strDitta As String, _
                                ByVal strCodartNew As String, _
                                ByVal strCodartOld As String) As Boolean

        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing
        Dim cat As Integer

        Try
            strSQL = "INSERT INTO perprov (codditt, per_codcage, per_codart, per_conto, " _
                        & "per_coddest, per_clpran, per_clprar, per_provv, " _
                        & "per_datagg, per_datscad, per_codtpro, per_vprovv, per_unmis, " _
                        & "per_ultagg) " _
                        & "SELECT codditt, per_codcage, " & CStrSQL(strCodartNew) _
                        & ", per_conto,per_coddest, per_clpran, per_clprar, per_provv, " _
                        & "per_datagg, per_datscad, per_codtpro, per_vprovv, per_unmis, " _
                        & CDataOraSQL(Now) _
                        & " FROM perprov WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND per_codart = " & CStrSQL(strCodartOld) _
                        & " AND per_clprar = 0 " _
                        & "ORDER BY codditt, per_codcage, per_codart, per_conto, " _
                        & "per_coddest, per_clpran, per_clprar, per_datagg, per_codtpro"
            Execute(strSQL)

            strSQL = "SELECT DISTINCT per_conto " _
                    & " FROM perprov WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND per_codart = " & CStrSQL(strCodartOld) _
                    & " AND per_clprar = 0 AND per_conto > 0 " _
                    & " ORDER BY per_conto"

            ds = OpenRecordset(strSQL, , "PERPROV")

            For cat = 0 To ds.Tables("PERPROV").Rows.Count - 1
                UpdateTimeStampConto(strDitta, NTSCInt(ds.Tables("PERPROV").Rows(cat).Item("per_conto")))
            Next

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Copies the artval rows to the new code, with ax_ultagg set to now and the other columns
    ''' unchanged.
    ''' </summary>
    Public Overridable Function AggiornaArtval(ByVal strDitta As String, _
                                ByVal strCodartNew As String, _
                                ByVal strCodartOld As String) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "INSERT INTO artval (codditt, ax_codart, ax_codvalu, ax_descr, ax_desint, " _
                        & "ax_ultagg, ax_note) " _
                        & "SELECT codditt, " & CStrSQL(strCodartNew) _
                        & ", ax_codvalu, ax_descr, ax_desint, " _
                        & CDataOraSQL(Now) _
                        & ", ax_note FROM artval WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND ax_codart = " & CStrSQL(strCodartOld) _
                        & " ORDER BY codditt, ax_codart, ax_codvalu"

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Copies the kit rows to the new code. ak_riga and ak_codfigli are kept, so the new kit lists
    ''' the same children in the same rows. artkit has no timestamp column in this list.
    ''' </summary>
    Public Overridable Function AggiornaKit(ByVal strDitta As String, _
                                ByVal strCodartNew As String, _
                                ByVal strCodartOld As String) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "INSERT INTO artkit (codditt, ak_codart, ak_riga, ak_codfigli, ak_unmis, ak_colli, ak_ump, " _
                    & "ak_quant, ak_desfigli) " _
                    & "SELECT codditt, " & CStrSQL(strCodartNew) _
                    & ", ak_riga, ak_codfigli, ak_unmis, ak_colli, ak_ump, ak_quant, ak_desfigli " _
                    & "FROM artkit WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND ak_codart = " & CStrSQL(strCodartOld) _
                    & " ORDER BY codditt, ak_codart, ak_riga, ak_codfigli"

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    'Conai
    Public Overridable Function AggiornaConai(ByVal strDitta As String, _
                                ByVal strCodartNew As String, _
                                ByVal strCodartOld As String) As Boolean

        ' Same copy as AggiornaKit, for artcona, whose column list has no ak_unmis or ak_colli.
        Dim strSQL As String = ""

        Try
            strSQL = "INSERT INTO artcona (codditt, ak_codart, ak_riga, ak_codfigli, ak_ump, " _
                    & "ak_quant, ak_desfigli) " _
                    & "SELECT codditt, " & CStrSQL(strCodartNew) _
                    & ", ak_riga, ak_codfigli, ak_ump, ak_quant, ak_desfigli " _
                    & "FROM artcona WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND ak_codart = " & CStrSQL(strCodartOld) _
                    & " ORDER BY codditt, ak_codart, ak_riga, ak_codfigli"

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Copies the per-warehouse settings to the new code. Unlike the other copies, am_ultagg is
    ''' taken from the old row rather than set to now. The tabs and extra spaces inside the string
    ''' are only whitespace in the SQL.
    ''' </summary>
    Public Overridable Function AggiornaArtMaga(ByVal strDitta As String, _
                                ByVal strCodartNew As String, _
                                ByVal strCodartOld As String) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "INSERT INTO artmaga (codditt, am_codart, am_codmaga, am_ubicaz, " _
                        & "      am_scomin, am_scomax, am_minord, am_polriord, " _
                        & "      am_ultagg, am_opnome, am_sublotto, am_maxlotto, " _
                        & "        am_ggragg, am_perragg, am_scosic, am_fase, " _
                        & "       am_ubicst, am_ubicpr, am_ubicri, am_ubicus, " _
                        & "       am_indrot, am_scominpk) " _
                        & " SELECT codditt, " & CStrSQL(strCodartNew) _
                        & ", am_codmaga, am_ubicaz, am_scomin, " _
                        & " " & vbTab & "   am_scomax, am_minord, am_polriord, am_ultagg, am_opnome, " _
                        & " " & vbTab & "   am_sublotto, am_maxlotto, am_ggragg, am_perragg, am_scosic, " _
                        & vbTab & "   am_fase, am_ubicst, am_ubicpr, am_ubicri, am_ubicus, " _
                        & "      am_indrot, am_scominpk  " _
                        & " FROM artmaga " _
                        & " WHERE codditt = " & CStrSQL(strDitta) _
                        & "   AND am_codart = " & CStrSQL(strCodartOld)
            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Copies the phases to the new code with af_ultagg set to now; the phase number, description
    ''' and planning columns stay the same.
    ''' </summary>
    Public Overridable Function AggiornaArtfasi(ByVal strDitta As String, _
                                ByVal strCodartNew As String, _
                                ByVal strCodartOld As String) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "INSERT INTO artfasi (codditt, af_codart, af_fase, af_descr, " _
                    & "af_codlavo, af_ultagg, af_opnome, af_livmindb, af_rrfence, af_fcorrlt, af_makebuy) " _
                    & "SELECT codditt, " & CStrSQL(strCodartNew) _
                    & ", af_fase, af_descr, af_codlavo, " & CDataOraSQL(Now) _
                    & ", af_opnome, af_livmindb, af_rrfence, af_fcorrlt, af_makebuy FROM artfasi WHERE codditt = " _
                    & CStrSQL(strDitta) _
                    & " AND af_codart = " & CStrSQL(strCodartOld) _
                    & " ORDER BY codditt, af_codart, af_fase"

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Copies the old article's attribute layout without its values. alv_valdouble and alv_codling
    ''' become 0; alv_desval, alv_valvari and alv_desvvar become NULL. alv_valdata, alv_valtext and
    ''' alv_valcombo are left out of the column list, so they take the column defaults.
    ''' </summary>
    Public Overridable Function AggiornaValarti(ByVal strDitta As String, _
                                ByVal strCodartNew As String, _
                                ByVal strCodartOld As String) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "INSERT INTO valarti (codditt, alv_codart, alv_ncampo, " _
                    & "alv_index, alv_valdouble, alv_tipcamp, alv_codtipa, " _
                    & "alv_desval, alv_descamp, alv_multi, alv_codvari, " _
                    & "alv_linkpr, alv_linkric, alv_gestling, alv_codling, " _
                    & "alv_valvari, alv_desvvar, alv_codartl, alv_flcamporic, alv_flurl) " _
                    & "SELECT codditt, " & CStrSQL(strCodartNew) _
                    & ", alv_ncampo, " _
                    & "alv_index, 0, alv_tipcamp, alv_codtipa, NULL, " _
                    & "alv_descamp, alv_multi, alv_codvari, alv_linkpr, " _
                    & "alv_linkric, alv_gestling, 0, NULL, NULL, alv_codartl, alv_flcamporic, alv_flurl " _
                    & "FROM valarti WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND alv_codart = " & CStrSQL(strCodartOld) _
                    & " ORDER BY codditt, alv_codart, alv_ncampo, " _
                    & "alv_index"

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Full copy of the attribute rows, every value column included, for when the new article
    ''' should keep the old one's values rather than only the layout AggiornaValarti copies.
    ''' </summary>
    Public Overridable Function AggiornaValarti_ParametriValori(ByVal strDitta As String, _
                                ByVal strCodartNew As String, _
                                ByVal strCodartOld As String) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "INSERT INTO valarti (codditt, alv_codart, alv_ncampo, " _
                    & "alv_index, alv_valdouble, alv_valdata, alv_valtext, alv_valcombo, alv_tipcamp, alv_codtipa, " _
                    & "alv_desval, alv_descamp, alv_multi, alv_codvari, " _
                    & "alv_linkpr, alv_linkric, alv_gestling, alv_codling, " _
                    & "alv_valvari, alv_desvvar, alv_codartl, alv_flcamporic, alv_flurl) " _
                    & "SELECT codditt, " & CStrSQL(strCodartNew) _
                    & ", alv_ncampo, " _
                    & "alv_index, alv_valdouble, alv_valdata, alv_valtext, alv_valcombo, " _
                    & "alv_tipcamp, alv_codtipa, " _
                    & "alv_desval, alv_descamp, alv_multi, alv_codvari, alv_linkpr, " _
                    & "alv_linkric, alv_gestling, alv_codling, " _
                    & "alv_valvari, alv_desvvar, alv_codartl, alv_flcamporic, alv_flurl " _
                    & "FROM valarti WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND alv_codart = " & CStrSQL(strCodartOld) _
                    & " ORDER BY codditt, alv_codart, alv_ncampo, " _
                    & "alv_index"

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Loads the article's promotion rows, each with descriptions of its apr_codtpro and
    ''' apr_coddpro codes, ordered by apr_codtpro.
    ''' </summary>
    Public Overridable Function GetDataApro(ByVal strDitta As String, ByVal strAproCodart As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT artprom.*, " _
                    & "tabtpro.tb_destpro as xx_codtpro, " _
                    & "tabdpro.tb_desdpro as xx_coddpro " _
                    & "FROM (artprom " _
                    & " LEFT JOIN tabtpro ON artprom.codditt = tabtpro.codditt AND artprom.apr_codtpro = tabtpro.tb_codtpro) " _
                    & "LEFT JOIN tabdpro ON artprom.codditt = tabdpro.codditt AND artprom.apr_coddpro = tabdpro.tb_coddpro " _
                    & "WHERE artprom.codditt = " & CStrSQL(strDitta) _
                    & " AND apr_codart = " & CStrSQL(strAproCodart) _
                    & " ORDER BY artprom.codditt, apr_codart, apr_codtpro"
            ds = OpenRecordset(strSQL, , "ARTPROM")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Loads the links the article owns in artacce, each with the linked article's description as
    ''' xx_codartas. A link to an article missing from artico gets a NULL description.
    ''' </summary>
    Public Overridable Function GetDataArta(ByVal strDitta As String, ByVal strArtaCodart As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT artacce.*, " _
                    & "artico.ar_descr as xx_codartas " _
                    & "FROM artacce " _
                    & " LEFT JOIN artico ON artacce.codditt = artico.codditt AND artacce.apa_codartas = artico.ar_codart " _
                    & "WHERE artacce.codditt = " & CStrSQL(strDitta) _
                    & " AND apa_codart = " & CStrSQL(strArtaCodart) _
                    & " ORDER BY artacce.codditt, apa_codart, apa_codartas"
            ds = OpenRecordset(strSQL, , "ARTACCE")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    'Conai
    Public Overridable Function GetDataCona(ByVal strDitta As String, ByVal strConaCodart As String, ByRef ds As DataSet) As Boolean
        ' Loads the artcona rows of a header article in ak_riga order, each with the description
        ' of its ak_codfigli article as xx_codfigli.
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT artcona.*, artico.ar_descr as xx_codfigli FROM artcona " _
                    & " LEFT JOIN artico ON artcona.codditt = artico.codditt AND artcona.ak_codfigli = artico.ar_codart " _
                    & "WHERE artcona.codditt = " & CStrSQL(strDitta) _
                    & " AND ak_codart = " & CStrSQL(strConaCodart) _
                    & " ORDER BY artcona.codditt, ak_riga"
            ds = OpenRecordset(strSQL, , "ARTCONA")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns a single row whose Riga is the highest ak_riga of the header, or NULL when the
    ''' header has no rows, because MAX without GROUP BY always yields one row.
    ''' </summary>
    Public Overridable Function GetMaxArtcona(ByVal strDitta As String, ByVal strCodcona As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT Max(ak_riga) As Riga FROM artcona WHERE codditt = " & CStrSQL(strDitta) & " AND ak_codart = " & CStrSQL(strCodcona)
            ds = OpenRecordset(strSQL, , "ARTCONA")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the lowest phase (af_fase) of the article, or an empty table when it has none.
    ''' </summary>
    Public Overridable Function GetArtfasi(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TOP 1 af_fase FROM artfasi" _
                    & " WHERE artfasi.codditt = " & CStrSQL(strDitta) _
                    & " AND af_codart = " & CStrSQL(strCodart) _
                    & " ORDER BY artfasi.codditt, af_codart, af_fase"

            ds = OpenRecordset(strSQL, , "ARTFASI")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Lists the attribute fields defined for a type. strCodtipa goes through NTSCInt, so only a
    ''' number is written into the SQL.
    ''' </summary>
    Public Overridable Function CheckAttributi(ByVal strDitta As String, ByVal strCodtipa As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT ct_codtipa, ct_ncampo FROM camtipa" _
                        & " WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND camtipa.ct_codtipa = " & NTSCInt(strCodtipa)

            ds = OpenRecordset(strSQL, , "CAMTIPA")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Loads the article's attribute values for type nValaCodtipa into VALARTI, creates them from
    ''' the camtipa template the first time, and then adds display columns. Returns False with a
    ''' message in strError when tabling has no row for an attribute's alv_codling; ds is already
    ''' filled at that point.
    ''' </summary>
    Public Overridable Function GetDataVala(ByVal strDitta As String, ByVal strValaCodart As String, ByVal nValaCodtipa As Integer, ByRef strError As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Dim strQuery As String = ""
        Dim strCodling As String = ""
        Dim dsTabling As DataSet = Nothing
        Dim cat As Integer

        Try
            ' The SELECT is kept in strQuery so it can be run again, unchanged, after the seeding
            ' inserts.
            strQuery = " SELECT valarti.codditt, alv_codart, alv_ncampo, alv_index, " _
                        & "alv_valdouble, alv_valdata, alv_valtext, " _
                        & "alv_valcombo, alv_tipcamp, alv_codtipa, " _
                        & "alv_desval, alv_descamp, alv_multi, alv_codvari, " _
                        & "alv_linkpr, alv_linkric, alv_gestling, " _
                        & "alv_codling, alv_valvari, alv_desvvar, alv_codartl, ar_descr as xx_codartl, " _
                        & "tb_desvari as xx_codvari, alv_flcamporic, alv_flurl" _
                        & " FROM (valarti" _
                        & " LEFT JOIN artico ON (valarti.codditt = artico.codditt) AND (valarti.alv_codartl = artico.ar_codart))" _
                        & " LEFT JOIN tabvari ON (valarti.codditt = tabvari.codditt) AND (valarti.alv_codvari = tabvari.tb_codvari)" _
                        & " WHERE valarti.codditt = " & CStrSQL(strDitta) _
                        & " AND alv_codart = " & CStrSQL(strValaCodart) _
                        & " AND alv_codtipa = " & nValaCodtipa

            ds = OpenRecordset(strQuery, , "VALARTI")

            ' With no values yet for this article and type, one valarti row is inserted per
            ' template field, with alv_index 0, alv_valdouble 0 and alv_codling 0. Single-value
            ' fields (ct_multi 'N') keep ct_multi. Multi-value fields (ct_multi 'S') are inserted
            ' with alv_multi 'F'. Fields with any other ct_multi are not seeded.
            If ds.Tables("VALARTI").Rows.Count = 0 Then
                strSQL = "INSERT INTO valarti (codditt, alv_codart, alv_ncampo, " _
                        & "alv_index, alv_valdouble, alv_tipcamp, alv_codtipa, " _
                        & "alv_descamp, alv_multi, alv_codvari, " _
                        & "alv_linkpr, alv_linkric, alv_gestling, alv_codling, " _
                        & " alv_flcamporic, alv_flurl) " _
                        & "SELECT " & CStrSQL(strDitta) _
                        & ", " & CStrSQL(strValaCodart) _
                        & ", ct_ncampo, " _
                        & "0, 0, ct_tipcamp, " _
                        & nValaCodtipa & ", ct_descamp, ct_multi, ct_codvari, " _
                        & "ct_linkpr, ct_linkric, ct_gestling, 0, ct_flcamporic, ct_flurl " _
                        & "FROM camtipa LEFT JOIN tabvari ON (camtipa.codditt = tabvari.codditt) AND (camtipa.ct_codvari = tabvari.tb_codvari) " _
                        & "WHERE camtipa.codditt = " & CStrSQL(strDitta) _
                        & " AND camtipa.ct_codtipa = " & nValaCodtipa _
                        & " AND camtipa.ct_multi = 'N'"

                Execute(strSQL)

                ' Second pass over the same template for the fields with ct_multi 'S'; apart from
                ' the alv_multi value it inserts the same columns as the first.
                strSQL = "INSERT INTO valarti (codditt, alv_codart, alv_ncampo, " _
                       & "alv_index, alv_valdouble, alv_tipcamp, alv_codtipa, " _
                       & "alv_descamp, alv_multi, alv_codvari, " _
                       & "alv_linkpr, alv_linkric, alv_gestling, alv_codling, alv_flcamporic, alv_flurl) " _
                       & "SELECT " & CStrSQL(strDitta) _
                       & ", " & CStrSQL(strValaCodart) _
                       & ", ct_ncampo, " _
                       & "0, 0, ct_tipcamp, " _
                       & nValaCodtipa & ", ct_descamp, 'F', ct_codvari, " _
                       & "ct_linkpr, ct_linkric, ct_gestling, 0, ct_flcamporic, ct_flurl " _
                       & "FROM camtipa LEFT JOIN tabvari ON (camtipa.codditt = tabvari.codditt) AND (camtipa.ct_codvari = tabvari.tb_codvari) " _
                       & "WHERE camtipa.codditt = " & CStrSQL(strDitta) _
                       & " AND camtipa.ct_codtipa = " & nValaCodtipa _
                       & " AND camtipa.ct_multi = 'S'"

                Execute(strSQL)

                ' Reloads so ds shows the seeded rows. If the template has no fields, the table
                ' stays empty and the loop below does nothing.
                ds = OpenRecordset(strQuery, , "VALARTI")
            End If

            ' Seven string columns that do not exist in the database are added for display; only
            ' xx_codling and xx_valcombo are filled here.
            ds.Tables("VALARTI").Columns.Add(New DataColumn("xx_codling", GetType(String)))
            ds.Tables("VALARTI").Columns.Add(New DataColumn("xx_tipovalore", GetType(String)))
            ds.Tables("VALARTI").Columns.Add(New DataColumn("xx_valore", GetType(String)))
            ds.Tables("VALARTI").Columns.Add(New DataColumn("xx_valorecmb", GetType(String)))
            ds.Tables("VALARTI").Columns.Add(New DataColumn("xx_destipa", GetType(String)))
            ds.Tables("VALARTI").Columns.Add(New DataColumn("xx_valore2", GetType(String)))
            ds.Tables("VALARTI").Columns.Add(New DataColumn("xx_valcombo", GetType(String)))

            For cat = 0 To ds.Tables("VALARTI").Rows.Count - 1
                ' alv_codling is written unquoted into a query run on the DBAZI database. Rows
                ' seeded above carry 0, so they look up tb_codling 0.
                strSQL = "SELECT tabling.* FROM tabling" _
                        & " WHERE tb_codling = " _
                        & NTSCStr(ds.Tables("VALARTI").Rows(cat).Item("alv_codling"))

                dsTabling = OpenRecordset(strSQL, DBTIPO.DBAZI, "TABLING")

                ' One attribute whose code has no tabling row is enough to stop the whole load,
                ' with False and the Italian message in strError.
                If dsTabling.Tables("TABLING").Rows.Count = 0 Then
                    strError = "Attenzione! Nessun dato trovato nella tabella tabling di ARCPROC. Inserire almeno una riga con descrizione in lingua."
                    Return False
                End If

                'Passo a vuoto il codice lingua, lato esterno faccio la projection sulla testata
                ds.Tables("VALARTI").Rows(cat).Item("xx_codling") = strCodling

                ' xx_valcombo joins the field number and the combo value with a dot. For example,
                ' alv_ncampo 3 and alv_valcombo 'R' give '3.R', the same form as the cod column of
                ' CaricaTipoCombo and GetArticoCmb, so the stored value can be matched against
                ' those lists.
                ds.Tables("VALARTI").Rows(cat).Item("xx_valcombo") = NTSCStr(ds.Tables("VALARTI").Rows(cat).Item("alv_ncampo")) _
                        & "." & NTSCStr(ds.Tables("VALARTI").Rows(cat).Item("alv_valcombo"))
            Next

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function GetMaxValarti(ByVal strDitta As String, ByVal strCampo As String, ByRef ds As DataSet) As Boolean
        Try
            ' Overload for when no article is given: the empty code restricts the query to rows
            ' stored with an empty alv_codart.
            Return GetMaxValarti(strDitta, "", strCampo, ds)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Returns, in column Indice, the highest alv_index among the multi-value rows (alv_multi 'S')
    ''' of field strCampo for the article, or NULL when there are none. It uses the same
    ''' customisation hook as GetDataApri, with ds at index 3.
    ''' </summary>
    Public Overridable Function GetMaxValarti(ByVal strDitta As String, ByVal strCodart As String, ByVal strCampo As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            'aggiunto per gestione personalizzazioni
            Dim oOut As Object = Nothing
            Dim oParamIn As New ArrayList(New Object() {strDitta, strCodart, strCampo, ds})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, oParamIn, oOut) = True Then
                ds = CType(oParamIn(3), DataSet)
                Return CBool(oOut)
            End If

            strSQL = "SELECT Max(alv_index) as Indice FROM valarti" _
                        & " WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND alv_codart = " & CStrSQL(strCodart) _
                        & " AND alv_ncampo = " & NTSCInt(strCampo) _
                        & " AND alv_multi = 'S'"

            ds = OpenRecordset(strSQL, , "VALARTI")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads the template definition of one field of one type; both numbers arrive as text and are
    ''' converted with NTSCInt.
    ''' </summary>
    Public Overridable Function GetCamtipa(ByVal strDitta As String, ByVal strCampo As String, ByVal strValaCodtipa As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT camtipa.* FROM camtipa" _
                        & " WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND ct_codtipa = " & NTSCInt(strValaCodtipa) _
                        & " AND ct_ncampo = " & NTSCInt(strCampo)

            ds = OpenRecordset(strSQL, , "CAMTIPA")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads the description of value strValVari of variant strCodVari. An empty table means the
    ''' value does not exist for that variant.
    ''' </summary>
    Public Overridable Function ValidaValVari(ByVal strDitta As String, ByVal strValVari As String, ByVal strCodVari As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT vv_desvvar FROM valvari " _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND vv_codvari = " & CStrSQL(strCodVari) _
                    & " AND vv_valvari = " & CStrSQL(strValVari)

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Lists every field defined in camtipa for type nValaCodtipa, with all of its columns.
    ''' </summary>
    Public Overridable Function ElencoAttributi(ByVal strDitta As String, ByVal nValaCodtipa As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM camtipa" _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND ct_codtipa = " & nValaCodtipa

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Combo source for every field of a type. codex is the raw value and val its description. cod
    ''' joins the field number and the value with a dot (field 3, value 'R' gives '3.R'), so equal
    ''' values of different fields stay distinct in one list.
    ''' </summary>
    Public Overridable Function CaricaTipoCombo(ByVal strDitta As String, ByVal lTipa As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT vt_valore as codex, vt_desval as val, cast(vt_ncampo  as varchar(5)) + '.' + vt_valore as cod " _
                        & "FROM comtipa " _
                        & " WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND vt_codtipa = " & lTipa

            'x dar modo di recuperare la descrizione della valorizzazione del menu
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Same columns as CaricaTipoCombo, restricted to the single field lCampo.
    ''' </summary>
    Public Overridable Function GetArticoCmb(ByVal strDitta As String, _
                                              ByVal lCampo As Integer, _
                                              ByVal lTipa As Integer, _
                                              ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT vt_valore as codex, vt_desval as val, cast(vt_ncampo  as varchar(5)) + '.' + vt_valore as cod " _
                        & "FROM comtipa " _
                        & " WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND vt_ncampo = " & lCampo _
                        & " AND vt_codtipa = " & lTipa
            'x dar modo di recuperare la descrizione della valorizzazione del menu
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads rel_maior and rel_pers of the release row whose rel_sw, compared in upper case, is
    ''' 'BUSINESS'.
    ''' </summary>
    Public Overridable Function GetRelease(ByVal strDitta As String, _
            ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT rel_maior, rel_pers " _
                    & "FROM release " _
                    & "WHERE UPPER(rel_sw) = 'BUSINESS'"

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Finds one combo entry by type, field and value. An empty table means strCodVal is not among
    ''' the values allowed for that field.
    ''' </summary>
    Public Overridable Function GetComtipa(ByVal strDitta As String, ByVal lCampo As Integer, _
                ByVal lTipa As Integer, ByVal strCodVal As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 vt_desval, vt_valore FROM comtipa WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND vt_codtipa = " & lTipa _
                    & " AND vt_ncampo = " & lCampo _
                    & " AND vt_valore = " & CStrSQL(strCodVal)

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns one combo entry of the field, whatever its value. With no ORDER BY, the database
    ''' decides which entry comes first.
    ''' </summary>
    Public Overridable Function GetComtipa2(ByVal strDitta As String, ByVal lCampo As Integer, _
                ByVal lTipa As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 vt_desval, vt_valore FROM comtipa WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND vt_codtipa = " & lTipa _
                    & " AND vt_ncampo = " & lCampo

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the substitute ('S') and accessory ('A') links around strCodart from dttIn. Each
    ''' input row names, in apa_codartas, an article that belongs to the group. For the enabled
    ''' types, every group member is linked to every other member and to strCodart. Finally, links
    ''' from articles outside the group to its members are removed. All of this runs in a single
    ''' transaction.
    ''' </summary>
    Public Overridable Function RicreaSuccedaneiAccessori(ByVal strDitta As String, ByVal strCodart As String, _
                ByVal bSucc As Boolean, ByVal bAcc As Boolean, ByVal dttIn As DataTable) As Boolean
        Dim strSQL As String = ""

        Dim dbConn As DbConnection = Nothing
        Dim cat As Integer
        Dim dttSuccAcc As New DataTable
        Dim rows() As DataRow
        Dim cat2 As Integer
        Dim strList As String = ""

        Try
            ' A dedicated connection and transaction: every Execute below passes dbConn, so all
            ' the deletes and inserts commit or roll back together.
            dbConn = ApriDB()
            ApriTrans(dbConn)

            ' Drops every link whose apa_codartas is strCodart, of any type and whatever bAcc and
            ' bSucc say; the loop recreates the ones wanted.
            strSQL = "DELETE FROM artacce WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND apa_codartas = " & CStrSQL(strCodart)
            Execute(strSQL, , dbConn)

            'Inserisco tutti i record letti
            For cat = 0 To dttIn.Rows.Count - 1

                'Elimino processo con flag non settato (sennò, magari, elimino le relazioni 
                'relative agli accessori se parto con i soli succedanei)
                If (NTSCStr(dttIn.Rows(cat)("apa_tipo")) = "A" And bAcc) Or (NTSCStr(dttIn.Rows(cat)("apa_tipo")) = "S" And bSucc) Then
                    ' For an input row of an enabled type, the member named in apa_codartas first
                    ' loses all of its own links of that type, so running the rebuild again does
                    ' not duplicate them.
                    strSQL = "DELETE FROM artacce " & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND apa_codart = " & CStrSQL(dttIn.Rows(cat)("apa_codartas")) & _
                             " AND apa_tipo = " & CStrSQL(dttIn.Rows(cat)("apa_tipo"))

                    Execute(strSQL, , dbConn)

                    ' rows holds every input row of the same type. Each one other than the current
                    ' member becomes a link from the current member to it, so the group ends up
                    ' fully linked. For example, with strCodart X and input rows A1 and A2, both
                    ' 'S' and bSucc True: A1 gets links to A2 and X, and A2 gets links to A1 and
                    ' X.
                    rows = dttIn.Select("apa_tipo = '" & NTSCStr(dttIn.Rows(cat)("apa_tipo")) & "'")
                    For cat2 = 0 To rows.Length - 1
                        If NTSCStr(rows(cat2)("apa_codartas")) <> NTSCStr(dttIn.Rows(cat)("apa_codartas")) Then
                            strSQL = "INSERT INTO artacce (codditt, apa_codart, apa_codartas, apa_tipo, " _
                                   & "apa_note, apa_ultagg, apa_opnome) VALUES (" & CStrSQL(dttIn.Rows(cat)("codditt")) _
                                   & ", " & CStrSQL(dttIn.Rows(cat)("apa_codartas")) _
                                   & ", " & CStrSQL(rows(cat2)("apa_codartas")) _
                                   & ", " & CStrSQL(dttIn.Rows(cat)("apa_tipo")) _
                                   & ", " & CStrSQL(dttIn.Rows(cat)("apa_note")) _
                                   & ", " & CDataSQL(Now) _
                                   & ", " & CStrSQL(oApp.User.Nome) & ")"
                            Execute(strSQL, , dbConn)
                        End If
                    Next

                    ' Then the current member is linked to strCodart itself, with the input row's
                    ' type and note. apa_ultagg gets the date from CDataSQL(Now), and apa_opnome
                    ' gets the current user's name.
                    strSQL = "INSERT INTO artacce (codditt, apa_codart, apa_codartas, apa_tipo, " _
                           & "apa_note, apa_ultagg, apa_opnome) VALUES (" & CStrSQL(dttIn.Rows(cat)("codditt")) _
                           & ", " & CStrSQL(dttIn.Rows(cat)("apa_codartas")) _
                           & ", " & CStrSQL(strCodart) _
                           & ", " & CStrSQL(dttIn.Rows(cat)("apa_tipo")) _
                           & ", " & CStrSQL(dttIn.Rows(cat)("apa_note")) _
                           & ", " & CDataSQL(Now) _
                           & ", " & CStrSQL(oApp.User.Nome) & ")"
                    Execute(strSQL, , dbConn)
                End If

                ' The list grows for every input row, including rows skipped by the flags. With
                ' the example above it ends as 'A1', 'A2', 'X' once strCodart is appended.
                strList &= CStrSQL(dttIn.Rows(cat)("apa_codartas")) & ", "
            Next

            strList &= CStrSQL(strCodart)

            'Cancello tutti i record di successori e accessori che sul nuovo articolo non sono da ricreare
            strSQL = "DELETE FROM artacce WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND apa_codart NOT IN (" & strList _
                    & ") AND apa_codartas IN (" & strList & ")"

            ' The DELETE built above removes links from articles outside the list to any article
            ' in it, so articles no longer in the group stop pointing at its members. With only
            ' one flag True it is limited to that type. With both True, or both False, every type
            ' is affected.
            If Not (bAcc And bSucc) Then
                If bAcc Then
                    strSQL &= " AND apa_tipo = 'A'"
                ElseIf bSucc Then
                    strSQL &= " AND apa_tipo = 'S'"
                End If
            End If

            Execute(strSQL, , dbConn)

            ' Commit first, then close the connection opened at the start.
            ChiudiTrans()
            dbConn.Close()

            Return True
        Catch ex As Exception
            ' On failure, the open transaction is rolled back and the connection closed before the
            ' error is rethrown.
            If IsInTrans() Then AnnullaTrans()
            If dbConn IsNot Nothing AndAlso dbConn.State = ConnectionState.Open Then dbConn.Close()

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads the distinct links that point, through apa_codartas, at any article in strQuery.
    ''' strQuery goes into IN ( ... ) as raw SQL, so it must already be a comma-separated list of
    ''' quoted codes, shaped like strList in RicreaSuccedaneiAccessori. The flags here come in the
    ''' order bAcc, bSucc, the reverse of RicreaSuccedaneiAccessori, and they filter the type by the
    ''' same rule.
    ''' </summary>
    Public Overridable Function CompletaSuccedaneiAccessori(ByVal strDitta As String, ByVal strQuery As String, _
                ByVal bAcc As Boolean, ByVal bSucc As Boolean, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT DISTINCT codditt, apa_codart, apa_codartas, apa_tipo FROM artacce " _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND apa_codartas IN (" & strQuery & ")"

            If Not (bAcc And bSucc) Then
                If bAcc Then
                    strSQL &= " AND apa_tipo = 'A'"
                ElseIf bSucc Then
                    strSQL &= " AND apa_tipo = 'S'"
                End If
            End If

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Builds the description path of a five-level article classification, joining the levels with
    ''' " / ". Each level is looked up with all the codes above it as part of its key, so level 3
    ''' uses clas1, clas2 and clas3. An empty code skips its level; a code with no row adds nothing,
    ''' but later levels are still tried.
    ''' </summary>
    Public Overridable Function GetArtclasDescr(ByVal strDitta As String, _
             ByVal strClas1 As String, ByVal strClas2 As String, _
             ByVal strClas3 As String, ByVal strClas4 As String, ByVal strClas5 As String) As String
        Dim strSQL As String = ""
        Dim strOut As String = ""
        Dim dttLokup As New DataTable

        Try
            ' For example, descriptions 'Food' for clas1 and 'Dairy' for clas2 give 'Food /
            ' Dairy'. A result that starts with " / " means level 1 added nothing while a later
            ' level was found.
            If strClas1 <> "" Then
                strSQL = "SELECT acl_descla1 FROM artclas1 WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND acl_codcla1 = " & CStrSQL(strClas1)
                dttLokup = OpenRecordset(strSQL)
                If dttLokup.Rows.Count > 0 Then
                    strOut = NTSCStr(dttLokup.Rows(0).Item("acl_descla1"))
                End If
                ' The table is emptied before the next level's query replaces it with a new
                ' result.
                dttLokup.Clear()
            End If
            If strClas2 <> "" Then
                strSQL = "SELECT acl_descla2 FROM artclas2 WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND acl_codcla1 = " & CStrSQL(strClas1) _
                        & " AND acl_codcla2 = " & CStrSQL(strClas2)
                dttLokup = OpenRecordset(strSQL)
                If dttLokup.Rows.Count > 0 Then
                    strOut = strOut & " / " & NTSCStr(dttLokup.Rows(0).Item("acl_descla2"))
                End If
                dttLokup.Clear()
            End If
            If strClas3 <> "" Then
                strSQL = "SELECT acl_descla3 FROM artclas3 WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND acl_codcla1 = " & CStrSQL(strClas1) _
                        & " AND acl_codcla2 = " & CStrSQL(strClas2) _
                        & " AND acl_codcla3 = " & CStrSQL(strClas3)
                dttLokup = OpenRecordset(strSQL)
                If dttLokup.Rows.Count > 0 Then
                    strOut = strOut & " / " & NTSCStr(dttLokup.Rows(0).Item("acl_descla3"))
                End If
                dttLokup.Clear()
            End If
            If strClas4 <> "" Then
                strSQL = "SELECT acl_descla4 FROM artclas4 WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND acl_codcla1 = " & CStrSQL(strClas1) _
                        & " AND acl_codcla2 = " & CStrSQL(strClas2) _
                        & " AND acl_codcla3 = " & CStrSQL(strClas3) _
                        & " AND acl_codcla4 = " & CStrSQL(strClas4)
                dttLokup = OpenRecordset(strSQL)
                If dttLokup.Rows.Count > 0 Then
                    strOut = strOut & " / " & NTSCStr(dttLokup.Rows(0).Item("acl_descla4"))
                End If
                dttLokup.Clear()
            End If
            If strClas5 <> "" Then
                strSQL = "SELECT acl_descla5 FROM artclas5 WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND acl_codcla1 = " & CStrSQL(strClas1) _
                        & " AND acl_codcla2 = " & CStrSQL(strClas2) _
                        & " AND acl_codcla3 = " & CStrSQL(strClas3) _
                        & " AND acl_codcla4 = " & CStrSQL(strClas4) _
                        & " AND acl_codcla5 = " & CStrSQL(strClas5)
                dttLokup = OpenRecordset(strSQL)
                If dttLokup.Rows.Count > 0 Then
                    strOut = strOut & " / " & NTSCStr(dttLokup.Rows(0).Item("acl_descla5"))
                End If
                dttLokup.Clear()
            End If

            Return strOut
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Lists the articles whose code is MODELLO followed by at least one more character. In LIKE
    ''' the underscore matches any single character, so both MODELLOX1 and MODELLO_1 qualify. cod
    ''' holds the code, and val holds the code and description joined by " - ".
    ''' </summary>
    Public Overridable Function ListaArticoliModello(ByVal strDitta As String) As DataTable
        Dim s As String = String.Empty
        Try

            s = "SELECT ar_codart AS cod, (ar_codart + ' - ' + ar_descr) AS val " & _
                " FROM artico " & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                " AND ar_codart LIKE 'MODELLO_%'"

            Return OpenRecordset(s)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, s, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Creates one EAN-13 barcode for an article that has none yet, inside its own transaction. It
    ''' inserts nothing, yet returns True, when the BC numerator is above 99999 or the article
    ''' already has a barcode. It returns False, after rolling back, only when GeneraEAN13 produces
    ''' an empty code.
    ''' </summary>
    Public Overridable Function GeneraBarcode(ByVal strDitta As String, ByVal strCodart As String, ByVal strUnmis As String, _
        ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean) As Boolean
        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing
        Dim nIndice As Integer
        Dim strEan13 As String = ""

        Dim dbConn As DbConnection = Nothing

        Dim strOraSys As String
        Dim dtmData As Date

        Try

            dbConn = ApriDB()
            ApriTrans(dbConn)

            'in transazione principe...
            If LegNuma(strDitta, "BC", " ", 0, True, dbConn) <= 99999 Then

                ' Reached only when LegNuma reads the BC numerator at 99999 or less, on the
                ' transaction's connection; that is the five-digit range GeneraEAN13 formats when
                ' bIndicod is False. The article's existing barcodes are read on the same
                ' connection.
                strSQL = "SELECT bc_codart FROM barcode WHERE " _
                        & "codditt = " & CStrSQL(strDitta) _
                        & " AND bc_codart = " & CStrSQL(strCodart) _
                        & " ORDER BY codditt, bc_code"

                ds = OpenRecordset(strSQL, , "BARCODE", , dbConn)

                If ds.Tables("BARCODE").Rows.Count = 0 Then
                    ' nIndice encodes the current time as HHMMSS: 14:05:09 gives 14*10000 + 5*100
                    ' + 9 = 140509. It is stored in both bc_orins and bc_oragg.
                    dtmData = Now
                    strOraSys = Format(dtmData, "HH:mm:ss")

                    nIndice = CLN__STD.NTSCInt(Mid(strOraSys, 1, 2)) * 10000
                    nIndice = nIndice + CLN__STD.NTSCInt(Mid(strOraSys, 4, 2)) * 100
                    nIndice = nIndice + CLN__STD.NTSCInt(Mid(strOraSys, 7, 2))

                    'generazione EAN13
                    strEan13 = GeneraEAN13(strDitta, strPrefixEAN13, bIndicod, dbConn)
                    ' GeneraEAN13 returns an empty string when it cannot build a 12-digit body
                    ' from the numerator, and in that case the numerator has not been advanced
                    ' either.
                    If strEan13 = "" Then
                        If IsInTrans() Then AnnullaTrans()
                        dbConn.Close()
                        Return False
                    End If

                    ' The new barcode gets quantity 1, type 'E' and the given unit; both bc_datins
                    ' and bc_datagg get today's date from Now.ToShortDateString.
                    strSQL = "INSERT INTO barcode (codditt, bc_codart, bc_datins, " _
                            & "bc_code, bc_unmis, bc_quant, bc_orins, bc_datagg, bc_oragg, bc_tipo) " _
                            & "VALUES (" _
                            & CStrSQL(strDitta) _
                            & ", " & CStrSQL(strCodart) _
                            & ", " & CDataSQL(Now.ToShortDateString()) _
                            & ", " & CStrSQL(strEan13) _
                            & ", " & CStrSQL(strUnmis) & ", 1, " _
                            & nIndice _
                            & ", " & CDataSQL(Now.ToShortDateString()) & ", " _
                            & nIndice & ", 'E')"

                    ' The insert runs on dbConn, so it commits together with the numerator update
                    ' GeneraEAN13 made through AggNuma.
                    Execute(strSQL, , dbConn)
                End If
            End If

            ChiudiTrans()
            dbConn.Close()

            Return True
        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()
            If dbConn.State = ConnectionState.Open Then dbConn.Close()

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Builds a 12-digit body, appends its check digit, and advances the BC numerator through
    ''' AggNuma only when a code is produced. It runs on the caller's connection, so it shares the
    ''' caller's transaction. Without bIndicod the body is '2', then the numerator in five digits,
    ''' then six zeros: numerator 42 gives body 200042000000 and code 2000420000008.
    ''' </summary>
    Public Overridable Function GeneraEAN13(ByVal strDitta As String, ByVal strPrefixEAN13 As String, _
            ByVal bIndicod As Boolean, ByVal dbConn As DbConnection) As String
        Dim strOut As String = ""
        Dim strCodice As String
        Dim nIndice As Integer
        Dim strCheck As String
        Dim strSQL As String = ""
        Dim nCiclo As Integer
        Dim strPrefix As String = strPrefixEAN13

        Try
            nIndice = LegNuma(strDitta, "BC", " ", 0, True, dbConn)
            nCiclo = nIndice

            If Not bIndicod Then
                strCodice = "2" & Format(nIndice, "00000") & "000000"
            Else
                ' prefisso inferiore a 12 cifre
                If Len(strPrefix) < 12 Then
                    ' When prefix plus numerator is shorter than 12 digits, zeros go after the
                    ' prefix until the total is 12. For example, prefix 80012 and numerator 42
                    ' give 800120000042.
                    If Len(strPrefix & nCiclo) < 12 Then
                        Do While Len(strPrefix & nCiclo) <> 12
                            strPrefix = strPrefix & "0"
                        Loop
                        strCodice = strPrefix & nCiclo
                        ' prefisso + nindice maggiore 12 cifre
                    ElseIf Len(strPrefix & nCiclo) > 12 Then
                        ' inizio a troncare indice
                        If Len(CStr(nCiclo)) > 1 Then
                            ' When prefix plus numerator is too long, the numerator's leading
                            ' digit is dropped repeatedly until the total is 12. For example,
                            ' prefix 80012345 and numerator 123456 give 23456 and then 3456, so
                            ' the body is 800123453456. Dropping can also swallow leading zeros
                            ' (105 becomes 5). If the numerator reaches 0, an empty string is
                            ' returned.
                            Do
                                nCiclo = NTSCInt(Right(CStr(nCiclo), Len(CStr(nCiclo)) - 1))
                                If nCiclo = 0 Then
                                    strOut = ""
                                    Return strOut
                                End If
                            Loop Until Len(strPrefix & nCiclo) = 12

                            strCodice = strPrefix & nCiclo
                        Else
                            ' A single-digit numerator cannot be shortened further, so the body is
                            ' the prefix alone, cut to 12 characters.
                            strCodice = Left(strPrefix, 12)
                        End If
                    Else
                        ' prefisso + nindice uguale 12 cifre
                        strCodice = strPrefix & nCiclo
                    End If
                    ' prefisso di almeno 12 cifre, troncare a 12
                Else
                    ' A prefix of 12 or more characters is used alone, cut to 12. The numerator
                    ' does not appear in the code, but it is still advanced below.
                    If Len(strPrefix) > 12 Then
                        strCodice = Left(strPrefix, 12)
                    Else
                        strCodice = strPrefix
                    End If

                End If
            End If

            'Calcolo del check digit
            strCheck = CheckDigit(strCodice & "0")

            ' CheckDigit ignores the last character of its argument, which is why a placeholder 0
            ' was appended to the 12-digit body. AggNuma receives nIndice, the value read at the
            ' start, whatever part of it ended up in the code.
            If strCheck <> "" Then
                strCodice = strCodice & strCheck
                strOut = strCodice
                ' recupera e aggiorna numeratore .....
                AggNuma(strDitta, "BC", " ", 0, nIndice, True, True, , dbConn)
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

        Return strOut
    End Function

    ''' <summary>
    ''' Computes the EAN-13 check digit over every character except the last. Digits in even
    ''' positions are weighted 3 and odd positions 1; the check digit is 10 minus the last digit of
    ''' the sum, and Right turns 10 into 0. For body 400638133393: the odd positions sum to
    ''' 4+0+3+1+3+9 = 20, the even ones to 0+6+8+3+3+3 = 23, times 3 is 69, total 89, so the check
    ''' digit is 10 - 9 = 1.
    ''' </summary>
    Public Overridable Function CheckDigit(ByVal strCodice As String) As String
        Dim strOut As String = ""
        Dim nElem As Integer
        Dim nIndice As Integer
        Dim nPari As Integer
        Dim nDisp As Integer
        Dim nCheck As Integer
        Dim strSQL As String = ""

        Try

            strOut = ""
            nPari = 0
            nDisp = 0
            ' The loop stops at Len - 1, so the last character passed in never counts; callers
            ' append a placeholder digit for that position.
            For nIndice = 1 To Len(strCodice) - 1
                nElem = NTSCInt(Mid(strCodice, nIndice, 1))
                If nIndice Mod 2 = 0 Then
                    nPari = nPari + nElem
                Else
                    nDisp = nDisp + nElem
                End If
            Next

            nPari = nPari * 3
            nCheck = nPari + nDisp
            strOut = Right(NTSCStr(10 - NTSCInt(Right(NTSCStr(nCheck), 1))), 1)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

        Return strOut
    End Function

    ''' <summary>
    ''' Reads the tabaext rows with tb_tipork 'A'. When there are none, the table is cleared,
    ''' disposed and False returned, so the caller must not use dttTmp after a False result.
    ''' </summary>
    Public Overridable Function GetTabaext(ByVal strDitta As String, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM tabaext WHERE codditt = " & CStrSQL(strDitta) & " AND tb_tipork = 'A'"
            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the BSVEBOLL option SpezzaDocArt62Deterior is set to anything other than
    ''' '0' under OPZIONI or OPZIONIDOC, either with an empty rp_idaz or with this company's code.
    ''' The query runs on the DBAZI database, and TOP 1 is enough because only whether a row exists
    ''' matters.
    ''' </summary>
    Public Overridable Function ArticoliDeteriorabili(ByVal strDitta As String) As Boolean

        Dim strSQL As String = ""
        Dim dttTmp As DataTable

        Try
            strSQL = "SELECT TOP 1 rp_liv1 FROM REGPROP " & _
                     " WHERE rp_liv1 = 'BSVEBOLL' " & _
                     "   AND rp_liv2 IN ('OPZIONI', 'OPZIONIDOC') " & _
                     "    AND rp_idaz IN ('', " & CLN__STD.CStrSQL(strDitta) & ")" & _
                     "    AND rp_nomprop = 'SpezzaDocArt62Deterior'" & _
                     "    AND rp_valprop <> '0' "

            dttTmp = OpenRecordset(strSQL, DBTIPO.DBAZI)

            Return (dttTmp.Rows.Count > 0)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

End Class
