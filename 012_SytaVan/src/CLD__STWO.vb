' Builds SQL text by string concatenation and runs it against the database for several callers.
' Reads come back as a DataTable or DataSet through OpenRecordset, while inserts and updates on
' cract, cractopp, opportun, SCADEN, testoff and ttcampispw go through Execute. Most lookups take
' a company code, strDitta, and put it into a codditt filter. Several other methods receive a
' caller's finished SELECT and only prepend columns, splice in a filter or append an ORDER BY, so
' they depend on the exact wording of that text. The class holds no state of its own, and nothing
' in it forces an order between its methods. Every method uses the same Try/Catch, which turns any
' exception into an NTSException built from the error, this object and the SQL text last assigned.
Imports SytaVan.CLN__STD

''' <summary>
''' No fields are declared, so each call works only from its arguments plus oApp, the clock and the
''' settings read through GetSettingBus. Every method is Overridable, so a subclass can replace one
''' query and keep the rest. Every method except GetTipoSend returns Boolean and, when it returns at
''' all, returns True. A caller therefore learns of failure only through the NTSException thrown
''' from the Catch blocks, never through a False result.
''' </summary>
Public Class CLD__STWO
    Inherits CLD__BASE

    ''' <summary>
    ''' Looks up pr_pathmod in preimod for one company, model type, language code and reminder
    ''' number, and hands back the trimmed value of the first matching row in strOut.
    ''' </summary>
    Public Overridable Function BncgstscGetNomeFileModello(ByVal strDitta As String, ByVal nTipoModello As Integer, ByVal nCodlingScadenConto As Integer, ByVal nSollecito As Integer, ByRef strOut As String) As Boolean
        Dim strSQL As String = ""
        Dim dttRst As New DataTable
        Try
            ' strOut is cleared before the query so that, when no preimod row matches, the caller
            ' gets an empty string rather than whatever it passed in. The method returns True in
            ' both cases, so the empty string is the only not-found signal.
            strOut = ""
            ' All four keys must match. strDitta goes through CStrSQL, while the three integers
            ' are written with ToString as bare numbers, so a combination with no row gives zero
            ' rows rather than an error.
            strSQL = "SELECT pr_pathmod FROM preimod " & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                " AND pr_codtpmo = " & nTipoModello.ToString & _
                " AND pr_codling = " & nCodlingScadenConto.ToString & _
                " AND pr_nsollec = " & nSollecito.ToString
            dttRst = OpenRecordset(strSQL)
            If dttRst.Rows.Count > 0 Then
                ' Only row 0 is read. If several preimod rows share the four keys, the first one
                ' the unsorted query returns wins. ToString on a NULL pr_pathmod gives an empty
                ' string before Trim, so a NULL path and a missing row look the same to the
                ' caller.
                strOut = dttRst.Rows(0)("pr_pathmod").ToString.Trim
            End If
            dttRst.Clear()
            Return True
        Catch Err As Exception
            ' GestError receives the caught exception, this instance, the SQL text and
            ' oApp.InfoError, and its result becomes the NTSException that is thrown. strSQL is
            ' assigned before OpenRecordset runs, so an error there reports the exact query that
            ' failed. Every later method ends with this same pattern.
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Turns a caller's SELECT over SCADEN into an UPDATE that adds one to sc_sollec on the same
    ''' rows. When nSollec is 0 or more, the rows are first restricted to those whose current
    ''' sc_sollec equals it. The SELECT's column list and any ORDER BY are dropped, and only its
    ''' FROM and WHERE parts survive. When nSollec is used, strSQL must contain ' WHERE ' spelled
    ''' exactly that way, upper case with a space on each side, because that search is
    ''' case-sensitive. ' FROM ' may be written in any case.
    ''' </summary>
    Public Overridable Function BncgstscIncrementaSollecito(ByVal strDitta As String, ByVal strSQL As String, ByVal nSollec As Integer) As Boolean
        Dim nPos As Integer = 0
        Try
            ' A value of -1 or less means no reminder filter. Otherwise the condition is spliced
            ' in right after the first ' WHERE ', so it is ANDed in front of whatever the caller's
            ' WHERE already holds. nPos + 7 is the index just past the seven characters of ' WHERE
            ' '.
            If nSollec > -1 Then
                nPos = strSQL.IndexOf(" WHERE ")
                ' Example: 'SELECT a FROM SCADEN WHERE b = 1 ORDER BY c' with nSollec 2 becomes
                ' 'SELECT a FROM SCADEN WHERE  sc_sollec = 2 AND b = 1 ORDER BY c'. The doubled
                ' space after WHERE comes from the leading space of the inserted text and is only
                ' whitespace.
                strSQL = strSQL.Substring(0, nPos + 7) & " sc_sollec = " & nSollec.ToString & " AND " & strSQL.Substring(nPos + 7)
            End If
            ' Everything before the first ' FROM ' is cut away. The position is found on an
            ' upper-cased copy, so 'from' or 'From' also match, and the index holds for the
            ' original string because ToUpper keeps the length. In the example the text is now
            ' 'FROM SCADEN WHERE  sc_sollec = 2 AND b = 1 ORDER BY c'.
            strSQL = strSQL.Substring(strSQL.ToUpper.IndexOf(" FROM ")).Trim

            ' Putting the UPDATE head in front of the kept FROM gives the 'UPDATE SCADEN SET ...
            ' FROM SCADEN WHERE ...' form. Any joins in the caller's FROM therefore stay available
            ' to its WHERE when choosing which rows to increment.
            strSQL = "UPDATE SCADEN SET sc_sollec = (sc_sollec + 1) " & strSQL
            ' 04/03/2019, togliere l'order
            If strSQL.ToUpper.IndexOf("ORDER BY") > -1 Then
                strSQL = strSQL.Substring(0, strSQL.ToUpper.IndexOf("ORDER BY")).Trim
            End If
            ' The row count from Execute is not read, so the method returns True whether zero or
            ' many rows were incremented.
            Execute(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads le_conto from leads for the lead whose le_codlead equals lConto in company strDitta.
    ''' The result lands in the DataSet ds through the OpenRecordset overload given the name
    ''' 'LEADS', and an unknown lead yields no row rather than an error.
    ''' </summary>
    Public Overridable Function CercaContoDaLead(ByVal strDitta As String, ByVal lConto As Integer, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT le_conto FROM leads " & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                " AND le_codlead = " & lConto

            ds = OpenRecordset(strSQL, , "LEADS")

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Loads the anaext rows of one record, choosing the key from strElseTipocl. 'C' matches
    ''' ax_conto to the row's an_conto with ax_tipork 'C', and 'L' matches ax_codlead to its
    ''' le_codlead with ax_tipork 'L'. Each choice also needs its own flag, bGestAnaExtAnagra or
    ''' bGestAnaExtLeads, to be True. dtr must carry the column that the chosen branch reads.
    ''' </summary>
    Public Overridable Function GetAnaext(ByVal strDitta As String, ByVal strElseTipocl As String, ByVal bGestAnaExtAnagra As Boolean, ByVal bGestAnaExtLeads As Boolean, ByVal dtr As DataRow, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            ' The two If blocks test different letters, so at most one of them assigns strSQL.
            ' With any other letter, or with the matching flag False, strSQL keeps its empty
            ' starting value, and that empty text is what reaches OpenRecordset.
            If strElseTipocl = "C" And bGestAnaExtAnagra Then
                strSQL = "SELECT * FROM anaext " & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND ax_conto = " & NTSCInt(dtr("an_conto")) & _
                        " AND ax_tipork = 'C'"
            End If
            If strElseTipocl = "L" And bGestAnaExtLeads Then
                strSQL = "SELECT * FROM anaext " & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND ax_codlead = " & NTSCInt(dtr("le_codlead")) & _
                        " AND ax_tipork = 'L'"
            End If

            ' The same ds variable is replaced, not merged, so anything the caller had in it
            ' before is no longer referenced through ds after the call.
            ds = OpenRecordset(strSQL, , "ANAEXT")

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns a single column, NOTEARTICOLO: the ar_note of the article that strCodart's
    ''' ar_codroot points to. It is found by joining artico to itself on company and ar_codroot =
    ''' ar_codart. Because the join is LEFT, an article whose root code matches no artico row still
    ''' returns a row with NOTEARTICOLO NULL, while an unknown strCodart returns no row.
    ''' </summary>
    Public Overridable Function GetArtico(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT artico_1.ar_note As NOTEARTICOLO" & _
                        " FROM artico" & _
                        " LEFT JOIN artico As artico_1 ON artico.codditt = artico_1.codditt" & _
                        " AND artico.ar_codroot = artico_1.ar_codart " & _
                        "WHERE artico.codditt = " & CStrSQL(strDitta) & _
                        " AND artico.ar_codart = " & CStrSQL(strCodart)
            ds = OpenRecordset(strSQL, , "ARTICO")

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads ar_gesvar for article strMateriale together with an_descr1 of the anagra account whose
    ''' an_conto equals the article's ar_forn. The LEFT JOIN keeps the article row, with a NULL
    ''' an_descr1, when ar_forn matches no account.
    ''' </summary>
    Public Overridable Function GetArticoVar(ByVal strDitta As String, ByVal strMateriale As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT ar_gesvar, an_descr1 FROM artico" & _
                        " LEFT JOIN anagra ON artico.codditt = anagra.codditt" & _
                        " AND artico.ar_forn = anagra.an_conto " & _
                        "WHERE artico.codditt = " & CStrSQL(strDitta) & _
                        " AND ar_codart = " & CStrSQL(strMateriale)
            ds = OpenRecordset(strSQL, , "ARTICO")

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Fetches tb_tipolc and tb_prevcons of the tabtaco row that cract record lCodcrac points to
    ''' through ca_codtaco, plus the record's own ca_status. The INNER JOIN means a cract row whose
    ''' ca_codtaco has no tabtaco row returns nothing. The company test is applied on the tabtaco
    ''' side and carried to cract by the join condition.
    ''' </summary>
    Public Overridable Function GetCract(ByVal strDitta As String, ByVal lCodcrac As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "select tb_tipolc, tb_prevcons, ca_status from  cract " &
                        "inner join tabtaco on cract.codditt = tabtaco.codditt " &
                        "and cract.ca_codtaco = tabtaco.tb_codtaco  where  tabtaco.codditt = " &
                        CStrSQL(strDitta) & " and ca_codcrac = " & lCodcrac

            ds = OpenRecordset(strSQL, , "CRACT")

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Runs a SELECT supplied by the caller, optionally with extra leading columns. When
    ''' strSelectEx is not blank, it is inserted right after SELECT. Substring(7) drops the first
    ''' seven characters, which must be exactly 'SELECT ' for the result to make sense. A strSQL
    ''' shorter than seven characters makes Substring throw, and the Catch turns that into an
    ''' NTSException.
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, ByVal strSQL As String, ByVal strSelectEx As String, ByRef dttOut As DataTable) As Boolean
        Try
            If strSelectEx.Trim <> "" Then
                ' Example: strSQL 'SELECT a FROM t' with strSelectEx 'b, c' becomes 'SELECT b, c,
                ' a FROM t'. The extra columns therefore come before the caller's own columns in
                ' the result.
                strSQL = "SELECT " & strSelectEx & ", " & strSQL.Substring(7)
            End If
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Applies the same column prefix as GetData, then the optional reminder filter of
    ''' BncgstscIncrementaSollecito. With nSollec 0 or more, ' sc_sollec = n AND ' is spliced right
    ''' after the first ' WHERE '. The splice is identical in both methods. So if the same base
    ''' query and nSollec are later passed to BncgstscIncrementaSollecito, its UPDATE targets the
    ''' rows read here, as long as the data has not changed in between.
    ''' </summary>
    Public Overridable Function GetDataBncgstsc(ByVal strDitta As String, ByVal strSQL As String, ByVal strSelectEx As String, ByVal nSollec As Integer, ByRef dttOut As DataTable) As Boolean
        Dim nPos As Integer = 0
        Try
            If strSelectEx.Trim <> "" Then
                strSQL = "SELECT " & strSelectEx & ", " & strSQL.Substring(7)
            End If
            ' The splice runs after the column prefix. The prefix only changes text before FROM,
            ' so the first ' WHERE ' is still the caller's, unless strSelectEx itself contains '
            ' WHERE ', for example inside a subquery column.
            If nSollec > -1 Then
                nPos = strSQL.IndexOf(" WHERE ")
                strSQL = strSQL.Substring(0, nPos + 7) & " sc_sollec = " & nSollec.ToString & " AND " & strSQL.Substring(nPos + 7)
            End If
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '<<20066>>
    Public Overridable Function GetDataBncrstam(ByVal strDitta As String, ByVal strSelectEx As String, ByVal bStawckRuolodest As Boolean, ByVal bStawckDestconruolo As Boolean, ByVal bGestAnaExtAnagra As Boolean, ByVal bGestAnaExtLeads As Boolean, ByVal strStawCodruolo As String, ByVal nTipoQuery As Integer, ByVal strQueryIn As String, ByVal strOp_Oggetto As String, ByVal strCa_Oggetto As String, ByRef dttOut As DataTable) As Boolean
        ' Builds one of three listings and returns it with seven extra empty columns. nTipoQuery 0
        ' lists leads, 1 lists opportun rows with their lead, and 2 lists cract rows with their
        ' lead, opportunity and up to eight organig people. strQueryIn is appended straight after
        ' the company test of each WHERE, so it must be empty or start with a connector such as '
        ' AND'. strOp_Oggetto and strCa_Oggetto add subject filters for types 1 and 2. Every
        ' variant ends its FROM with a LEFT JOIN to TTSUBQCRM on company, conto, coddest and lead
        ' code.
        Dim bGestRuoli As Boolean
        Dim i As Integer = 0
        Dim p As Integer = 0
        Dim c As Integer = 0
        Dim strFrom As String = ""
        Dim strSQL As String = ""
        Dim strSQLUnion As String = ""
        Dim strFromUnion As String = ""
        Dim strWhere As String = ""
        Dim strWhereUnion As String = ""
        Dim strA As String = ""
        Dim strL As String = ""
        Try
            ' The AttivaRuoliMultipli option is read with default '0' and decides whether role
            ' matching also consults orgaruoli. CBool('0') is False, so unless the setting holds a
            ' true value, only organig.og_codruaz is compared with strStawCodruolo.
            bGestRuoli = CBool(GetSettingBus("OPZIONI", ".", ".", "AttivaRuoliMultipli", "0", ".", "0"))

            '10001646
            If nTipoQuery = 0 Then

                ' Without role filtering, anaext is always joined, but its columns are selected
                ' only when bGestAnaExtLeads is True. The contact columns that the other shapes
                ' fill from organig or tabcont come back here as literal empty strings, with
                ' og_progr as Null. This keeps names such as tb_descont, og_sede and og_email
                ' present even though no organig row is joined.
                If bStawckRuolodest = False And bStawckDestconruolo = False Then
                    strSQL = "SELECT leads.*, " & NTSCStr(IIf(bGestAnaExtLeads = True, " anaext.*,", "")) & " tb_deszone, tb_descate, tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, anagra.an_descr1, anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, '' as tb_descont, '' as tb_descont2, '' as tb_titolo, '' as og_sede, '' as og_divis, '' as og_rep, '' as og_telef, '' as og_fax, '' as og_email, '' As og_descont, '' As og_descont2, '' as og_titolo, dd_nomdest, tb_descana, tb_descptr, anagra_3.an_descr1 As an_descr1_3, tb_desperv, tb_desling, Null as og_progr FROM"
                    ' The fifteen opening parentheses match the fifteen joins that end in ')',
                    ' from anaext to tabling; the TTSUBQCRM join closes none. Adding or removing a
                    ' join inside the chain means changing the number of leading parentheses by
                    ' one.
                    strFrom = " (((((((((((((((leads " & _
                                             "LEFT JOIN anaext ON leads.codditt = anaext.codditt " & _
                                                "AND leads.le_codlead = anaext.ax_codlead) " & _
                                             "LEFT JOIN tabzone ON leads.codditt = tabzone.codditt " & _
                                                "AND leads.le_zona = tabzone.tb_codzone) " & _
                                             "LEFT JOIN tabcate ON leads.codditt = tabcate.codditt " & _
                                                "AND leads.le_categ = tabcate.tb_codcate) " & _
                                             "LEFT JOIN tabcage ON leads.codditt = tabcage.codditt " & _
                                                "AND leads.le_agente = tabcage.tb_codcage) " & _
                                             "LEFT JOIN tabcage AS tabcage_1 ON leads.codditt = tabcage_1.codditt " & _
                                                "AND leads.le_agente2 = tabcage_1.tb_codcage) " & _
                                             "LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt " & _
                                                "AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                             "LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat) " & _
                                             "LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt " & _
                                                "AND tabcage.tb_codforn = anagra_1.an_conto) " & _
                                             "LEFT JOIN anagra ON leads.codditt = anagra.codditt " & _
                                                "AND leads.le_conto = anagra.an_conto) " & _
                                             "LEFT JOIN destdiv ON leads.codditt = destdiv.codditt " & _
                                                "AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest) " & _
                                             "LEFT JOIN tabcana ON leads.codditt = tabcana.codditt " & _
                                                "AND leads.le_codcana = tabcana.tb_codcana) " & _
                                             "LEFT JOIN tabcptr ON leads.codditt = tabcptr.codditt " & _
                                                "AND leads.le_codcptr = tabcptr.tb_codcptr) " & _
                                             "LEFT JOIN anagra AS anagra_3 ON leads.codditt = anagra_3.codditt " & _
                                                "AND leads.le_codpartn = anagra_3.an_conto) " & _
                                             "LEFT JOIN tabperv ON leads.codditt = tabperv.codditt " & _
                                                "AND leads.le_codperv = tabperv.tb_codperv) " & _
                                             "LEFT JOIN tabling ON leads.le_codling = tabling.tb_codling) " & _
                                         "LEFT JOIN TTSUBQCRM ON leads.codditt = TTSUBQCRM.codditt " & _
                                            "AND leads.le_conto = TTSUBQCRM.sc_conto " & _
                                            "AND leads.le_coddest = TTSUBQCRM.sc_coddest " & _
                                            "AND leads.le_codlead = TTSUBQCRM.sc_codlead"
                    ' strQueryIn is concatenated directly after the company test. For example, '
                    ' AND le_zona = 3' produces ' WHERE leads.codditt = <company> AND le_zona =
                    ' 3'.
                    strWhere = " WHERE leads.codditt = " & CStrSQL(strDitta) & strQueryIn

                ElseIf bStawckRuolodest = True And bStawckDestconruolo = True Then

                    ' With both flags True, each lead is joined to its organig contacts and kept
                    ' only when a contact has the role strStawCodruolo. A lead therefore appears
                    ' once per matching contact, and a lead with none is dropped by the WHERE
                    ' despite the LEFT JOIN. The CASE gives le_usaem the contact's og_usaem and
                    ' falls back to the lead's own le_usaem only when og_usaem is NULL.
                    strSQL = "SELECT le_codlead, le_titolo, le_descr1, le_descr2, le_indir, le_cap, le_citta, le_prov, le_stato, le_codfis, le_pariva, le_opinc, le_siglaric, le_telef, le_faxtlx, le_cell, le_email, le_contatt, le_status, le_conto, le_coddest, le_zona, le_categ, le_agente, le_codcana, le_codcptr, le_codpartn, le_codling, le_note, le_abi, le_banc1, le_cab, le_banc2, le_listino, le_clascon, le_website, le_webuid, le_webpwd, le_note2, le_ultagg, le_opnome, CASE WHEN organig.og_usaem IS NULL THEN leads.le_usaem ELSE organig.og_usaem END As le_usaem," & NTSCStr(IIf(bGestAnaExtLeads = True, " anaext.*,", "")) & " tabzone.tb_deszone, tabcate.tb_descate, tabstat.tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, organig.og_descont as tb_descont, organig.og_descont2 as tb_descont2, tabcont.tb_titolo as tb_titolo, organig.og_sede as og_sede, organig.og_divis as og_divis, organig.og_rep as og_rep, organig.og_telef as og_telef, organig.og_fax as og_fax, organig.og_email as og_email, organig.og_descont As og_descont, organig.og_descont2 As og_descont2, organig.og_titolo as og_titolo, dd_nomdest, tb_descana, tb_descptr, anagra_3.an_descr1 As an_descr1_3, tb_desperv, tb_desling, og_progr FROM"
                    ' This chain has seventeen leading parentheses: the fifteen joins of the plain
                    ' list plus organig and tabcont. tabcont is reached through organig's
                    ' og_codcont, so it must stay after the organig join.
                    strFrom = " (((((((((((((((((leads " & _
                                             "LEFT JOIN anaext ON leads.codditt = anaext.codditt " & _
                                                "AND leads.le_codlead = anaext.ax_codlead) " & _
                                             "LEFT JOIN organig ON leads.codditt = organig.codditt " & _
                                                "AND leads.le_codlead = organig.og_codlead) " & _
                                             "LEFT JOIN tabcont ON tabcont.codditt = organig.codditt " & _
                                                "AND tabcont.tb_codcont = organig.og_codcont) " & _
                                             "LEFT JOIN tabzone ON leads.codditt = tabzone.codditt " & _
                                                "AND leads.le_zona = tabzone.tb_codzone) " & _
                                             "LEFT JOIN tabcate ON leads.codditt = tabcate.codditt " & _
                                                "AND leads.le_categ = tabcate.tb_codcate) " & _
                                             "LEFT JOIN tabcage ON leads.codditt = tabcage.codditt " & _
                                                "AND leads.le_agente = tabcage.tb_codcage) " & _
                                             "LEFT JOIN tabcage AS tabcage_1 ON leads.codditt = tabcage_1.codditt " & _
                                                "AND leads.le_agente2 = tabcage_1.tb_codcage) " & _
                                             "LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt " & _
                                                "AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                             "LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat) " & _
                                             "LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt " & _
                                                "AND tabcage.tb_codforn = anagra_1.an_conto) " & _
                                             "LEFT JOIN anagra ON leads.codditt = anagra.codditt " & _
                                                "AND leads.le_conto = anagra.an_conto) " & _
                                             "LEFT JOIN destdiv ON leads.codditt = destdiv.codditt " & _
                                                "AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest) " & _
                                             "LEFT JOIN tabcana ON leads.codditt = tabcana.codditt " & _
                                                "AND leads.le_codcana = tabcana.tb_codcana) " & _
                                             "LEFT JOIN tabcptr ON leads.codditt = tabcptr.codditt " & _
                                                "AND leads.le_codcptr = tabcptr.tb_codcptr) " & _
                                             "LEFT JOIN anagra AS anagra_3 ON leads.codditt = anagra_3.codditt " & _
                                                "AND leads.le_codpartn = anagra_3.an_conto) " & _
                                             "LEFT JOIN tabperv ON leads.codditt = tabperv.codditt " & _
                                                "AND leads.le_codperv = tabperv.tb_codperv) " & _
                                             "LEFT JOIN tabling ON leads.le_codling = tabling.tb_codling) " & _
                                         "LEFT JOIN TTSUBQCRM ON leads.codditt = TTSUBQCRM.codditt " & _
                                             "AND leads.le_conto = TTSUBQCRM.sc_conto " & _
                                             "AND leads.le_coddest = TTSUBQCRM.sc_coddest " & _
                                             "AND leads.le_codlead = TTSUBQCRM.sc_codlead "

                    ' The orgaruoli join is added after the chain, without a parenthesis, and only
                    ' when multiple roles are enabled. The WHERE below refers to orgaruoli only in
                    ' that same case, so these two If blocks must change together.
                    If bGestRuoli = True Then
                        strFrom = strFrom & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt " & _
                                                    "AND organig.og_progr = orgaruoli.og_progr "
                    End If
                    strWhere = " WHERE leads.codditt = " & CStrSQL(strDitta) & strQueryIn
                    If bGestRuoli = True Then
                        ' With multiple roles, a contact qualifies when either its own og_codruaz
                        ' or a joined orgaruoli row carries the role. A contact that matches
                        ' through several orgaruoli rows yields one result row per match.
                        strWhere &= " AND (organig.og_codruaz = " & CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CStrSQL(strStawCodruolo) & ")"
                    Else
                        strWhere &= " AND organig.og_codruaz = " & CStrSQL(strStawCodruolo)
                    End If

                Else
                    ' With mixed flags, the first SELECT lists every lead without contacts. It
                    ' fills the contact columns from the lead's linked anagra account (an_contatt,
                    ' an_telef, an_faxtlx, an_email), or with empty strings and a Null og_progr.
                    ' The second SELECT, built below, lists one row per role-matching organig
                    ' contact. Both column lists must keep the same length and order, because
                    ' UNION pairs columns by position.
                    strSQL = "SELECT leads.le_codlead, leads.le_descr1, leads.le_descr2, leads.le_indir, leads.le_cap, leads.le_citta, leads.le_prov, leads.le_codfis, leads.le_pariva, leads.le_telef, leads.le_faxtlx, leads.le_contatt, leads.le_ultagg, leads.le_zona, leads.le_categ, leads.le_agente, leads.le_banc1, leads.le_banc2, leads.le_abi, leads.le_cab, leads.le_note, leads.le_stato, leads.le_agente2, leads.le_email, leads.le_website, leads.le_usaem, leads.le_codling, leads.le_status, leads.le_codcana, leads.le_opnome, leads.le_webuid, leads.le_webpwd, leads.le_conto, leads.le_siglaric, leads.le_cell, leads.le_titolo, leads.le_codcptr, leads.le_codpartn, leads.le_opinc, leads.le_codperv, leads.le_coddest, leads.le_clascon, leads.le_listino, tb_deszone, tb_descate, tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, anagra.an_descr1, anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, anagra.an_contatt as tb_descont, '' as tb_descont2, '' as tb_titolo, '' as og_sede, anagra.an_contatt as og_divis, '' as og_rep, anagra.an_telef as og_telef, anagra.an_faxtlx as og_fax, anagra.an_email as og_email, '' As og_descont, '' As og_descont2, '' As og_titolo, dd_nomdest, tb_descana, tb_descptr, anagra_3.an_descr1 As an_descr1_3, tb_desperv, tb_desling, Null as  og_progr FROM"
                    ' Fourteen leading parentheses for fourteen closing joins. anaext is not
                    ' joined in this shape, so bGestAnaExtLeads has no effect here.
                    strFrom = " ((((((((((((((leads " & _
                                             "LEFT JOIN tabzone ON leads.codditt = tabzone.codditt " & _
                                                "AND leads.le_zona = tabzone.tb_codzone) " & _
                                             "LEFT JOIN tabcate ON leads.codditt = tabcate.codditt " & _
                                                "AND leads.le_categ = tabcate.tb_codcate) " & _
                                             "LEFT JOIN tabcage ON leads.codditt = tabcage.codditt " & _
                                                "AND leads.le_agente = tabcage.tb_codcage) " & _
                                             "LEFT JOIN tabcage AS tabcage_1 ON leads.codditt = tabcage_1.codditt " & _
                                                "AND leads.le_agente2 = tabcage_1.tb_codcage) " & _
                                             "LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt " & _
                                                "AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                             "LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat) " & _
                                             "LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt " & _
                                                 "AND tabcage.tb_codforn = anagra_1.an_conto) " & _
                                             "LEFT JOIN anagra ON leads.codditt = anagra.codditt " & _
                                                 "AND leads.le_conto = anagra.an_conto) " & _
                                             "LEFT JOIN destdiv ON leads.codditt = destdiv.codditt " & _
                                                 "AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest) " & _
                                             "LEFT JOIN tabcana ON leads.codditt = tabcana.codditt " & _
                                                "AND leads.le_codcana = tabcana.tb_codcana) " & _
                                             "LEFT JOIN tabcptr ON leads.codditt = tabcptr.codditt " & _
                                                "AND leads.le_codcptr = tabcptr.tb_codcptr) " & _
                                             "LEFT JOIN anagra AS anagra_3 ON leads.codditt = anagra_3.codditt " & _
                                                "AND leads.le_codpartn = anagra_3.an_conto) " & _
                                             "LEFT JOIN tabperv ON leads.codditt = tabperv.codditt " & _
                                                "AND leads.le_codperv = tabperv.tb_codperv) " & _
                                             "LEFT JOIN tabling ON leads.le_codling = tabling.tb_codling) " & _
                                         "LEFT JOIN TTSUBQCRM ON leads.codditt = TTSUBQCRM.codditt " & _
                                             "AND leads.le_conto = TTSUBQCRM.sc_conto " & _
                                             "AND leads.le_coddest = TTSUBQCRM.sc_coddest " & _
                                             "AND leads.le_codlead = TTSUBQCRM.sc_codlead"
                    strWhere = " WHERE leads.codditt = " & CStrSQL(strDitta) & strQueryIn
                    ' The contact half swaps leads.le_usaem for organig.og_usaem but keeps the
                    ' alias le_usaem, and it takes the contact fields from tabcont and organig.
                    ' UNION also removes rows that are identical in every column, whether within
                    ' one half or across the two.
                    strSQLUnion = " UNION SELECT leads.le_codlead, leads.le_descr1, leads.le_descr2, leads.le_indir, leads.le_cap, leads.le_citta, leads.le_prov, leads.le_codfis, leads.le_pariva, leads.le_telef, leads.le_faxtlx, leads.le_contatt, leads.le_ultagg, leads.le_zona, leads.le_categ, leads.le_agente, leads.le_banc1, leads.le_banc2, leads.le_abi, leads.le_cab, leads.le_note, leads.le_stato, leads.le_agente2, leads.le_email, leads.le_website, organig.og_usaem As le_usaem, leads.le_codling, leads.le_status, leads.le_codcana, leads.le_opnome, leads.le_webuid, leads.le_webpwd, leads.le_conto, leads.le_siglaric, leads.le_cell, leads.le_titolo, leads.le_codcptr, leads.le_codpartn, leads.le_opinc, leads.le_codperv, leads.le_coddest, leads.le_clascon, leads.le_listino, tabzone.tb_deszone, tabcate.tb_descate, tabstat.tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, anagra.an_descr1, anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, tabcont.tb_descont as tb_descont, tabcont.tb_descont2 as tb_descont2, tabcont.tb_titolo as tb_titolo, organig.og_sede as og_sede, organig.og_divis as og_divis, organig.og_rep as og_rep, organig.og_telef as og_telef, organig.og_fax as og_fax, organig.og_email as og_email, organig.og_descont As og_descont, organig.og_descont2 As og_descont2, organig.og_titolo As og_titolo, dd_nomdest, tb_descana, tb_descptr, anagra_3.an_descr1 As an_descr1_3, tb_desperv, tb_desling, og_progr FROM"

                    ' INNER JOIN organig keeps only leads that have contacts, so together with the
                    ' role filter this half adds nothing for a lead whose contacts all lack the
                    ' role. The sixteen parentheses cover organig, tabcont and the fourteen shared
                    ' joins.
                    strFromUnion = " ((((((((((((((((leads " & _
                                                "INNER JOIN organig ON leads.codditt = organig.codditt " & _
                                                    "AND leads.le_codlead = organig.og_codlead) " & _
                                                "LEFT JOIN tabcont ON tabcont.codditt = organig.codditt " & _
                                                    "AND tabcont.tb_codcont = organig.og_codcont) " & _
                                                "LEFT JOIN tabzone ON leads.codditt = tabzone.codditt " & _
                                                    "AND leads.le_zona = tabzone.tb_codzone) " & _
                                                "LEFT JOIN tabcate ON leads.codditt = tabcate.codditt " & _
                                                    "AND leads.le_categ = tabcate.tb_codcate) " & _
                                                "LEFT JOIN tabcage ON leads.codditt = tabcage.codditt " & _
                                                    "AND leads.le_agente = tabcage.tb_codcage) " & _
                                                "LEFT JOIN tabcage AS tabcage_1 ON leads.codditt = tabcage_1.codditt " & _
                                                     "AND leads.le_agente2 = tabcage_1.tb_codcage) " & _
                                                "LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt " & _
                                                    "AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                                "LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat) " & _
                                                "LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt " & _
                                                    "AND tabcage.tb_codforn = anagra_1.an_conto) " & _
                                                "LEFT JOIN anagra ON leads.codditt = anagra.codditt " & _
                                                    "AND leads.le_conto = anagra.an_conto) " & _
                                                "LEFT JOIN destdiv ON leads.codditt = destdiv.codditt " & _
                                                    "AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest) " & _
                                                "LEFT JOIN tabcana ON leads.codditt = tabcana.codditt " & _
                                                    "AND leads.le_codcana = tabcana.tb_codcana) " & _
                                                "LEFT JOIN tabcptr ON leads.codditt = tabcptr.codditt " & _
                                                    "AND leads.le_codcptr = tabcptr.tb_codcptr) " & _
                                                "LEFT JOIN anagra AS anagra_3 ON leads.codditt = anagra_3.codditt " & _
                                                    "AND leads.le_codpartn = anagra_3.an_conto) " & _
                                                "LEFT JOIN tabperv ON leads.codditt = tabperv.codditt " & _
                                                    "AND leads.le_codperv = tabperv.tb_codperv) " & _
                                                "LEFT JOIN tabling ON leads.le_codling = tabling.tb_codling) " & _
                                            "LEFT JOIN TTSUBQCRM ON leads.codditt = TTSUBQCRM.codditt " & _
                                                "AND leads.le_conto = TTSUBQCRM.sc_conto " & _
                                                "AND leads.le_coddest = TTSUBQCRM.sc_coddest " & _
                                                "AND leads.le_codlead = TTSUBQCRM.sc_codlead"
                    If bGestRuoli = True Then
                        strFromUnion = strFromUnion & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt " & _
                                                                "AND organig.og_progr = orgaruoli.og_progr "
                    End If
                    ' The contact half repeats the company test and strQueryIn, so the caller's
                    ' extra conditions restrict both halves equally. Those conditions must
                    ' therefore use only columns that both FROM lists provide.
                    strWhereUnion = " WHERE leads.codditt = " & CStrSQL(strDitta) & strQueryIn
                    If bGestRuoli = True Then
                        strWhereUnion &= " AND (organig.og_codruaz = " & CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CStrSQL(strStawCodruolo) & ")"
                    Else
                        strWhereUnion &= " AND organig.og_codruaz = " & CStrSQL(strStawCodruolo)
                    End If
                End If
            End If


            '10001644
            If nTipoQuery = 1 Then
                ' Type 1 selects all opportun and leads columns. The INNER JOIN to leads drops
                ' opportunities whose op_codlead has no lead in the same company. organig is
                ' matched on op_opinc = og_progr. Two tabcage and two anagra aliases resolve
                ' op_agente and op_agente2, and op_conseg and op_codpartn, into Descage1/Descage2
                ' and Desconseg/Despartn.
                strSQL = "SELECT opportun.*, leads.*, artico.ar_descr, organig.og_progr, organig.og_descont, organig.og_descont2, organig.og_fax, organig.og_email, tabperv.tb_desperv, tabtopp.tb_destopp, tabmsos.tb_desmsos, anagra.an_descr1 As Desconseg, tabcage.tb_descage As Descage1, tabcage_1.tb_descage As Descage2, tabcptr.tb_descptr, anagra_1.an_descr1 As Despartn, tabcamp.tb_descamp FROM"
                ' Thirteen leading parentheses for the thirteen joins from leads to tabcamp.
                ' anaext is joined, but none of its columns appears in this type's select list.
                strFrom = " (((((((((((((opportun " & _
                                               "INNER JOIN leads ON opportun.codditt = leads.codditt " & _
                                                    "AND opportun.op_codlead = leads.le_codlead) " & _
                                               "LEFT JOIN anaext ON leads.codditt = anaext.codditt " & _
                                                    "AND leads.le_codlead = anaext.ax_codlead) " & _
                                               "LEFT JOIN artico ON opportun.codditt = artico.codditt " & _
                                                    "AND opportun.op_codart = artico.ar_codart) " & _
                                               "LEFT JOIN organig ON opportun.codditt = organig.codditt " & _
                                                    "AND opportun.op_opinc = organig.og_progr) " & _
                                               "LEFT JOIN tabperv ON opportun.codditt = tabperv.codditt " & _
                                                    "AND opportun.op_codperv = tabperv.tb_codperv) " & _
                                               "LEFT JOIN tabtopp ON opportun.codditt = tabtopp.codditt " & _
                                                    "AND opportun.op_codtopp = tabtopp.tb_codtopp) " & _
                                               "LEFT JOIN tabmsos ON opportun.codditt = tabmsos.codditt " & _
                                                    "AND opportun.op_codmsos = tabmsos.tb_codmsos) " & _
                                               "LEFT JOIN anagra ON opportun.codditt = anagra.codditt " & _
                                                    "AND opportun.op_conseg = anagra.an_conto) " & _
                                               "LEFT JOIN tabcage ON opportun.codditt = tabcage.codditt " & _
                                                    "AND opportun.op_agente = tabcage.tb_codcage) " & _
                                               "LEFT JOIN tabcage As tabcage_1 ON opportun.codditt = tabcage_1.codditt " & _
                                                    "AND opportun.op_agente2 = tabcage_1.tb_codcage) " & _
                                               "LEFT JOIN tabcptr ON opportun.codditt = tabcptr.codditt " & _
                                                    "AND opportun.op_codcptr = tabcptr.tb_codcptr) " & _
                                               "LEFT JOIN anagra As anagra_1 ON opportun.codditt = anagra_1.codditt " & _
                                                    "AND opportun.op_codpartn = anagra_1.an_conto) " & _
                                               "LEFT JOIN tabcamp ON opportun.codditt = tabcamp.codditt " & _
                                                    "AND opportun.op_codcamp = tabcamp.tb_codcamp) " & _
                                           "LEFT JOIN TTSUBQCRM ON leads.codditt = TTSUBQCRM.codditt " & _
                                               "AND leads.le_conto = TTSUBQCRM.sc_conto " & _
                                               "AND leads.le_coddest = TTSUBQCRM.sc_coddest " & _
                                               "AND leads.le_codlead = TTSUBQCRM.sc_codlead"
                ' The company test reads leads.codditt even though opportun drives the query. The
                ' INNER JOIN ties the two tables on codditt, so this selects the same
                ' opportunities as testing opportun.codditt.
                strWhere = " WHERE leads.codditt = " & CStrSQL(strDitta) & strQueryIn
                ' A blank strOp_Oggetto adds no subject filter. Otherwise the text is upper-cased
                ' and compared with UPPER(op_oggetto), so matching ignores letter case on both
                ' sides.
                If strOp_Oggetto.Trim <> "" Then
                    strA = UCase(strOp_Oggetto)
                    ' InStr returns a 1-based position, or 0 when the character is absent. So i
                    ' and p are above 0 exactly when the text already contains the SQL wildcards
                    ' '%' or '_'. p is read in the If below before the padding loop reuses it as
                    ' its counter.
                    i = InStr(strA, "%")
                    p = InStr(strA, "_")

                    ' With a wildcard present, the text goes to LIKE as typed. 'AB%' matches
                    ' subjects starting with AB, and 'A_C' matches any three-character subject
                    ' starting with A and ending with C.
                    If i > 0 Or p > 0 Then
                        strWhere = strWhere & " AND UPPER (op_oggetto) LIKE " & CStrSQL(strA)
                    Else
                        ' Without wildcards, text shorter than 255 characters becomes a range from
                        ' itself up to itself padded with 'Z' to 255 characters. Example: 'ABC'
                        ' has length 3, so c is 252 and the upper bound is 'ABC' followed by 252
                        ' Z's. Subjects equal to ABC, or beginning with ABC and continuing with
                        ' characters that sort no later than 'Z', fall inside. Text of 255 or more
                        ' characters is matched exactly.
                        If strA.Length < 255 Then
                            c = 255 - strA.Length
                            strL = strA
                            For p = 1 To c
                                strL = strL & "Z"
                            Next
                            strWhere = strWhere & " AND UPPER (op_oggetto) BETWEEN " & CStrSQL(strA) & " AND " & CStrSQL(strL)
                        Else
                            strWhere = strWhere & " AND UPPER(op_oggetto) = " & CStrSQL(strA)
                        End If
                    End If
                End If

            End If

            '10001647
            If nTipoQuery = 2 Then
                ' Type 2 lists cract rows. leads and opportun are LEFT joined, but the WHERE tests
                ' leads.codditt, so a cract row without a matching lead has NULL there and is
                ' dropped. Eight organig aliases turn ca_opinc to ca_opinc4 and ca_opincpr to
                ' ca_opincpr4 into Cognome/Nome pairs, unnumbered and then 1 to 7. Each pair is
                ' NULL when its code matches no og_progr.
                strSQL = "SELECT cract.*, leads.*, opportun.op_oggetto, tabtaco.tb_destaco, tabcamp.tb_descamp, organig.og_progr, organig.og_descont As Cognome, organig.og_descont2 As Nome, organig_1.og_descont As Cognome1, organig_1.og_descont2 As Nome1, organig_2.og_descont As Cognome2, organig_2.og_descont2 As Nome2, organig_3.og_descont As Cognome3, organig_3.og_descont2 As Nome3, organig_4.og_descont As Cognome4, organig_4.og_descont2 As Nome4, organig_5.og_descont As Cognome5, organig_5.og_descont2 As Nome5, organig_6.og_descont As Cognome6, organig_6.og_descont2 As Nome6, organig_7.og_descont As Cognome7, organig_7.og_descont2 As Nome7 FROM"
                ' tabcamp is joined through opportun's op_codcamp, so tb_descamp is filled only
                ' when the cract row has a linked opportunity. The thirteen leading parentheses
                ' match the thirteen joins ending in ')'.
                strFrom = " (((((((((((((cract " & _
                                            "LEFT JOIN leads ON cract.codditt = leads.codditt " & _
                                                "AND cract.ca_codlead = leads.le_codlead) " & _
                                            "LEFT JOIN anaext ON leads.codditt = anaext.codditt " & _
                                                "AND leads.le_codlead = anaext.ax_codlead) " & _
                                            "LEFT JOIN opportun ON cract.codditt = opportun.codditt " & _
                                                "AND cract.ca_codoppo = opportun.op_codoppo) " & _
                                            "LEFT JOIN tabtaco ON cract.codditt = tabtaco.codditt " & _
                                                "AND cract.ca_codtaco = tabtaco.tb_codtaco) " & _
                                            "LEFT JOIN organig ON cract.codditt = organig.codditt " & _
                                                "AND cract.ca_opinc = organig.og_progr) " & _
                                            "LEFT JOIN organig As organig_1 ON cract.codditt = organig_1.codditt " & _
                                                "AND cract.ca_opinc2 = organig_1.og_progr) " & _
                                            "LEFT JOIN organig As organig_2 ON cract.codditt = organig_2.codditt " & _
                                                "AND cract.ca_opinc3 = organig_2.og_progr) " & _
                                            "LEFT JOIN organig As organig_3 ON cract.codditt = organig_3.codditt " & _
                                                "AND cract.ca_opinc4 = organig_3.og_progr) " & _
                                            "LEFT JOIN organig As organig_4 ON cract.codditt = organig_4.codditt " & _
                                                "AND cract.ca_opincpr = organig_4.og_progr) " & _
                                            "LEFT JOIN organig As organig_5 ON cract.codditt = organig_5.codditt " & _
                                                "AND cract.ca_opincpr2 = organig_5.og_progr) " & _
                                            "LEFT JOIN organig As organig_6 ON cract.codditt = organig_6.codditt " & _
                                                "AND cract.ca_opincpr3 = organig_6.og_progr) " & _
                                            "LEFT JOIN organig As organig_7 ON cract.codditt = organig_7.codditt " & _
                                                "AND cract.ca_opincpr4 = organig_7.og_progr) " & _
                                            "LEFT JOIN tabcamp ON opportun.codditt = tabcamp.codditt " & _
                                                "AND opportun.op_codcamp = tabcamp.tb_codcamp) " & _
                                        "LEFT JOIN TTSUBQCRM ON leads.codditt = TTSUBQCRM.codditt " & _
                                            "AND leads.le_conto = TTSUBQCRM.sc_conto " & _
                                            "AND leads.le_coddest = TTSUBQCRM.sc_coddest " & _
                                            "AND leads.le_codlead = TTSUBQCRM.sc_codlead"
                strWhere = " WHERE leads.codditt = " & CStrSQL(strDitta) & strQueryIn
                ' The op_oggetto filter of type 1 is repeated here. op_oggetto comes from the LEFT
                ' joined opportun, so any non-blank strOp_Oggetto also drops cract rows that have
                ' no opportunity.
                If strOp_Oggetto.Trim <> "" Then
                    strA = UCase(strOp_Oggetto)
                    i = InStr(strA, "%")
                    p = InStr(strA, "_")

                    If i > 0 Or p > 0 Then
                        strWhere = strWhere & " AND UPPER (op_oggetto) LIKE " & CStrSQL(strA)
                    Else
                        If strA.Length < 255 Then
                            c = 255 - strA.Length
                            strL = strA
                            For p = 1 To c
                                strL = strL & "Z"
                            Next
                            strWhere = strWhere & " AND UPPER (op_oggetto) BETWEEN " & CStrSQL(strA) & " AND " & CStrSQL(strL)
                        Else
                            strWhere = strWhere & " AND UPPER(op_oggetto) = " & CStrSQL(strA)
                        End If
                    End If
                End If
                ' strCa_Oggetto filters the cract row's own ca_oggetto by the same three rules:
                ' LIKE when '%' or '_' is present, a 'Z'-padded BETWEEN range under 255
                ' characters, equality otherwise. Both subject filters can apply together, each
                ' ANDed onto strWhere.
                If strCa_Oggetto.Trim <> "" Then
                    strA = UCase(strCa_Oggetto)
                    i = InStr(strA, "%")
                    p = InStr(strA, "_")

                    If i > 0 Or p > 0 Then
                        strWhere = strWhere & " AND UPPER(ca_oggetto) LIKE " & CStrSQL(strA)
                    Else
                        If strA.Length < 255 Then
                            c = 255 - strA.Length
                            strL = strA
                            For p = 1 To c
                                strL = strL & "Z"
                            Next
                            strWhere = strWhere & " AND UPPER(ca_oggetto) BETWEEN " & CStrSQL(strA) & " AND " & CStrSQL(strL)
                        Else
                            strWhere = strWhere & " AND UPPER(ca_oggetto) = " & CStrSQL(strA)
                        End If
                    End If

                End If

            End If

            ' Only this flag pair attaches the UNION half. The parts are joined with two spaces,
            ' and the second part starts with ' UNION', so the ORDER BY added next sorts the
            ' combined result. The other mixed pair, and types 1 and 2, run just the first SELECT
            ' with its FROM and WHERE.
            If nTipoQuery = 0 And bStawckRuolodest = True And bStawckDestconruolo = False Then
                strSQL = strSQL & strFrom & strWhere & _
                        "  " & strSQLUnion & strFromUnion & strWhereUnion
            Else
                strSQL = strSQL & strFrom & strWhere
            End If

            ' Type 0 sorts by le_descr1, with le_codlead as a tie-breaker. Type 1 puts the newest
            ' op_datopp first, then orders by op_codoppo. Type 2 is left unsorted. The sort names
            ' are unqualified, which is what a UNION result requires, and they exist under those
            ' names in both halves.
            If nTipoQuery = 0 Then
                strSQL = strSQL & " ORDER BY le_descr1, le_codlead"
            End If

            If nTipoQuery = 1 Then
                strSQL = strSQL & " ORDER BY op_datopp DESC, op_codoppo"
            End If

            ' The extra columns are added after the whole statement is assembled, by replacing
            ' only the leading 'SELECT ' of the first SELECT. If nTipoQuery is not 0, 1 or 2,
            ' strSQL is still empty here. A non-blank strSelectEx then makes Substring(7) throw;
            ' otherwise the empty text goes to OpenRecordset.
            If strSelectEx.Trim <> "" Then
                strSQL = "SELECT " & strSelectEx & ", " & strSQL.Substring(7)
            End If

            dttOut = OpenRecordset(strSQL)
            ' Columns.Add with just a name creates String columns that exist only in the returned
            ' DataTable, not in the database. Every row starts with DBNull in them, for the caller
            ' to fill. GetDataBn__lsel adds the same seven names, so both listings return tables
            ' ending with this shared set of columns.
            dttOut.Columns.Add("xx_lcodoppo")
            dttOut.Columns.Add("xx_lcodlead")
            dttOut.Columns.Add("xx_lcodcract")
            dttOut.Columns.Add("xx_persona")
            dttOut.Columns.Add("xx_bnewcract")
            dttOut.Columns.Add("xx_lcodcrac")
            dttOut.Columns.Add("xx_lcodtaco")

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Appends an ORDER BY to a caller's SELECT, after the optional strSelectEx prefix. With
    ''' bRaggruppa, the grouping column comes first: strTipoRaggruppamento 'g' and strOrdinamento
    ''' 'o' give ' ORDER BY g , o'; without it the result is ' ORDER BY o'. The caller's strSQL must
    ''' not already end in an ORDER BY, and strOrdinamento must name at least one column.
    ''' </summary>
    Public Overridable Function GetDataBnmglsar(ByVal strDitta As String, ByVal strSQL As String, ByVal strSelectEx As String, ByVal strOrdinamento As String, ByVal strTipoRaggruppamento As String, ByVal bRaggruppa As Boolean, ByRef dttOut As DataTable) As Boolean
        Dim nPos As Integer = 0
        Try
            If strSelectEx.Trim <> "" Then
                strSQL = "SELECT " & strSelectEx & ", " & strSQL.Substring(7)
            End If
            If bRaggruppa Then
                strSQL = strSQL & " ORDER BY " & strTipoRaggruppamento & " , " & strOrdinamento
            Else
                strSQL = strSQL & " ORDER BY " & strOrdinamento
            End If
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    'bn__lsel
    '30/01/2007 - 1904
    Public Overridable Function GetDataBn__lsel(ByVal strDitta As String, ByVal strSQL As String, ByVal strSelectEx As String, ByVal bStawckRuolodest As Boolean, ByVal bStawckDestconruolo As Boolean, ByVal strElseTipocl As String, ByVal bGestAnaExtAnagra As Boolean, ByVal bGestAnaExtLeads As Boolean, ByVal strCodLSel As String, ByVal strStawCodruolo As String, ByRef dttOut As DataTable) As Boolean
        ' Lists the members of selection list strCodLSel, restricted by the role strStawCodruolo,
        ' and returns them with the seven extra columns. Members are anagra accounts when
        ' strElseTipocl is 'C' and leads otherwise. listsel supplies membership, through lse_conto
        ' for accounts or lse_codlead for leads, filtered by company and lse_codlsel. With
        ' bStawckDestconruolo True, only contacts with the role are listed. With it False, members
        ' without such a contact appear once as a plain row, and the others once per matching
        ' contact.
        Dim bGestRuoli As Boolean
        Dim i As Integer = 0
        Dim strFrom As String
        Dim strFromOr As String
        Dim strSQLOr As String
        Try
            ' This is the same AttivaRuoliMultipli switch as in GetDataBncrstam. Here it controls
            ' the orgaruoli join in every role branch, including inside the NOT IN subqueries.
            bGestRuoli = CBool(GetSettingBus("OPZIONI", ".", ".", "AttivaRuoliMultipli", "0", ".", "0"))
            ' strCodLSel is replaced by NTSCInt's result rendered as text. The value later spliced
            ' after 'lse_codlsel = ' is therefore written as a bare number, with no quotes.
            strCodLSel = NTSCInt(strCodLSel).ToString

            ' When bStawckRuolodest is False, no branch below runs. The strSQL the caller passed
            ' in is what executes, with only the strSelectEx prefix and the extra columns applied.
            If bStawckRuolodest = True Then

                If bStawckDestconruolo = True Then ' TIPO C

                    ' 'C' lists accounts. Every other value of strElseTipocl, not only 'L', takes
                    ' the leads branch.
                    If strElseTipocl = "C" Then

                        ' Accounts are INNER joined to organig on og_conto, so each account
                        ' appears once per contact, and an_usaem is replaced by the contact's
                        ' og_usaem under the same name. anaext.* is selected only with
                        ' bGestAnaExtAnagra, and that same flag adds the anaext join below. The
                        ' two must stay tied, or the select list would name a table that is not
                        ' joined.
                        strSQL = "SELECT anagra.an_conto, anagra.an_descr1, anagra.an_descr2, anagra.an_indir, anagra.an_cap, anagra.an_citta, anagra.an_prov, anagra.an_stato, anagra.an_telef, anagra.an_faxtlx, anagra.an_email, anagra.an_website, anagra.an_blocco, anagra.an_gcons, anagra.an_codfis, anagra.an_pariva, anagra.an_contatt, anagra.an_zona, anagra.an_categ, anagra.an_codpag, anagra.an_valuta, anagra.an_agente, anagra.an_agente2, anagra.an_banc1, anagra.an_banc2, anagra.an_abi, anagra.an_cab, anagra.an_rifriba, anagra.an_datdic, anagra.an_numdic, anagra.an_note, anagra.an_note2, anagra.an_fido, anagra.an_datdicp, anagra.an_numdicp, anagra.an_maxdic, anagra.an_scaddic, anagra.an_rating, anagra.an_dtaper, anagra.an_ultagg, anagra.an_stato, organig.og_usaem As an_usaem, anagra.an_privacy, anagra.an_codnscol," & NTSCStr(IIf(bGestAnaExtAnagra = True, " anaext.*,", "")) & " tabzone.tb_deszone, tabcate.tb_descate, tabpaga.tb_despaga, tabvalu.tb_desvalu, tabstat.tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, tabcont.tb_descont as tb_descont, tabcont.tb_descont2 as tb_descont2, tabcont.tb_titolo as tb_titolo, organig.og_sede as og_sede, organig.og_divis as og_divis, organig.og_rep as og_rep, organig.og_telef as og_telef, organig.og_fax as og_fax, organig.og_email as og_email, organig.og_descont As og_descont, organig.og_descont2 As og_descont2, organig.og_titolo As og_titolo, organig.og_progr  FROM"
                        ' Ten leading parentheses close on the joins from organig to tabstat. The
                        ' last join, anagra_1, closes none, which is why the anaext step below
                        ' adds its own pair.
                        strFrom = " ((((((((((anagra " & _
                                                "INNER JOIN organig ON anagra.codditt = organig.codditt " & _
                                                    "AND anagra.an_conto = organig.og_conto) " & _
                                                 "LEFT JOIN tabcont ON tabcont.codditt = organig.codditt " & _
                                                    "AND tabcont.tb_codcont = organig.og_codcont) " & _
                                                "LEFT JOIN tabzone ON anagra.codditt = tabzone.codditt " & _
                                                    "AND anagra.an_zona = tabzone.tb_codzone) " & _
                                                "LEFT JOIN tabcate ON anagra.codditt = tabcate.codditt " & _
                                                    "AND anagra.an_categ = tabcate.tb_codcate) " & _
                                                "LEFT JOIN tabpaga ON anagra.an_codpag = tabpaga.tb_codpaga) " & _
                                                "LEFT JOIN tabcage ON anagra.codditt = tabcage.codditt " & _
                                                    "AND anagra.an_agente = tabcage.tb_codcage) " & _
                                                "LEFT JOIN tabvalu ON anagra.an_valuta = tabvalu.tb_codvalu) " & _
                                                "LEFT JOIN tabcage AS tabcage_1 ON anagra.codditt = tabcage_1.codditt " & _
                                                    "AND anagra.an_agente2 = tabcage_1.tb_codcage) " & _
                                                "LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt " & _
                                                    "AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                                "LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat) " & _
                                                "LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt " & _
                                                    "AND tabcage.tb_codforn = anagra_1.an_conto"

                        If bGestAnaExtAnagra Then
                            ' The chain is wrapped in one more pair of parentheses before joining
                            ' anaext on an_conto = ax_conto and an_tipo = ax_tipork. The anaext
                            ' row must therefore carry the same type code as the account.
                            strFrom = " (" & strFrom & ") LEFT JOIN anaext ON anagra.codditt = anaext.codditt " & _
                                                "AND anagra.an_conto = anaext.ax_conto AND anagra.an_tipo = anaext.ax_tipork"
                        End If

                        If bGestRuoli = True Then
                            strFrom = strFrom & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt " & _
                                                    "AND organig.og_progr = orgaruoli.og_progr "
                        End If

                        ' Membership is an IN subquery on listsel, with strCodLSel inserted as a
                        ' number. The role condition is appended after it and applies to the
                        ' joined organig row.
                        strSQL = strSQL & strFrom & " WHERE anagra.codditt = " & CStrSQL(strDitta) & " AND anagra.an_conto IN (SELECT lse_conto FROM listsel WHERE listsel.codditt = " & CStrSQL(strDitta) & " AND lse_codlsel = " & strCodLSel & ")"
                        If bGestRuoli = True Then
                            strSQL = strSQL & " AND (organig.og_codruaz = " & CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CStrSQL(strStawCodruolo) & ")"
                        Else
                            strSQL = strSQL & " AND organig.og_codruaz = " & CStrSQL(strStawCodruolo)
                        End If
                    Else ' STA CARICANDO I LEADS

                        ' This is the leads version of the role-only listing: INNER JOIN organig
                        ' on og_codlead, le_usaem taken from og_usaem, and anaext.* only with
                        ' bGestAnaExtLeads. Each lead appears once per contact holding the role.
                        strSQL = "SELECT leads.le_codlead, leads.le_titolo, leads.le_descr1, leads.le_descr2, leads.le_indir, leads.le_cap, leads.le_citta, leads.le_prov, leads.le_stato, leads.le_codfis, leads.le_pariva, leads.le_opinc, leads.le_siglaric, leads.le_telef, leads.le_faxtlx, leads.le_cell, leads.le_email, organig.og_usaem As le_usaem, leads.le_contatt, leads.le_status, leads.le_conto, leads.le_coddest, leads.le_zona, leads.le_categ, leads.le_agente, leads.le_agente2, leads.le_codcana, leads.le_codcptr, leads.le_codpartn, leads.le_codperv, leads.le_codling, leads.le_note, leads.le_abi, leads.le_banc1, leads.le_cab, leads.le_banc2, leads.le_listino, leads.le_clascon, leads.le_website, leads.le_webuid, leads.le_webpwd, leads.le_note2, leads.le_ultagg, leads.le_opnome," & NTSCStr(IIf(bGestAnaExtLeads = True, " anaext.*,", "")) & " tabzone.tb_deszone, tabcate.tb_descate, tabstat.tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, tabcont.tb_descont as tb_descont, tabcont.tb_descont2 as tb_descont2, tabcont.tb_titolo as tb_titolo, organig.og_sede as og_sede, organig.og_divis as og_divis, organig.og_rep as og_rep, organig.og_telef as og_telef, organig.og_fax as og_fax, organig.og_email as og_email, organig.og_descont As og_descont, organig.og_descont2 As og_descont2, organig.og_titolo As og_titolo, dd_nomdest, tb_descana, tb_descptr, anagra_3.an_descr1 As an_descr1_3, tb_desperv, tb_desling, organig.og_progr FROM"
                        ' Fifteen leading parentheses for the fifteen joins from organig to
                        ' tabperv. tabling comes last and closes none, and the optional anaext
                        ' join below wraps the chain in one more pair.
                        strFrom = " (((((((((((((((leads " & _
                                                    "INNER JOIN organig ON leads.codditt = organig.codditt " & _
                                                        "AND leads.le_codlead = organig.og_codlead) " & _
                                                     "LEFT JOIN tabcont ON tabcont.codditt = organig.codditt " & _
                                                        "AND tabcont.tb_codcont = organig.og_codcont) " & _
                                                    "LEFT JOIN tabzone ON leads.codditt = tabzone.codditt " & _
                                                        "AND leads.le_zona = tabzone.tb_codzone) " & _
                                                    "LEFT JOIN tabcate ON leads.codditt = tabcate.codditt " & _
                                                        "AND leads.le_categ = tabcate.tb_codcate) " & _
                                                    "LEFT JOIN tabcage ON leads.codditt = tabcage.codditt " & _
                                                        "AND leads.le_agente = tabcage.tb_codcage) " & _
                                                    "LEFT JOIN tabcage AS tabcage_1 ON leads.codditt = tabcage_1.codditt " & _
                                                        "AND leads.le_agente2 = tabcage_1.tb_codcage) " & _
                                                    "LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt " & _
                                                        "AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                                    "LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat) " & _
                                                    "LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt " & _
                                                        "AND tabcage.tb_codforn = anagra_1.an_conto) " & _
                                                    "LEFT JOIN anagra ON leads.codditt = anagra.codditt " & _
                                                        "AND leads.le_conto = anagra.an_conto) " & _
                                                    "LEFT JOIN destdiv ON leads.codditt = destdiv.codditt " & _
                                                        "AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest) " & _
                                                    "LEFT JOIN tabcana ON leads.codditt = tabcana.codditt " & _
                                                        "AND leads.le_codcana = tabcana.tb_codcana) " & _
                                                    "LEFT JOIN tabcptr ON leads.codditt = tabcptr.codditt " & _
                                                        "AND leads.le_codcptr = tabcptr.tb_codcptr) " & _
                                                    "LEFT JOIN anagra AS anagra_3 ON leads.codditt = anagra_3.codditt " & _
                                                        "AND leads.le_codpartn = anagra_3.an_conto) " & _
                                                    "LEFT JOIN tabperv ON leads.codditt = tabperv.codditt " & _
                                                        "AND leads.le_codperv = tabperv.tb_codperv) " & _
                                                    "LEFT JOIN tabling ON leads.le_codling = tabling.tb_codling"
                        If bGestAnaExtLeads Then
                            strFrom = "(" & strFrom & ") LEFT JOIN anaext ON leads.codditt = anaext.codditt " & _
                                                "AND leads.le_codlead = anaext.ax_codlead"
                        End If

                        If bGestRuoli = True Then
                            strFrom = strFrom & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt " & _
                                                    "AND organig.og_progr = orgaruoli.og_progr "
                        End If

                        ' The lead ids come from lse_codlead, not lse_conto, so account and lead
                        ' members of the same list are kept apart by the column they use.
                        strSQL = strSQL & strFrom & " WHERE leads.codditt = " & CStrSQL(strDitta) & " AND leads.le_codlead IN (SELECT lse_codlead FROM listsel WHERE listsel.codditt = " & CStrSQL(strDitta) & " AND lse_codlsel = " & strCodLSel & ")"
                        If bGestRuoli = True Then
                            strSQL = strSQL & " AND (organig.og_codruaz = " & CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CStrSQL(strStawCodruolo) & ")"
                        Else
                            strSQL = strSQL & " AND organig.og_codruaz = " & CStrSQL(strStawCodruolo)
                        End If
                    End If
                Else ' TIPO D

                    ' Branch D for accounts is a UNION of two halves: members that have no contact
                    ' with the role, and members joined to each contact that has it. The first
                    ' SELECT fills the contact columns from the account itself, or with empty
                    ' strings and a Null og_progr. The second fills them from tabcont and organig.
                    ' Both halves must keep the same column count and order.
                    If strElseTipocl = "C" Then

                        strSQL = "SELECT anagra.an_conto, anagra.an_tipo, anagra.an_descr1, anagra.an_descr2, anagra.an_indir, anagra.an_cap, anagra.an_citta, anagra.an_prov, anagra.an_codfis, anagra.an_pariva, anagra.an_controp, anagra.an_telef, anagra.an_faxtlx, anagra.an_contatt, anagra.an_zona, anagra.an_categ, anagra.an_codese, anagra.an_codpag, anagra.an_scont1, anagra.an_scont2, anagra.an_agente, anagra.an_banc1, anagra.an_banc2, anagra.an_abi, anagra.an_cab, anagra.an_rifriba, anagra.an_numdic, anagra.an_datdic, anagra.an_listino, anagra.an_valuta, anagra.an_claprov, anagra.an_clascon, anagra.an_note, anagra.an_porto, anagra.an_vett, anagra.an_fido, anagra.an_destin, anagra.an_stato, anagra.an_agente2, anagra.an_blocco, anagra.an_gcons, anagra.an_email, anagra.an_website, anagra.an_usaem, anagra.an_codling, anagra.an_codbanc, anagra.an_privacy, anagra.an_codnscol, anagra.an_numdicp, anagra.an_datdicp, anagra.an_scaddic, anagra.an_maxdic, anagra.an_codanag, anagra.an_codpcon, anagra.an_cell, anagra.an_titolo, tb_deszone, tb_descate, tb_despaga, tb_desvalu, tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, anagra.an_contatt as tb_descont, '' as tb_descont2, '' as tb_titolo, '' as og_sede, anagra.an_contatt as og_divis, '' as og_rep, anagra.an_telef as og_telef, anagra.an_faxtlx as og_fax, anagra.an_email as og_email, '' As og_descont, '' As og_descont2, '' As og_titolo, Null AS og_progr  FROM"
                        ' Eight leading parentheses for eight closing joins, tabzone through
                        ' tabstat. There is no organig join here, since these rows describe the
                        ' account alone.
                        strFrom = " ((((((((anagra " & _
                                        "LEFT JOIN tabzone ON anagra.codditt = tabzone.codditt " & _
                                            "AND anagra.an_zona = tabzone.tb_codzone) " & _
                                        "LEFT JOIN tabcate ON anagra.codditt = tabcate.codditt " & _
                                            "AND anagra.an_categ = tabcate.tb_codcate) " & _
                                        "LEFT JOIN tabpaga ON anagra.an_codpag = tabpaga.tb_codpaga) " & _
                                        "LEFT JOIN tabcage ON anagra.codditt = tabcage.codditt " & _
                                            "AND anagra.an_agente = tabcage.tb_codcage) " & _
                                        "LEFT JOIN tabvalu ON anagra.an_valuta = tabvalu.tb_codvalu) " & _
                                        "LEFT JOIN tabcage AS tabcage_1 ON anagra.codditt = tabcage_1.codditt " & _
                                            "AND anagra.an_agente2 = tabcage_1.tb_codcage) " & _
                                        "LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt " & _
                                            "AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                        "LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat) " & _
                                        "LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt " & _
                                            "AND tabcage.tb_codforn = anagra_1.an_conto"

                        ' The NOT IN subquery keeps members whose an_conto is not among the role
                        ' contacts' og_conto. Its closing parenthesis comes from the role strings
                        ' appended below, which end in '))' with multiple roles or ')' without.
                        ' Each branch must keep that ending, or the statement is unbalanced.
                        strSQL = strSQL & strFrom & " WHERE anagra.codditt = " & CStrSQL(strDitta) & " AND anagra.an_conto IN (SELECT lse_conto FROM listsel WHERE listsel.codditt = " & CStrSQL(strDitta) & " AND lse_codlsel = " & strCodLSel & ") AND anagra.an_conto NOT IN (SELECT og_conto FROM organig"
                        If bGestRuoli = True Then
                            ' Inside the subquery, orgaruoli is LEFT joined so that a contact can
                            ' qualify through either its own og_codruaz or an orgaruoli row.
                            strSQL = strSQL & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt " & _
                                                            "AND organig.og_progr = orgaruoli.og_progr "
                        End If
                        ' The subquery is limited to the same company. Without this limit, a
                        ' contact of another company with the same og_conto would also exclude the
                        ' account.
                        strSQL = strSQL & " WHERE organig.codditt = " & CStrSQL(strDitta)

                        If bGestRuoli = True Then
                            strSQL = strSQL & " AND (organig.og_codruaz = " & CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CStrSQL(strStawCodruolo) & "))"
                        Else
                            strSQL = strSQL & " AND organig.og_codruaz = " & CStrSQL(strStawCodruolo) & ")"

                        End If
                        ' The second half starts with ' UNION', so rows duplicated between the
                        ' halves are collapsed. og_usaem takes the place of an_usaem, and the
                        ' output column keeps the first SELECT's name.
                        strSQLOr = " UNION SELECT anagra.an_conto, anagra.an_tipo, anagra.an_descr1, anagra.an_descr2, anagra.an_indir, anagra.an_cap, anagra.an_citta, anagra.an_prov, anagra.an_codfis, anagra.an_pariva, anagra.an_controp, anagra.an_telef, anagra.an_faxtlx, anagra.an_contatt, anagra.an_zona, anagra.an_categ, anagra.an_codese, anagra.an_codpag, anagra.an_scont1, anagra.an_scont2, anagra.an_agente, anagra.an_banc1, anagra.an_banc2, anagra.an_abi, anagra.an_cab, anagra.an_rifriba, anagra.an_numdic, anagra.an_datdic, anagra.an_listino, anagra.an_valuta, anagra.an_claprov, anagra.an_clascon, anagra.an_note, anagra.an_porto, anagra.an_vett, anagra.an_fido, anagra.an_destin, anagra.an_stato, anagra.an_agente2, anagra.an_blocco, anagra.an_gcons, anagra.an_email, anagra.an_website, organig.og_usaem, anagra.an_codling, anagra.an_codbanc, anagra.an_privacy, anagra.an_codnscol, anagra.an_numdicp, anagra.an_datdicp, anagra.an_scaddic, anagra.an_maxdic, anagra.an_codanag, anagra.an_codpcon, anagra.an_cell, anagra.an_titolo, tabzone.tb_deszone, tabcate.tb_descate, tabpaga.tb_despaga, tabvalu.tb_desvalu, tabstat.tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, tabcont.tb_descont as tb_descont, tabcont.tb_descont2 as tb_descont2, tabcont.tb_titolo as tb_titolo, organig.og_sede as og_sede, organig.og_divis as og_divis, organig.og_rep as og_rep, organig.og_telef as og_telef, organig.og_fax as og_fax, organig.og_email as og_email, organig.og_descont As og_descont, organig.og_descont2 As og_descont2, organig.og_titolo As og_titolo, organig.og_progr  FROM"
                        ' This is the same ten-parenthesis chain as the role-only account listing,
                        ' without anaext.
                        strFromOr = " ((((((((((anagra " & _
                                                "INNER JOIN organig ON anagra.codditt = organig.codditt " & _
                                                    "AND anagra.an_conto = organig.og_conto) " & _
                                                 "LEFT JOIN tabcont ON tabcont.codditt = organig.codditt " & _
                                                    "AND tabcont.tb_codcont = organig.og_codcont) " & _
                                                "LEFT JOIN tabzone ON anagra.codditt = tabzone.codditt " & _
                                                    "AND anagra.an_zona = tabzone.tb_codzone) " & _
                                                "LEFT JOIN tabcate ON anagra.codditt = tabcate.codditt " & _
                                                    "AND anagra.an_categ = tabcate.tb_codcate) " & _
                                                "LEFT JOIN tabpaga ON anagra.an_codpag = tabpaga.tb_codpaga) " & _
                                                "LEFT JOIN tabcage ON anagra.codditt = tabcage.codditt " & _
                                                    "AND anagra.an_agente = tabcage.tb_codcage) " & _
                                                "LEFT JOIN tabvalu ON anagra.an_valuta = tabvalu.tb_codvalu) " & _
                                                "LEFT JOIN tabcage AS tabcage_1 ON anagra.codditt = tabcage_1.codditt " & _
                                                    "AND anagra.an_agente2 = tabcage_1.tb_codcage) " & _
                                                "LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt " & _
                                                    "AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                                "LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat) " & _
                                                "LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt " & _
                                                    "AND tabcage.tb_codforn = anagra_1.an_conto"
                        If bGestRuoli = True Then
                            strFromOr = strFromOr & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt " & _
                                                                "AND organig.og_progr = orgaruoli.og_progr "
                        End If
                        ' This half repeats the listsel membership test. With the role condition
                        ' below, it keeps the members that do have a role contact, the counterpart
                        ' of the NOT IN half.
                        strSQLOr = strSQLOr & strFromOr & " WHERE anagra.codditt = " & CStrSQL(strDitta) & " AND anagra.an_conto IN (SELECT lse_conto FROM listsel " & _
                                            " WHERE listsel.codditt = " & CStrSQL(strDitta) & " AND lse_codlsel = " & strCodLSel & ")"
                        If bGestRuoli = True Then
                            strSQLOr = strSQLOr & " AND (organig.og_codruaz = " & CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CStrSQL(strStawCodruolo) & ")"
                        Else
                            strSQLOr = strSQLOr & " AND organig.og_codruaz = " & CStrSQL(strStawCodruolo)
                        End If
                        ' Appending the second half completes the account statement that reaches
                        ' the prefix step and OpenRecordset.
                        strSQL = strSQL & strSQLOr
                    Else

                        ' Branch D for leads mirrors the account version. It first gives a plain
                        ' row for each member lead without a role contact, filling the contact
                        ' columns from the lead's anagra account or with empty strings and a Null
                        ' og_progr. It then gives one row per role contact.
                        strSQL = "SELECT leads.le_codlead, leads.le_descr1, leads.le_descr2, leads.le_indir, leads.le_cap, leads.le_citta, leads.le_prov, leads.le_codfis, leads.le_pariva, leads.le_telef, leads.le_faxtlx, leads.le_contatt, leads.le_ultagg, leads.le_zona, leads.le_categ, leads.le_agente, leads.le_banc1, leads.le_banc2, leads.le_abi, leads.le_cab, leads.le_note, leads.le_stato, leads.le_agente2, leads.le_email, leads.le_website, leads.le_usaem, leads.le_codling, leads.le_status, leads.le_codcana, leads.le_opnome, leads.le_webuid, leads.le_webpwd, leads.le_conto, leads.le_siglaric, leads.le_cell, leads.le_titolo, leads.le_codcptr, leads.le_codpartn, leads.le_opinc, leads.le_codperv, leads.le_coddest, leads.le_clascon, leads.le_listino, tb_deszone, tb_descate, tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, anagra.an_descr1, anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, anagra.an_contatt as tb_descont, '' as tb_descont2, '' as tb_titolo, '' as og_sede, anagra.an_contatt as og_divis, '' as og_rep, anagra.an_telef as og_telef, anagra.an_faxtlx as og_fax, anagra.an_email as og_email, '' As og_descont, '' As og_descont2, '' As og_titolo, dd_nomdest, tb_descana, tb_descptr, anagra_3.an_descr1 As an_descr1_3, tb_desperv, tb_desling, Null AS og_progr FROM"
                        ' Thirteen leading parentheses for thirteen closing joins, tabzone through
                        ' tabperv; tabling closes none.
                        strFrom = " (((((((((((((leads " & _
                                                    "LEFT JOIN tabzone ON leads.codditt = tabzone.codditt " & _
                                                        "AND leads.le_zona = tabzone.tb_codzone) " & _
                                                    "LEFT JOIN tabcate ON leads.codditt = tabcate.codditt " & _
                                                        "AND leads.le_categ = tabcate.tb_codcate) " & _
                                                    "LEFT JOIN tabcage ON leads.codditt = tabcage.codditt " & _
                                                        "AND leads.le_agente = tabcage.tb_codcage) " & _
                                                    "LEFT JOIN tabcage AS tabcage_1 ON leads.codditt = tabcage_1.codditt " & _
                                                        "AND leads.le_agente2 = tabcage_1.tb_codcage) " & _
                                                    "LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt " & _
                                                        "AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                                    "LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat) " & _
                                                    "LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt " & _
                                                        "AND tabcage.tb_codforn = anagra_1.an_conto) " & _
                                                    "LEFT JOIN anagra ON leads.codditt = anagra.codditt " & _
                                                        "AND leads.le_conto = anagra.an_conto) " & _
                                                    "LEFT JOIN destdiv ON leads.codditt = destdiv.codditt " & _
                                                        "AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest) " & _
                                                    "LEFT JOIN tabcana ON leads.codditt = tabcana.codditt " & _
                                                        "AND leads.le_codcana = tabcana.tb_codcana) " & _
                                                    "LEFT JOIN tabcptr ON leads.codditt = tabcptr.codditt " & _
                                                        "AND leads.le_codcptr = tabcptr.tb_codcptr) " & _
                                                    "LEFT JOIN anagra AS anagra_3 ON leads.codditt = anagra_3.codditt " & _
                                                        "AND leads.le_codpartn = anagra_3.an_conto) " & _
                                                    "LEFT JOIN tabperv ON leads.codditt = tabperv.codditt " & _
                                                        "AND leads.le_codperv = tabperv.tb_codperv) " & _
                                                    "LEFT JOIN tabling ON leads.le_codling = tabling.tb_codling"

                        ' NOT IN on og_codlead keeps leads that have no role contact. As with
                        ' accounts, the subquery's closing parenthesis comes from the role strings
                        ' below.
                        strSQL = strSQL & strFrom & " WHERE leads.codditt = " & CStrSQL(strDitta) & " AND leads.le_codlead IN (SELECT lse_codlead FROM listsel WHERE listsel.codditt = " & CStrSQL(strDitta) & " AND lse_codlsel = " & strCodLSel & ") AND leads.le_codlead NOT IN (SELECT og_codlead FROM organig"
                        If bGestRuoli = True Then
                            strSQL = strSQL & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt " & _
                                                            "AND organig.og_progr = orgaruoli.og_progr "
                        End If
                        ' The company limit inside the subquery stops another company's organig
                        ' rows from excluding a lead that has the same code.
                        strSQL = strSQL & " WHERE organig.codditt = " & CStrSQL(strDitta)
                        If bGestRuoli = True Then
                            strSQL = strSQL & " AND (organig.og_codruaz = " & CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CStrSQL(strStawCodruolo) & "))"
                        Else
                            strSQL = strSQL & " AND organig.og_codruaz = " & CStrSQL(strStawCodruolo) & ")"
                        End If
                        ' The contact-level half puts organig.og_usaem under the alias le_usaem
                        ' and must keep its column order aligned with the SELECT above.
                        strSQLOr = " UNION SELECT leads.le_codlead, leads.le_descr1, leads.le_descr2, leads.le_indir, leads.le_cap, leads.le_citta, leads.le_prov, leads.le_codfis, leads.le_pariva, leads.le_telef, leads.le_faxtlx, leads.le_contatt, leads.le_ultagg, leads.le_zona, leads.le_categ, leads.le_agente, leads.le_banc1, leads.le_banc2, leads.le_abi, leads.le_cab, leads.le_note, leads.le_stato, leads.le_agente2, leads.le_email, leads.le_website, organig.og_usaem As le_usaem, leads.le_codling, leads.le_status, leads.le_codcana, leads.le_opnome, leads.le_webuid, leads.le_webpwd, leads.le_conto, leads.le_siglaric, leads.le_cell, leads.le_titolo, leads.le_codcptr, leads.le_codpartn, leads.le_opinc, leads.le_codperv, leads.le_coddest, leads.le_clascon, leads.le_listino, tabzone.tb_deszone, tabcate.tb_descate, tabstat.tb_desstat, tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, anagra.an_descr1, anagra_1.an_conto AS an_conto_1, anagra_1.an_descr1 AS an_descr1_1, anagra_1.an_descr2 AS an_descr2_1, anagra_1.an_indir AS an_indir_1, anagra_1.an_cap AS an_cap_1, anagra_1.an_citta AS an_citta_1, anagra_1.an_prov AS an_prov1, anagra_1.an_telef AS an_telef_1, anagra_1.an_faxtlx AS an_faxtlx_1, anagra_1.an_stato AS an_stato_1, anagra_1.an_email AS an_email_1, anagra_1.an_website AS an_website_1, anagra_1.an_usaem AS an_usaem_1, anagra_2.an_conto AS an_conto_2, anagra_2.an_descr1 AS an_descr1_2, anagra_2.an_descr2 AS an_descr2_2, anagra_2.an_indir AS an_indir_2, anagra_2.an_cap AS an_cap_2, anagra_2.an_citta AS an_citta_2, anagra_2.an_prov AS an_prov_2, anagra_2.an_telef AS an_telef_2, anagra_2.an_faxtlx AS an_faxtlx_2, anagra_2.an_stato AS an_stato_2, anagra_2.an_email AS an_email_2, anagra_2.an_website AS an_website_2, anagra_2.an_usaem AS an_usaem_2, tabcont.tb_descont as tb_descont, tabcont.tb_descont2 as tb_descont2, tabcont.tb_titolo as tb_titolo, organig.og_sede as og_sede, organig.og_divis as og_divis, organig.og_rep as og_rep, organig.og_telef as og_telef, organig.og_fax as og_fax, organig.og_email as og_email, organig.og_descont As og_descont, organig.og_descont2 As og_descont2, organig.og_titolo As og_titolo, dd_nomdest, tb_descana, tb_descptr, anagra_3.an_descr1 As an_descr1_3, tb_desperv, tb_desling, organig.og_progr FROM"
                        ' Fifteen leading parentheses for organig, tabcont and the thirteen shared
                        ' joins.
                        strFromOr = " (((((((((((((((leads " & _
                                                        "INNER JOIN organig ON leads.codditt = organig.codditt " & _
                                                            "AND leads.le_codlead = organig.og_codlead) " & _
                                                         "LEFT JOIN tabcont ON tabcont.codditt = organig.codditt " & _
                                                            "AND tabcont.tb_codcont = organig.og_codcont) " & _
                                                        "LEFT JOIN tabzone ON leads.codditt = tabzone.codditt " & _
                                                            "AND leads.le_zona = tabzone.tb_codzone) " & _
                                                        "LEFT JOIN tabcate ON leads.codditt = tabcate.codditt " & _
                                                            "AND leads.le_categ = tabcate.tb_codcate) " & _
                                                        "LEFT JOIN tabcage ON leads.codditt = tabcage.codditt " & _
                                                            "AND leads.le_agente = tabcage.tb_codcage) " & _
                                                        "LEFT JOIN tabcage AS tabcage_1 ON leads.codditt = tabcage_1.codditt " & _
                                                             "AND leads.le_agente2 = tabcage_1.tb_codcage) " & _
                                                        "LEFT JOIN anagra AS anagra_2 ON tabcage_1.codditt = anagra_2.codditt " & _
                                                            "AND tabcage_1.tb_codforn = anagra_2.an_conto) " & _
                                                        "LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat) " & _
                                                        "LEFT JOIN anagra AS anagra_1 ON tabcage.codditt = anagra_1.codditt " & _
                                                            "AND tabcage.tb_codforn = anagra_1.an_conto) " & _
                                                        "LEFT JOIN anagra ON leads.codditt = anagra.codditt " & _
                                                            "AND leads.le_conto = anagra.an_conto) " & _
                                                        "LEFT JOIN destdiv ON leads.codditt = destdiv.codditt " & _
                                                            "AND leads.le_conto = destdiv.dd_conto AND leads.le_coddest = destdiv.dd_coddest) " & _
                                                        "LEFT JOIN tabcana ON leads.codditt = tabcana.codditt " & _
                                                            "AND leads.le_codcana = tabcana.tb_codcana) " & _
                                                        "LEFT JOIN tabcptr ON leads.codditt = tabcptr.codditt " & _
                                                            "AND leads.le_codcptr = tabcptr.tb_codcptr) " & _
                                                        "LEFT JOIN anagra AS anagra_3 ON leads.codditt = anagra_3.codditt " & _
                                                            "AND leads.le_codpartn = anagra_3.an_conto) " & _
                                                        "LEFT JOIN tabperv ON leads.codditt = tabperv.codditt " & _
                                                            "AND leads.le_codperv = tabperv.tb_codperv) " & _
                                                        "LEFT JOIN tabling ON leads.le_codling = tabling.tb_codling"
                        If bGestRuoli = True Then
                            strFromOr = strFromOr & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt " & _
                                                                "AND organig.og_progr = orgaruoli.og_progr "
                        End If

                        ' Membership is tested again through lse_codlead, and the role condition
                        ' below makes this half the counterpart of the NOT IN half.
                        strSQLOr = strSQLOr & strFromOr & " WHERE leads.codditt = " & CStrSQL(strDitta) & " AND leads.le_codlead IN (SELECT lse_codlead FROM listsel " & _
                                            " WHERE listsel.codditt = " & CStrSQL(strDitta) & " AND lse_codlsel = " & strCodLSel & ")"
                        If bGestRuoli = True Then
                            strSQLOr = strSQLOr & " AND (organig.og_codruaz = " & CStrSQL(strStawCodruolo) & " OR orgaruoli.og_codruaz = " & CStrSQL(strStawCodruolo) & ")"
                        Else
                            strSQLOr = strSQLOr & " AND organig.og_codruaz = " & CStrSQL(strStawCodruolo)
                        End If
                        strSQL = strSQL & strSQLOr
                    End If

                End If
            End If

            ' strSelectEx replaces only the first 'SELECT ', including when the caller's own
            ' strSQL is being run. A caller's strSQL shorter than seven characters makes Substring
            ' throw.
            If strSelectEx.Trim <> "" Then
                strSQL = "SELECT " & strSelectEx & ", " & strSQL.Substring(7)
            End If

            ' The same seven String columns as in GetDataBncrstam are added after loading, and
            ' start as DBNull in every row.
            dttOut = OpenRecordset(strSQL)
            dttOut.Columns.Add("xx_lcodoppo")
            dttOut.Columns.Add("xx_lcodlead")
            dttOut.Columns.Add("xx_lcodcract")
            dttOut.Columns.Add("xx_persona")
            dttOut.Columns.Add("xx_bnewcract")
            dttOut.Columns.Add("xx_lcodcrac")
            dttOut.Columns.Add("xx_lcodtaco")


            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    'bnorconf
    Public Overridable Function GetDataBnorconf(ByVal strDitta As String, ByVal strSQL As String, ByVal strSelectEx As String, ByRef dttOut As DataTable) As Boolean
        ' Runs the caller's SELECT, with the optional strSelectEx columns put in front exactly as
        ' GetData does.
        Dim nPos As Integer = 0
        Try
            If strSelectEx.Trim <> "" Then
                strSQL = "SELECT " & strSelectEx & ", " & strSQL.Substring(7)
            End If
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns le_contatt of lead lCodlead in company strDitta as a DataTable. An unknown lead
    ''' gives a table with no rows.
    ''' </summary>
    Public Overridable Function GetLeads(ByVal strDitta As String, ByVal lCodlead As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT le_contatt FROM leads " & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                " AND le_codlead = " & lCodlead
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads tb_codtaco from the tabtaco rows flagged 'S' in a column whose name is 'tb_def'
    ''' followed by strTipo; strTipo 'Q', for example, tests tb_defQ = 'S'. strTipo is pasted into
    ''' the column name unquoted, so it must complete the name of an existing column. Several rows
    ''' can come back if several codes carry the flag.
    ''' </summary>
    Public Overridable Function GetTabtaco(ByVal strDitta As String, ByVal strTipo As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""
        Try

            strSQL = "SELECT tb_codtaco from tabtaco where codditt = " & CStrSQL(strDitta) & " and tb_def" & strTipo & " = 'S' "

            ds = OpenRecordset(strSQL, , "TABTACO")

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    'bn__lsel
    Public Overridable Function InsertCract(ByVal strDitta As String, ByVal lcod As Integer, ByVal lCodlead As Integer, ByVal lSharecodoppo As Integer, ByVal nCodtaco As Integer, ByVal lElseCodorgaOperat As Integer, ByVal strStawCa_Opincpr As String) As Boolean
        ' Writes a cract row with status 'E' for lead lCodlead and a matching cractopp row, both
        ' keyed by company and lcod. The cract row gets lElseCodorgaOperat as ca_opinc, a fixed
        ' subject text, today as ca_dataes and the current time as ca_oraes. Most other columns
        ' are zero, empty, Null or 'N'. lcod becomes both ca_codcrac and cap_codcrac, and that
        ' shared code is what links the two rows.
        Dim strSQL As String = ""
        Dim dOra As Decimal

        Try

            ' The column list and the VALUES list are matched by position. Each value below lines
            ' up with the column at the same place, so adding a column means adding its value at
            ' the same index.
            strSQL = "INSERT INTO CRACT " & _
                                "(codditt, ca_codcrac, ca_codlead, ca_codoppo, ca_oggetto, ca_codtaco, ca_codsatc, ca_status, ca_opinc, ca_note, ca_modoppo, " & _
                                "ca_ultagg, ca_opnome, ca_dataes, ca_oraes, ca_tempes, ca_libstr1, ca_libint1, ca_dataprev, ca_oraprev, ca_opincpr, ca_luogo, ca_altrep, " & _
                                "ca_opincpr2, ca_opincpr3, ca_opincpr4, ca_persona, ca_opinc2, ca_opinc3, ca_opinc4, ca_temppr, ca_servdtua, ca_servdeleted, ca_clircodcprov, " & _
                                "ca_clirdeleted, ca_clirupdated, ca_clirdtua)"
            ' ca_oraes is built from the current hour and minute, joined as two-digit text with a
            ' comma (9:05 gives '09,05'). That text goes through NTSCDec and then ConvOra60Ora100
            ' with oApp.NDecSuTempiDiba before CDblSQL writes it. ca_ultagg gets date and time
            ' through CDataOraSQL, ca_dataes only the date through CDataSQL, and ca_servdtua the
            ' value of DataGMT.
            strSQL = strSQL & " VALUES (" & _
                            CStrSQL(strDitta) & ", " & _
                            lcod & ", " & _
                            lCodlead & ", " & _
                            lSharecodoppo & "," & _
                            CStrSQL("Invio automatico da liste selezionate") & ", " & _
                            nCodtaco & ", " & _
                            "0, " & _
                            "'E' , " & _
                            lElseCodorgaOperat & ", " & _
                            "Null, " & _
                            " ' ', " & _
                            CDataOraSQL(Now) & ", " & _
                            CStrSQL(oApp.User.Nome) & ", " & _
                            CDataSQL(Now) & ", " & _
                            CDblSQL(ConvOra60Ora100(NTSCDec(Right("0" & Hour(Now), 2) & "," & Right("0" & Minute(Now), 2)), oApp.NDecSuTempiDiba)) & ", " & _
                            CDblSQL(NTSCDec(0)) & ", " & _
                            CStrSQL("") & ", " & NTSCInt(0) & ", Null, " & CDblSQL(NTSCDec(0)) & ", " & NTSCInt(0) & ", " & CStrSQL("") & ", " & CStrSQL("") & ", " & NTSCInt(0) & ", " & NTSCInt(0) & ", " & NTSCInt(0) & ", " & CStrSQL("...") & ", " & NTSCInt(0) & ", " & NTSCInt(0) & ", " & NTSCInt(0) & ", " & CDblSQL(NTSCDec(0)) & ", " & _
                            CDataOraSQL(DataGMT()) & ", " & _
                            CStrSQL("N") & ", " & _
                            0 & ", " & _
                            CStrSQL("N") & ", " & _
                            CStrSQL("N") & ", " & _
                            CDataOraSQL(IntSetDate("01/01/1900")) & _
                            ")"

            ' The cract insert runs first. If it throws, the Catch rethrows at once and the
            ' cractopp statement below is never reached.
            Execute(strSQL)

            ' dOra is computed again after the insert, so it reflects the clock at this point.
            ' Right('00' & ..., 2) gives the same two digits as Right('0' & ..., 2) for any hour
            ' or minute, for example 7 becomes '07'.
            dOra = ConvOra60Ora100(NTSCDec(Right("00" & Hour(Now), 2) & "," & Right("00" & Minute(Now), 2)), oApp.NDecSuTempiDiba)
            '*******Messa ma aggiornamento tempi effettivo ****

            strSQL = "INSERT INTO cractopp (codditt, cap_codcrac, cap_opcrmincpr, cap_status, cap_dataes, cap_oraes, cap_tempes) VALUES (" & _
                            CStrSQL(strDitta) & ", " & _
                            lcod & ", " & _
                            CStrSQL(strStawCa_Opincpr) & ", " & _
                            "'E', " & _
                            CDataSQL(Now) & ", " & _
                            CDblSQL(dOra) & ", " & _
                            "0)"

            ' The cractopp row carries the same company and code as the cract row,
            ' strStawCa_Opincpr in cap_opcrmincpr, status 'E', today's date, dOra and a zero
            ' cap_tempes.
            Execute(strSQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    'BN__LSEL
    Public Overridable Function InsertIntoCract(ByVal strDitta As String, ByVal lcod As Integer, ByVal lCodlead As Integer, ByVal lCodoppo As Integer, ByVal strStawCa_Oggetto As String, ByVal nStawCa_Codtaco As Integer, ByVal strStawCa_Dataperv As String, ByVal dStawCa_Oraprev As Decimal, ByVal strStawCa_Opincpr As String, ByVal strPersona As String, ByRef nRecordsAffected As Integer) As Boolean
        ' Writes a cract row with status 'D' for lead lCodlead and opportunity lCodoppo, using the
        ' caller's subject, type code, date for ca_dataprev, time for ca_oraprev and persona.
        ' ca_opinc is 0, ca_dataes is NULL, and strStawCa_Opincpr goes into ca_opnomeinc.
        ' nRecordsAffected gets the count Execute returns for the cract insert only. The cractopp
        ' insert that follows stores oApp.User.Nome, not strStawCa_Opincpr, in cap_opcrmincpr.
        Dim strSQL As String = ""
        Dim dOra As Decimal

        Try

            ' The 38 columns and values are matched by position, ending with ca_temppr 0 and
            ' ca_opnomeinc. strStawCa_Dataperv reaches CDataSQL as text, and dStawCa_Oraprev is
            ' passed through ConvOra60Ora100 before CDblSQL.
            strSQL = "INSERT INTO cract (codditt, ca_codcrac, ca_codlead, ca_codoppo, ca_oggetto, ca_codtaco, " & _
                     "ca_codsatc, ca_status, ca_opinc, ca_note, ca_modoppo, " & _
                     "ca_ultagg, ca_opnome, ca_dataes, ca_oraes, ca_tempes, ca_libstr1, ca_libint1, " & _
                     "ca_dataprev, ca_oraprev, ca_opincpr, ca_luogo, ca_altrep, ca_opincpr2, " & _
                     "ca_opincpr3, ca_opincpr4, ca_persona, ca_servdtua, ca_servdeleted, ca_clircodcprov, " & _
                     "ca_clirdeleted, ca_clirupdated, ca_clirdtua, ca_opinc2, ca_opinc3, ca_opinc4, " & _
                     "ca_temppr, ca_opnomeinc) " & _
                     "VALUES (" & _
                        CStrSQL(strDitta) & ", " & _
                        lcod & ", " & _
                        lCodlead & ", " & _
                        lCodoppo & ", " & _
                        CStrSQL(strStawCa_Oggetto) & ", " & _
                        nStawCa_Codtaco & ", " & _
                        "0, " & _
                        "'D', " & _
                        "0, " & _
                        "NULL, " & _
                        "' ', " & _
                        CDataOraSQL(Now) & ", " & _
                        CStrSQL(oApp.User.Nome) & ", " & _
                        "NULL, " & _
                        "0, " & _
                        "0, " & _
                        "NULL, " & _
                        "0, " & _
                        CDataSQL(strStawCa_Dataperv) & ", " & _
                        CDblSQL(ConvOra60Ora100(dStawCa_Oraprev, oApp.NDecSuTempiDiba)) & ", " & _
                        "0, NULL, NULL, 0, 0, 0, " & _
                        CStrSQL(strPersona) & ", " & _
                        CDataOraSQL(DataGMT()) & ", " & _
                        "'N', 0, 'N', 'N', " & _
                        CDataOraSQL(IntSetDate("01/01/1900")) & ", " & _
                        "0, 0, 0, 0, " & _
                        CStrSQL(strStawCa_Opincpr) & _
                        ")"

            '*******La colonna ca_opincpr è di tipo intero************
            'Scrivo 0, anzichè strStawCa_Opincpr, solo da ricevere la codifica prefisso + codice.

            nRecordsAffected = Execute(strSQL)

            ' dOra is computed after the cract insert from the current hour and minute, packed the
            ' same way as in InsertCract. The cractopp row below gets status 'D', today's date in
            ' cap_dataes and a zero cap_tempes.
            dOra = ConvOra60Ora100(NTSCDec(Right("00" & Hour(Now), 2) & "," & Right("00" & Minute(Now), 2)), oApp.NDecSuTempiDiba)
            '*******Messa ma aggiornamento tempi effettivo ****

            strSQL = "INSERT INTO cractopp (codditt, cap_codcrac, cap_opcrmincpr, cap_status, cap_dataes, cap_oraes, cap_tempes) VALUES (" & _
                            CStrSQL(strDitta) & ", " & _
                            lcod & ", " & _
                            CStrSQL(oApp.User.Nome) & ", " & _
                            "'D', " & _
                            CDataSQL(Now) & ", " & _
                            CDblSQL(dOra) & ", " & _
                            "0)"

            ' As in InsertCract, an error here is rethrown after the cract insert has already run.
            ' nRecordsAffected then still holds that first statement's count.
            Execute(strSQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    'bn__lsel
    Public Overridable Function InsertIntoOpportun(ByVal strDitta As String, ByVal lcod As Integer, ByVal lCodlead As Integer, ByVal strStawOp_Oggetto As String, ByVal strStawOp_Codart As String, ByVal strStawOp_Opinc As String, ByVal nStawOp_Codperv As Integer, ByVal nStawOp_Codtopp As Integer, ByVal nStawOp_Codcamp As Integer, ByRef nRecordsAffected As Integer) As Boolean
        ' Inserts one opportun row with status 'D' for lead lCodlead. Subject, article, the
        ' codperv and codtopp codes and the campaign come from the caller. strStawOp_Opinc goes
        ' into op_opnomeinc, while op_opinc is written as 0. op_datopp is today's date, op_ultagg
        ' the current date and time, and op_datchiu NULL. nRecordsAffected receives Execute's
        ' count.
        Dim strSQL As String = ""
        Try

            ' The 30 columns and values are matched by position. op_clirdtua gets its fixed
            ' IntSetDate value through CDataSQL, where the cract inserts use CDataOraSQL for the
            ' matching column.
            strSQL = "INSERT INTO opportun (codditt, op_codoppo, op_codlead, op_oggetto, op_codart, op_status, op_opinc, op_note, op_codperv, op_codtopp, op_codmsos, op_ultagg, op_opnome, op_conseg, op_agente, op_agente2, op_libstr1, op_libint1, op_codcptr, op_codpartn, op_datopp, op_servdtua, op_servdeleted, op_clircodoprov, op_clirdeleted, op_clirupdated, op_clirdtua, op_datchiu, op_codcamp, op_opnomeinc) " & _
                        "VALUES (" & _
                            CStrSQL(strDitta) & ", " & _
                            lcod & ", " & _
                            lCodlead & ", " & _
                            CStrSQL(strStawOp_Oggetto) & ", " & _
                            CStrSQL(strStawOp_Codart) & ", " & _
                            "'D', 0, NULL, " & _
                            nStawOp_Codperv & ", " & _
                            nStawOp_Codtopp & ", " & _
                            "0, " & _
                            CDataOraSQL(Now) & ", " & _
                            CStrSQL(oApp.User.Nome) & ", " & _
                            "0, 0, 0, NULL, 0, 0, 0, " & _
                            CDataSQL(Now) & ", " & _
                            CDataOraSQL(DataGMT()) & ", " & _
                            "'N', 0, 'N', 'N', " & _
                            CDataSQL(IntSetDate("01/01/1900")) & ", NULL, " & _
                            nStawOp_Codcamp & ", " & _
                            CStrSQL(strStawOp_Opinc) & _
                        ")"
            nRecordsAffected = Execute(strSQL)
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    'bngsmov
    Public Overridable Function RipartisciTaglieQuantitaRagg(ByVal strSQLRipartisciTaglieRagg As String, dtr As DataRow, ByRef ds As DataSet) As Boolean

        ' Narrows a caller's movord query to the article and account in dtr, then sorts it by
        ' mo_tipork, mo_anno, mo_serie, mo_numord and mo_riga. strSQLRipartisciTaglieRagg must end
        ' inside a WHERE clause so that ' AND ...' continues it, and it must carry no ORDER BY of
        ' its own. dtr must hold mo_codart and td_conto.
        Dim strSQL As String = ""
        Try

            strSQL = strSQLRipartisciTaglieRagg
            ' td_conto is written through NTSCStr without quotes, so it is compared as a number.
            ' Example: mo_codart 'A1' and td_conto 100 add ' AND movord.mo_codart = <quoted A1>
            ' AND td_conto = 100' before the ORDER BY.
            strSQL = strSQL & " AND movord.mo_codart = " & CStrSQL(dtr.Item("mo_codart")) & " AND td_conto = " & NTSCStr(dtr.Item("td_conto")) & " ORDER BY mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga"
            ds = OpenRecordset(strSQL, , "MOVORD")

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    'bngsmov
    Public Overridable Function TaglieQuantitaRagg(ByVal strSQLTaglieRagg As String, dtr As DataRow, ByRef ds As DataSet) As Boolean

        ' Adds the same article and account filter, then groups by movord_1.mo_codart, mo_descr,
        ' mo_desint and artico.ar_gesvar. The caller's select list may therefore use only those
        ' four columns and aggregates. Its FROM must define the names movord, movord_1 and artico.
        Dim strSQL As String = ""
        Try
            strSQL = strSQLTaglieRagg
            ' Groups with the highest ar_gesvar come first. Within equal ar_gesvar, a group whose
            ' movord_1.mo_quant sums to 50 comes before one that sums to 20.
            strSQL = strSQL & " AND movord.mo_codart = " & CStrSQL(dtr.Item("mo_codart")) & " AND td_conto = " & NTSCStr(dtr.Item("td_conto")) & " GROUP BY  movord_1.mo_codart, movord_1.mo_descr, movord_1.mo_desint, artico.ar_gesvar ORDER BY artico.ar_gesvar DESC, Sum(movord_1.mo_quant) DESC"
            ds = OpenRecordset(strSQL, , "MOVORD")

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Sets cract row lCodcrac to status 'E' with lElseCodorgaOperat as ca_opinc and the current
    ''' date and time, then gives its cractopp rows status 'E' with strStawCa_Opincpr. Both
    ''' statements key on company and the crac code. A code with no row updates nothing, and the
    ''' method still returns True.
    ''' </summary>
    Public Overridable Function UpdateCract(ByVal strDitta As String, ByVal lElseCodorgaOperat As Integer, ByVal lCodcrac As Integer, ByVal strStawCa_Opincpr As String) As Boolean

        Dim strSQL As String = ""
        Dim dOra As Decimal

        Try
            ' ca_oraes uses the two-digit hour and minute, packed with a comma and passed through
            ' ConvOra60Ora100. ca_ultagg and ca_servdtua are refreshed to now, and ca_dataes takes
            ' today's date only.
            strSQL = "UPDATE CRACT SET " & _
                     " ca_status = 'E', " & _
                     "ca_opinc = " & lElseCodorgaOperat & ", " & _
                     "ca_ultagg = " & CDataOraSQL(Now) & ", " & _
                     "ca_opnome = " & CStrSQL(oApp.User.Nome) & ", " & _
                     "ca_dataes = " & CDataSQL(Now) & ", " & _
                     "ca_oraes = " & CDblSQL(ConvOra60Ora100(NTSCDec(Right("00" & NTSCStr(Hour(Now)), 2) & "," & Right("00" & NTSCStr(Minute(Now)), 2)), oApp.NDecSuTempiDiba)) & ", " & _
                     "ca_servdtua = " & CDataOraSQL(DataGMT()) & _
                     "  WHERE codditt = " & CStrSQL(strDitta) & " AND ca_codcrac = " & lCodcrac

            Execute(strSQL)

            ' The cractopp time is first passed through Format with oApp.FormatTempi, then
            ' NTSCDec. The ca_oraes value above skips that Format step, so a change to either
            ' computation must be checked against the other.
            dOra = ConvOra60Ora100(NTSCDec(Format(Right("00" & Hour(Now), 2) & "," & Right("00" & Minute(Now), 2), oApp.FormatTempi)), oApp.NDecSuTempiDiba)
            '*******Messa ma aggiornamento tempi effettivo ****

            strSQL = "UPDATE CRACTOPP SET " & _
                     " cap_status = 'E', " & _
                     "cap_opcrmincpr = " & CStrSQL(strStawCa_Opincpr) & ", " & _
                     "cap_dataes = " & CDataSQL(Now) & ", " & _
                     "cap_oraes = " & CDblSQL(dOra) & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND cap_codcrac = " & lCodcrac

            ' cractopp is matched only on company and cap_codcrac, so every cractopp row with that
            ' code is updated.
            Execute(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Runs the caller's SELECT, with the optional strSelectEx columns put in front exactly as
    ''' GetData does.
    ''' </summary>
    Public Overridable Function GetDataBncrgsof(ByVal strDitta As String, ByVal strSQL As String, ByVal strSelectEx As String, ByRef dttOut As DataTable) As Boolean
        Dim nPos As Integer = 0
        Try
            If strSelectEx.Trim <> "" Then
                strSQL = "SELECT " & strSelectEx & ", " & strSQL.Substring(7)
            End If

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    'bncgsivd
    Public Overridable Function UpdateTestoffPath(ByVal strQueryWordTestoffPath As String, ByVal strNomeDoc As String) As Boolean
        ' Writes strNomeDoc into td_pathfilefin of testoff. strQueryWordTestoffPath is appended
        ' right after the new value and must supply the WHERE clause, starting with a space. An
        ' empty string leaves the UPDATE without a filter, so every testoff row would change.
        Dim strSQL As String = ""
        Try
            strSQL = "UPDATE testoff SET td_pathfilefin = " & CStrSQL(strNomeDoc) & strQueryWordTestoffPath
            Execute(strSQL)
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    'Bnpmprog
    Public Overridable Function GetDataBnpmprog(ByVal strDitta As String, ByVal strSQL As String, ByVal strSelectEx As String, ByRef dttOut As DataTable, ByVal bModPM As Boolean, ByVal lDacomm As Integer, ByVal lAcomm As Integer, ByVal lCliente As Integer, ByVal strTipocomm As String, ByVal bStatocomm0 As Boolean, ByVal bStatocomm1 As Boolean, ByVal bStatocomm2 As Boolean, ByVal bStatocomm3 As Boolean, ByVal bStatocomm4 As Boolean, ByVal strTipoprev As String, ByVal bStatoprev0 As Boolean, ByVal bStatoprev1 As Boolean, ByVal bStatoprev2 As Boolean, ByVal bStatoprev3 As Boolean, ByVal bStatoprev4 As Boolean, ByVal bStatoprev5 As Boolean, ByVal stredCodprog As String, ByVal nAnno As Integer, ByVal lNumero As Integer, ByVal strSerie As String, ByVal strdtDataComp As String) As Boolean

        ' Returns one tabprog program (tb_codprog = stredCodprog) with its commess rows, their
        ' prevent rows, and the related accounts, contacts and lookup descriptions. Rows are
        ' ordered by program, commess and prevent key. The caller's filters are turned into AND
        ' terms of strWhere. nAnno, lNumero, strSerie and strdtDataComp are written in as constant
        ' columns on every row. The strSQL argument is overwritten, and strDitta filters tabprog.
        Dim bTabcont As Boolean
        Dim i As Integer = 0
        Dim strWhere As String

        Try
            ' GestTabcont picks where the responsible person's name and address columns come from:
            ' tabcont when True, the organig row itself when False. Both branches give them the
            ' same tb_ aliases, so callers read a single set of columns.
            bTabcont = CBool(GetSettingBus("OPZIONI", ".", ".", "GestTabcont", "0", " ", "0"))
            ' stredCodprog is replaced by NTSCInt's result as text, so it is written unquoted
            ' after 'tb_codprog = '.
            stredCodprog = NTSCInt(stredCodprog).ToString

            ' Example: lDacomm 10, lAcomm 20, lCliente 0, strTipocomm '3' and bStatocomm0 False
            ' give ' And (co_comme BETWEEN 10 AND 20) And co_codtcom = 3 And co_stato <> '1''.
            ' BETWEEN includes both ends. This range test is always added and reads the LEFT
            ' joined commess, so a program with no commess returns no rows.
            strWhere = " And (co_comme BETWEEN " & lDacomm & " AND " & lAcomm & ")"
            ' lCliente 0 means any client, just as strTipocomm '0' below means any type.
            If lCliente <> 0 Then strWhere &= " And co_conto = " & lCliente & ""
            If strTipocomm <> "0" Then strWhere &= " And co_codtcom = " & NTSCInt(strTipocomm).ToString & ""

            ' Each cleared status box excludes one co_stato code, with boxes 0 to 4 mapping to '1'
            ' to '5'. A box left True adds nothing, so all boxes True keep every status.
            If bStatocomm0 = False Then strWhere &= " And co_stato <> '1'"
            If bStatocomm1 = False Then strWhere &= " And co_stato <> '2'"
            If bStatocomm2 = False Then strWhere &= " And co_stato <> '3'"
            If bStatocomm3 = False Then strWhere &= " And co_stato <> '4'"
            If bStatocomm4 = False Then strWhere &= " And co_stato <> '5'"

            ' Only the exact texts 'INTERNA' and 'ESTERNA' filter pre_intest, to 'I' and 'E'. Any
            ' other value keeps both kinds.
            Select Case strTipoprev
                Case "INTERNA"
                    strWhere &= " And pre_intest = 'I'"
                Case "ESTERNA"
                    strWhere &= " And pre_intest = 'E'"
            End Select
            ' The prevent status boxes do not follow numeric order: boxes 0, 1, 2, 3, 4 and 5
            ' exclude pre_stato '1', '2', '6', '3', '4' and '5'.
            If bStatoprev0 = False Then strWhere &= " And pre_stato <> '1'"
            If bStatoprev1 = False Then strWhere &= " And pre_stato <> '2'"
            If bStatoprev2 = False Then strWhere &= " And pre_stato <> '6'"
            If bStatoprev3 = False Then strWhere &= " And pre_stato <> '3'"
            If bStatoprev4 = False Then strWhere &= " And pre_stato <> '4'"
            If bStatoprev5 = False Then strWhere &= " And pre_stato <> '5'"

            ' pre_prevnum 999999999 is always excluded. Because this test is unconditional, a
            ' commess with no prevent row is removed too, since a NULL pre_prevnum does not
            ' satisfy <>.
            strWhere &= " And pre_prevnum <> 999999999"

            ' The two statements differ only in the eight person columns, tb_descont through
            ' tb_stato, which come from tabcont or from organig. Any change to the column list,
            ' the joins or the ORDER BY must be made in both.
            If bTabcont = True Then
                ' Fourteen leading parentheses pair with the fourteen joins ending in ')'.
                ' tabespr, joined through prevent, closes none. xx_datacomp comes from
                ' strdtDataComp through CDataSQL.
                strSQL = " SELECT tb_codprog, tb_desprog, tb_desprog2, tb_contocli, anagra.an_descr1 as an_descr1, " & _
                            "anagra.an_descr2 as an_descr2, anagra.an_indir as an_indir, anagra.an_cap as an_cap, " & _
                            "anagra.an_citta as an_citta, anagra.an_prov as an_prov, anagra.an_telef as an_telef, " & _
                            "anagra.an_faxtlx as an_faxtlx, anagra.an_stato as an_stato, tb_dtaper, tb_dtchiu, tb_pnote,  " & _
                            "co_comme, co_conto, anagra_1.an_descr1 as an_descr1_1, anagra_1.an_descr2 as an_descr2_1, " & _
                            "anagra_1.an_indir as an_indir_1, anagra_1.an_cap as an_cap_1, anagra_1.an_citta as an_citta_1, " & _
                            "anagra_1.an_prov as an_prov_1, anagra_1.an_telef as an_telef_1, anagra_1.an_faxtlx as an_faxtlx_1, " & _
                            "anagra_1.an_stato as an_stato_1, co_descr1, co_descr2, co_dtaper, co_dtagg, co_dtchiu,  " & _
                            "co_dtscad, co_note, co_codseta, tabseta.tb_desseta as tb_desseta, co_codarea, tabarea.tb_desarea as tb_desarea, " & _
                            "co_tipork, co_anno, co_serie, co_numord, co_riga, co_stato, co_codtcom, tabtcom.tb_destcom as tb_destcom, " & _
                            "co_codtimp, tabtimp.tb_destimp as tb_destimp, co_coddest, dd_nomdest, dd_inddest,  dd_capdest, dd_locdest, " & _
                            "dd_prodest, dd_telef, dd_faxtlx, co_sede, co_cqprogr, coqtest.cqp_descr as cqp_descr, " & _
                            "co_respons, organig.og_rep as og_rep, organig.og_telef as og_telef, organig.og_fax as og_fax, " & _
                            "organig.og_email as og_email, tabcont.tb_descont as tb_descont, tabcont.tb_descont2 as tb_descont2, " & _
                            "tabcont.tb_titolo as tb_titolo, tabcont.tb_indir as tb_indir,  tabcont.tb_cap as tb_cap, tabcont.tb_citta as tb_citta, " & _
                            "tabcont.tb_prov as tb_prov, tabcont.tb_stato as tb_stato, co_coninterm, anagra_2.an_descr1 as an_descr1_2, " & _
                            "anagra_2.an_descr2 as an_descr2_2, anagra_2.an_indir as an_indir_2, anagra_2.an_cap as an_cap_2, " & _
                            "anagra_2.an_citta as an_citta_2, anagra_2.an_prov as an_prov_2, anagra_2.an_telef as an_telef_2, " & _
                            "anagra_2.an_faxtlx as an_faxtlx_2, anagra_2.an_stato as an_stato_2,  co_congestore, anagra_3.an_descr1 as an_descr1_3, " & _
                            "anagra_3.an_descr2 as an_descr2_3, anagra_3.an_indir as an_indir_3, anagra_3.an_cap as an_cap_3, " & _
                            "anagra_3.an_citta as an_citta_3, anagra_3.an_prov as an_prov_3, anagra_3.an_telef as an_telef_3, " & _
                            "anagra_3.an_faxtlx as an_faxtlx_3, anagra_3.an_stato as an_stato_3, co_notetecn, " & _
                            "co_notegest, co_notecomm, pre_prevnum, pre_prevrev, pre_varid,  pre_descr, pre_note, " & _
                            "pre_desoff, pre_stato, pre_tratt, pre_intest, pre_przrich, pre_przconc, pre_costotot, pre_ricar, " & _
                            "pre_datinipr, pre_datifipr, pre_datappr, pre_datempr, pre_datrices, pre_datannul, pre_codespr, " & _
                            "tabespr.tb_desespr as tb_desespr, pre_datrdocl, pre_datscof,  pre_datpror, pre_datricrdo, " & _
                            "pre_prztot, pre_actcost, pre_remcost, pre_diffcost, pre_totcost, pre_totdiffcost, pre_despfat, " & _
                            "pre_desppag, pre_despcon, pre_riferim, pre_totactcost, pre_totremcost, pre_cost, pre_actfattdef, " & _
                            "pre_actfattacc, pre_remfattdef, pre_remfattacc,  pre_difffattdef, pre_difffattacc, pre_basecostind, " & _
                            "pre_actcostind, pre_basefattdef, pre_basefattacc, pre_costind, " & _
                            nAnno & " As xx_protanno, " & _
                            lNumero & " As xx_protnumero, " & CStrSQL(strSerie) & " As xx_protserie, " & _
                            CDataSQL(strdtDataComp) & " As xx_datacomp " & _
                            " FROM ((((((((((((((tabprog LEFT JOIN commess ON tabprog.codditt = commess.codditt And tabprog.tb_codprog = commess.co_codprog) " & _
                            "LEFT JOIN anagra ON tabprog.codditt = anagra.codditt And tabprog.tb_contocli = anagra.an_conto) " & _
                            "LEFT JOIN prevent ON commess.codditt = prevent.codditt And commess.co_comme = prevent.pre_commeca) " & _
                            "LEFT JOIN anagra AS anagra_1 ON commess.codditt = anagra_1.codditt And commess.co_conto = anagra_1.an_conto)  " & _
                            "LEFT JOIN anagra AS anagra_2 ON commess.codditt = anagra_2.codditt And commess.co_coninterm = anagra_2.an_conto) " & _
                            "LEFT JOIN anagra AS anagra_3 ON commess.codditt = anagra_3.codditt And commess.co_congestore = anagra_3.an_conto) " & _
                            "LEFT JOIN tabtcom ON commess.codditt = tabtcom.codditt And commess.co_codtcom = tabtcom.tb_codtcom) " & _
                            "LEFT JOIN tabtimp ON commess.codditt = tabtimp.codditt And commess.co_codtimp = tabtimp.tb_codtimp)  " & _
                            "LEFT JOIN coqtest ON commess.codditt = coqtest.codditt And commess.co_cqprogr = coqtest.cqp_progr) " & _
                            "LEFT JOIN destdiv ON (commess.codditt = destdiv.codditt) And (commess.co_conto = destdiv.dd_conto) AND (commess.co_coddest = destdiv.dd_coddest)) " & _
                            "LEFT JOIN organig ON commess.codditt = organig.codditt And commess.co_respons = organig.og_progr) " & _
                            "LEFT JOIN tabcont ON organig.codditt = tabcont.codditt And organig.og_codcont = tabcont.tb_codcont)  " & _
                            "LEFT JOIN tabseta ON commess.codditt = tabseta.codditt And commess.co_codseta = tabseta.tb_codseta) " & _
                            "LEFT JOIN tabarea ON commess.codditt = tabarea.codditt And commess.co_codarea = tabarea.tb_codarea) " & _
                            "LEFT JOIN tabespr ON prevent.codditt = tabespr.codditt And prevent.pre_codespr = tabespr.tb_codespr " & _
                            " WHERE tabprog.codditt = " & CStrSQL(strDitta) & " And tb_codprog = " & stredCodprog & " " & strWhere & _
                            " ORDER BY tb_codprog, co_comme, pre_prevnum, pre_prevrev, pre_varid"
            Else
                ' Here organig's og_descont, og_descont2, og_titolo, og_indir, og_cap, og_citta,
                ' og_prov and og_stato take the tabcont names. tabcont is still joined, although
                ' none of its columns is selected.
                strSQL = " SELECT tb_codprog, tb_desprog, tb_desprog2, tb_contocli, anagra.an_descr1 as an_descr1, " & _
                            "anagra.an_descr2 as an_descr2, anagra.an_indir as an_indir, anagra.an_cap as an_cap, " & _
                            "anagra.an_citta as an_citta, anagra.an_prov as an_prov, anagra.an_telef as an_telef, " & _
                            "anagra.an_faxtlx as an_faxtlx, anagra.an_stato as an_stato, tb_dtaper, tb_dtchiu, tb_pnote,  " & _
                            "co_comme, co_conto, anagra_1.an_descr1 as an_descr1_1, anagra_1.an_descr2 as an_descr2_1, " & _
                            "anagra_1.an_indir as an_indir_1, anagra_1.an_cap as an_cap_1, anagra_1.an_citta as an_citta_1, " & _
                            "anagra_1.an_prov as an_prov_1, anagra_1.an_telef as an_telef_1, anagra_1.an_faxtlx as an_faxtlx_1, " & _
                            "anagra_1.an_stato as an_stato_1, co_descr1, co_descr2, co_dtaper, co_dtagg, co_dtchiu,  " & _
                            "co_dtscad, co_note, co_codseta, tabseta.tb_desseta as tb_desseta, co_codarea, tabarea.tb_desarea as tb_desarea, " & _
                            "co_tipork, co_anno, co_serie, co_numord, co_riga, co_stato, co_codtcom, tabtcom.tb_destcom as tb_destcom, " & _
                            "co_codtimp, tabtimp.tb_destimp as tb_destimp, co_coddest, dd_nomdest, dd_inddest,  dd_capdest, dd_locdest, " & _
                            "dd_prodest, dd_telef, dd_faxtlx, co_sede, co_cqprogr, coqtest.cqp_descr as cqp_descr, " & _
                            "co_respons, organig.og_rep as og_rep, organig.og_telef as og_telef, organig.og_fax as og_fax, " & _
                            "organig.og_email as og_email, organig.og_descont as tb_descont, organig.og_descont2 as tb_descont2, " & _
                            "organig.og_titolo as tb_titolo, organig.og_indir as tb_indir,  organig.og_cap as tb_cap, organig.og_citta as tb_citta, " & _
                            "organig.og_prov as tb_prov, organig.og_stato as tb_stato, co_coninterm, anagra_2.an_descr1 as an_descr1_2, " & _
                            "anagra_2.an_descr2 as an_descr2_2, anagra_2.an_indir as an_indir_2, anagra_2.an_cap as an_cap_2, " & _
                            "anagra_2.an_citta as an_citta_2, anagra_2.an_prov as an_prov_2, anagra_2.an_telef as an_telef_2, " & _
                            "anagra_2.an_faxtlx as an_faxtlx_2, anagra_2.an_stato as an_stato_2,  co_congestore, anagra_3.an_descr1 as an_descr1_3, " & _
                            "anagra_3.an_descr2 as an_descr2_3, anagra_3.an_indir as an_indir_3, anagra_3.an_cap as an_cap_3, " & _
                            "anagra_3.an_citta as an_citta_3, anagra_3.an_prov as an_prov_3, anagra_3.an_telef as an_telef_3, " & _
                            "anagra_3.an_faxtlx as an_faxtlx_3, anagra_3.an_stato as an_stato_3, co_notetecn, " & _
                            "co_notegest, co_notecomm, pre_prevnum, pre_prevrev, pre_varid,  pre_descr, pre_note, " & _
                            "pre_desoff, pre_stato, pre_tratt, pre_intest, pre_przrich, pre_przconc, pre_costotot, pre_ricar, " & _
                            "pre_datinipr, pre_datifipr, pre_datappr, pre_datempr, pre_datrices, pre_datannul, pre_codespr, " & _
                            "tabespr.tb_desespr as tb_desespr, pre_datrdocl, pre_datscof,  pre_datpror, pre_datricrdo, " & _
                            "pre_prztot, pre_actcost, pre_remcost, pre_diffcost, pre_totcost, pre_totdiffcost, pre_despfat, " & _
                            "pre_desppag, pre_despcon, pre_riferim, pre_totactcost, pre_totremcost, pre_cost, pre_actfattdef, " & _
                            "pre_actfattacc, pre_remfattdef, pre_remfattacc,  pre_difffattdef, pre_difffattacc, pre_basecostind, " & _
                            "pre_actcostind, pre_basefattdef, pre_basefattacc, pre_costind, " & _
                            nAnno & " As xx_protanno, " & _
                            lNumero & " As xx_protnumero, " & CStrSQL(strSerie) & " As xx_protserie, " & _
                            CDataSQL(strdtDataComp) & " As xx_datacomp " & _
                            " FROM ((((((((((((((tabprog LEFT JOIN commess ON tabprog.codditt = commess.codditt And tabprog.tb_codprog = commess.co_codprog) " & _
                            "LEFT JOIN anagra ON tabprog.codditt = anagra.codditt And tabprog.tb_contocli = anagra.an_conto) " & _
                            "LEFT JOIN prevent ON commess.codditt = prevent.codditt And commess.co_comme = prevent.pre_commeca) " & _
                            "LEFT JOIN anagra AS anagra_1 ON commess.codditt = anagra_1.codditt And commess.co_conto = anagra_1.an_conto)  " & _
                            "LEFT JOIN anagra AS anagra_2 ON commess.codditt = anagra_2.codditt And commess.co_coninterm = anagra_2.an_conto) " & _
                            "LEFT JOIN anagra AS anagra_3 ON commess.codditt = anagra_3.codditt And commess.co_congestore = anagra_3.an_conto) " & _
                            "LEFT JOIN tabtcom ON commess.codditt = tabtcom.codditt And commess.co_codtcom = tabtcom.tb_codtcom) " & _
                            "LEFT JOIN tabtimp ON commess.codditt = tabtimp.codditt And commess.co_codtimp = tabtimp.tb_codtimp)  " & _
                            "LEFT JOIN coqtest ON commess.codditt = coqtest.codditt And commess.co_cqprogr = coqtest.cqp_progr) " & _
                            "LEFT JOIN destdiv ON (commess.codditt = destdiv.codditt) And (commess.co_conto = destdiv.dd_conto) AND (commess.co_coddest = destdiv.dd_coddest)) " & _
                            "LEFT JOIN organig ON commess.codditt = organig.codditt And commess.co_respons = organig.og_progr) " & _
                            "LEFT JOIN tabcont ON organig.codditt = tabcont.codditt And organig.og_codcont = tabcont.tb_codcont)  " & _
                            "LEFT JOIN tabseta ON commess.codditt = tabseta.codditt And commess.co_codseta = tabseta.tb_codseta) " & _
                            "LEFT JOIN tabarea ON commess.codditt = tabarea.codditt And commess.co_codarea = tabarea.tb_codarea) " & _
                            "LEFT JOIN tabespr ON prevent.codditt = tabespr.codditt And prevent.pre_codespr = tabespr.tb_codespr " & _
                            " WHERE tabprog.codditt = " & CStrSQL(strDitta) & " And tb_codprog = " & stredCodprog & " " & strWhere & _
                            " ORDER BY tb_codprog, co_comme, pre_prevnum, pre_prevrev, pre_varid"
            End If

            dttOut = OpenRecordset(strSQL)

            Return True


        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))

        End Try

    End Function
    'Bnpmgcom
    Public Overridable Function GetDataBnpmgcom(ByVal strWhere As String, ByVal strOrder As String, ByVal bGestTabcont As Boolean, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByVal dtDatacomp As Date, ByRef dttOut As DataTable) As Boolean
        ' Lists commess rows with their ttprevent rows and tttasks. Each task comes with the
        ' organig contacts named by tsk_codinca and tsk_coddestin, its article, its supplier
        ' account and its tabruaz description. strWhere is placed right after 'WHERE ' and must be
        ' non-empty. strOrder is appended with no separator, so it must be empty or begin with a
        ' space and ORDER BY. nAnno, lNumero, strSerie and dtDatacomp become constant columns.
        Dim strSQL As String = ""
        Try
            ' bGestTabcont chooses tabcont or organig as the source of the name and address fields
            ' for both task contacts, under the same aliases either way.
            If bGestTabcont Then
                ' ttprevent and the nested tttasks block are both INNER joined. A commess appears
                ' only when it has a ttprevent row and a task that matches it on company,
                ' commessa, prevent number, revision and variant. Tasks pick up their contacts
                ' inside their own parenthesised block before that match.
                strSQL = " SELECT co_comme, co_conto, anagra.an_descr1 as an_descr1, anagra.an_descr2 as an_descr2, " & _
                                "anagra.an_indir as an_indir, anagra.an_cap as an_cap, anagra.an_citta as an_citta, " & _
                                "anagra.an_prov as an_prov, anagra.an_telef as an_telef, anagra.an_faxtlx as an_faxtlx, " & _
                                "anagra.an_stato as an_stato, co_descr1, co_descr2, co_dtaper, co_note, co_codtimp, " & _
                                "tabtimp.tb_destimp as tb_destimp, co_coddest, dd_nomdest,  dd_inddest, dd_capdest, dd_locdest, " & _
                                "dd_prodest, dd_telef, dd_faxtlx, co_sede, co_coninterm, anagra_1.an_descr1 as an_descr1_1, " & _
                                "anagra_1.an_descr2 as an_descr2_1, anagra_1.an_indir as an_indir_1, anagra_1.an_cap as an_cap_1, " & _
                                "anagra_1.an_citta as an_citta_1, anagra_1.an_prov as an_prov_1, anagra_1.an_telef as an_telef_1, " & _
                                "anagra_1.an_faxtlx as an_faxtlx_1,  anagra_1.an_stato as an_stato_1, co_congestore, anagra_2.an_descr1 as an_descr1_2, " & _
                                "anagra_2.an_descr2 as an_descr2_2, anagra_2.an_indir as an_indir_2, anagra_2.an_cap as an_cap_2, " & _
                                "anagra_2.an_citta as an_citta_2, anagra_2.an_prov as an_prov_2, anagra_2.an_telef as an_telef_2, " & _
                                "anagra_2.an_faxtlx as an_faxtlx_2, anagra_2.an_stato as an_stato_2, co_notetecn, " & _
                                "co_notegest, co_notecomm,  pre_prevnum, pre_prevrev, pre_varid, pre_descr, pre_note, " & _
                                "pre_desoff, pre_przrich, pre_przconc, pre_costotot, pre_codespr, tabespr.tb_desespr as tb_desespr, pre_datinipr, " & _
                                "pre_datifipr, pre_datappr, pre_datempr, pre_datrices, pre_datannul, pre_datrdocl, pre_datscof, pre_datpror,  " & _
                                "pre_datricrdo, pre_prztot, pre_actcost, pre_remcost, pre_diffcost, pre_totcost, pre_totdiffcost, pre_despfat, " & _
                                "pre_desppag, pre_despcon, pre_riferim, pre_totactcost, pre_totremcost, pre_cost, pre_actfattdef, " & _
                                "pre_actfattacc, pre_basecostind,  pre_actcostind, pre_costind, tsk_taskid, tsk_codctas, tsk_descr, " & _
                                "tsk_startdate, tsk_finishdate, tsk_actstart, tsk_actfinish, tsk_basestart, tsk_basefinish, tsk_opnome, tsk_deadline, " & _
                                "tsk_basecostun, tsk_baseprzun, tsk_baseprz, tsk_work, tsk_actwork, tsk_basework,  tsk_remwork, tsk_qta, " & _
                                "tsk_actqta, tsk_baseqta, tsk_remqta, tsk_flevas, tsk_cost, tsk_actcost, tsk_basecost, tsk_remcost, tsk_pctworkcomp, " & _
                                "tsk_codforn, anagra_3.an_descr1 as an_descr1_3, tsk_codinca, organig.og_rep as og_rep, organig.og_telef as og_telef, " & _
                                "organig.og_fax as og_fax, organig.og_email as og_email,  tabcont.tb_descont as tb_descont, " & _
                                "tabcont.tb_descont2 as tb_descont_2, tabcont.tb_titolo as tb_titolo, tabcont.tb_indir as tb_indir, " & _
                                "tabcont.tb_cap as tb_cap, tabcont.tb_citta as tb_citta, tabcont.tb_prov as tb_prov, tabcont.tb_stato as tb_stato, " & _
                                "tsk_coddestin, organig_1.og_rep as og_rep_1, organig_1.og_telef as og_telef_1, organig_1.og_fax as og_fax_1, " & _
                                "organig_1.og_email as og_email_1,  tabcont_1.tb_descont as tb_descont_1, tabcont_1.tb_descont2 as tb_descont2_1, " & _
                                "tabcont_1.tb_titolo as tb_titolo_1, tabcont_1.tb_indir as tb_indir_1, tabcont_1.tb_cap as tb_cap_1, " & _
                                "tabcont_1.tb_citta as tb_citta_1, tabcont_1.tb_prov as tb_prov_1, tabcont_1.tb_stato as tb_stato_1, " & _
                                "tsk_relsucc, tsk_success, tsk_codart, artico.ar_descr as ar_descr, tsk_darave, tsk_ump, tsk_umwork, tsk_data1, tsk_data2,  " & _
                                "tsk_data3, tsk_data4, tsk_data5, tsk_note1, tsk_note2, tsk_tipotask, tsk_gestcost, tsk_sulcant, tsk_genrda, " & _
                                "tsk_rdaem, tsk_ricprev, tsk_percpz, tsk_percpr, tsk_impbase, tsk_rilasciato, tsk_codrumod, tabruaz.tb_desruaz as tb_desruaz, " & _
                                "tsk_desstato, tsk_codvcl,  tsk_perqta, tsk_diffwork, tsk_diffqta, tsk_diffcost, tsk_dur, tsk_actdur, tsk_remdur, tsk_basedur, tsk_diffdur, " & _
                                "tsk_pctordcomp, tsk_totactcost, tsk_totremcost, tsk_ordcost, tsk_ordflevas, tsk_ordremcost, tsk_ordcostprg, " & _
                                "tsk_orddiffcost, tsk_totcost,  tsk_totdiffcost, tsk_ordqta, tsk_ordqtaprg, tsk_orddiffqta, tsk_ordremqta, tsk_ordwork, " & _
                                "tsk_ordworkprg, tsk_orddiffwork, tsk_ordremwork, tsk_totqta, tsk_totdiffqta, tsk_totwork, tsk_totdiffwork, " & _
                                nAnno & " As xx_protanno, " & _
                                lNumero & " As xx_protnumero, " & CStrSQL(strSerie) & " As xx_protserie, " & _
                                CDataSQL(dtDatacomp) & " As xx_datacomp " & _
                                " FROM ((((((((commess LEFT JOIN anagra ON commess.codditt = anagra.codditt And commess.co_conto = anagra.an_conto) " & _
                                "LEFT JOIN anagra AS anagra_1 ON commess.codditt = anagra_1.codditt And commess.co_coninterm = anagra_1.an_conto) " & _
                                "LEFT JOIN anagra AS anagra_2 ON commess.codditt = anagra_2.codditt and commess.co_congestore = anagra_2.an_conto) " & _
                                "LEFT JOIN destdiv  ON (commess.codditt = destdiv.codditt) And (commess.co_conto = destdiv.dd_conto) AND (commess.co_coddest = destdiv.dd_coddest)) " & _
                                "INNER JOIN ttprevent ON commess.codditt = ttprevent.codditt And commess.co_comme = ttprevent.pre_commeca) " & _
                                "INNER JOIN ((((tttasks LEFT JOIN (organig LEFT JOIN tabcont ON organig.codditt = tabcont.codditt " & _
                                "And organig.og_codcont = tabcont.tb_codcont)  ON tttasks.codditt = organig.codditt " & _
                                "And tttasks.tsk_codinca = organig.og_progr) LEFT JOIN (organig AS organig_1 LEFT JOIN tabcont AS tabcont_1 " & _
                                "ON organig_1.codditt = tabcont_1.codditt And organig_1.og_codcont = tabcont_1.tb_codcont) " & _
                                "ON tttasks.codditt = organig_1.codditt And tttasks.tsk_coddestin = organig_1.og_progr) " & _
                                "LEFT JOIN artico ON tttasks.codditt = artico.codditt And tttasks.tsk_codart = artico.ar_codart)  " & _
                                "LEFT JOIN anagra AS anagra_3 ON tttasks.codditt = anagra_3.codditt And tttasks.tsk_codforn = anagra_3.an_conto) ON " & _
                                "(ttprevent.codditt = tttasks.codditt) And (ttprevent.pre_varid = tttasks.tsk_varid) AND (ttprevent.pre_prevrev = tttasks.tsk_prevrev) " & _
                                "AND (ttprevent.pre_prevnum = tttasks.tsk_prevnum) AND (ttprevent.pre_commeca = tttasks.tsk_commeca)) " & _
                                " LEFT JOIN tabruaz ON tttasks.tsk_codrumod = tabruaz.tb_codruaz) " & _
                                " LEFT JOIN tabtimp ON commess.codditt = tabtimp.codditt And commess.co_codtimp = tabtimp.tb_codtimp) LEFT JOIN " & _
                                "tabespr ON ttprevent.codditt = tabespr.codditt And ttprevent.pre_codespr = tabespr.tb_codespr WHERE " & strWhere & _
                                strOrder
            Else
                strSQL = " SELECT co_comme, co_conto, anagra.an_descr1 as an_descr1, anagra.an_descr2 as an_descr2, " & _
                                "anagra.an_indir as an_indir, anagra.an_cap as an_cap, anagra.an_citta as an_citta, " & _
                                "anagra.an_prov as an_prov, anagra.an_telef as an_telef, anagra.an_faxtlx as an_faxtlx, " & _
                                "anagra.an_stato as an_stato, co_descr1, co_descr2, co_dtaper, co_note, co_codtimp, " & _
                                "tabtimp.tb_destimp as tb_destimp, co_coddest, dd_nomdest,  dd_inddest, dd_capdest, dd_locdest, " & _
                                "dd_prodest, dd_telef, dd_faxtlx, co_sede, co_coninterm, anagra_1.an_descr1 as an_descr1_1, " & _
                                "anagra_1.an_descr2 as an_descr2_1, anagra_1.an_indir as an_indir_1, anagra_1.an_cap as an_cap_1, " & _
                                "anagra_1.an_citta as an_citta_1, anagra_1.an_prov as an_prov_1, anagra_1.an_telef as an_telef_1, " & _
                                "anagra_1.an_faxtlx as an_faxtlx_1,  anagra_1.an_stato as an_stato_1, co_congestore, anagra_2.an_descr1 as an_descr1_2, " & _
                                "anagra_2.an_descr2 as an_descr2_2, anagra_2.an_indir as an_indir_2, anagra_2.an_cap as an_cap_2, " & _
                                "anagra_2.an_citta as an_citta_2, anagra_2.an_prov as an_prov_2, anagra_2.an_telef as an_telef_2, " & _
                                "anagra_2.an_faxtlx as an_faxtlx_2, anagra_2.an_stato as an_stato_2, co_notetecn, " & _
                                "co_notegest, co_notecomm,  pre_prevnum, pre_prevrev, pre_varid, pre_descr, pre_note, " & _
                                "pre_desoff, pre_przrich, pre_przconc, pre_costotot, pre_codespr, tabespr.tb_desespr as tb_desespr, pre_datinipr, " & _
                                "pre_datifipr, pre_datappr, pre_datempr, pre_datrices, pre_datannul, pre_datrdocl, pre_datscof, pre_datpror,  " & _
                                "pre_datricrdo, pre_prztot, pre_actcost, pre_remcost, pre_diffcost, pre_totcost, pre_totdiffcost, pre_despfat, " & _
                                "pre_desppag, pre_despcon, pre_riferim, pre_totactcost, pre_totremcost, pre_cost, pre_actfattdef, " & _
                                "pre_actfattacc, pre_basecostind,  pre_actcostind, pre_costind, tsk_taskid, tsk_codctas, tsk_descr, " & _
                                "tsk_startdate, tsk_finishdate, tsk_actstart, tsk_actfinish, tsk_basestart, tsk_basefinish, tsk_opnome, tsk_deadline, " & _
                                "tsk_basecostun, tsk_baseprzun, tsk_baseprz, tsk_work, tsk_actwork, tsk_basework,  tsk_remwork, tsk_qta, " & _
                                "tsk_actqta, tsk_baseqta, tsk_remqta, tsk_flevas, tsk_cost, tsk_actcost, tsk_basecost, tsk_remcost, tsk_pctworkcomp, " & _
                                "tsk_codforn, anagra_3.an_descr1 as an_descr1_3, tsk_codinca, organig.og_rep as og_rep, organig.og_telef as og_telef, " & _
                                "organig.og_fax as og_fax, organig.og_email as og_email,  organig.og_descont as tb_descont, " & _
                                "organig.og_descont2 as tb_descont_2, organig.og_titolo as tb_titolo, organig.og_indir as tb_indir, " & _
                                "organig.og_cap as tb_cap, organig.og_citta as tb_citta, organig.og_prov as tb_prov, organig.og_stato as tb_stato, " & _
                                "tsk_coddestin, organig_1.og_rep as og_rep_1, organig_1.og_telef as og_telef_1, organig_1.og_fax as og_fax_1, " & _
                                "organig_1.og_email as og_email_1,  organig_1.og_descont as tb_descont_1, organig_1.og_descont2 as tb_descont2_1, " & _
                                "organig_1.og_titolo as tb_titolo_1, organig_1.og_indir as tb_indir_1, organig_1.og_cap as tb_cap_1, " & _
                                "organig_1.og_citta as tb_citta_1, organig_1.og_prov as tb_prov_1, organig_1.og_stato as tb_stato_1, " & _
                                "tsk_relsucc, tsk_success, tsk_codart, artico.ar_descr as ar_descr, tsk_darave, tsk_ump, tsk_umwork, tsk_data1, tsk_data2,  " & _
                                "tsk_data3, tsk_data4, tsk_data5, tsk_note1, tsk_note2, tsk_tipotask, tsk_gestcost, tsk_sulcant, tsk_genrda, " & _
                                "tsk_rdaem, tsk_ricprev, tsk_percpz, tsk_percpr, tsk_impbase, tsk_rilasciato, tsk_codrumod, tabruaz.tb_desruaz as tb_desruaz, " & _
                                "tsk_desstato, tsk_codvcl,  tsk_perqta, tsk_diffwork, tsk_diffqta, tsk_diffcost, tsk_dur, tsk_actdur, tsk_remdur, tsk_basedur, tsk_diffdur, " & _
                                "tsk_pctordcomp, tsk_totactcost, tsk_totremcost, tsk_ordcost, tsk_ordflevas, tsk_ordremcost, tsk_ordcostprg, " & _
                                "tsk_orddiffcost, tsk_totcost,  tsk_totdiffcost, tsk_ordqta, tsk_ordqtaprg, tsk_orddiffqta, tsk_ordremqta, tsk_ordwork, " & _
                                "tsk_ordworkprg, tsk_orddiffwork, tsk_ordremwork, tsk_totqta, tsk_totdiffqta, tsk_totwork, tsk_totdiffwork, " & _
                                nAnno & " As xx_protanno, " & _
                                lNumero & " As xx_protnumero, " & CStrSQL(strSerie) & " As xx_protserie, " & _
                                CDataSQL(dtDatacomp) & " As xx_datacomp " & _
                                " FROM ((((((((commess LEFT JOIN anagra ON commess.codditt = anagra.codditt And commess.co_conto = anagra.an_conto) " & _
                                "LEFT JOIN anagra AS anagra_1 ON commess.codditt = anagra_1.codditt And commess.co_coninterm = anagra_1.an_conto) " & _
                                "LEFT JOIN anagra AS anagra_2 ON commess.codditt = anagra_2.codditt and commess.co_congestore = anagra_2.an_conto) " & _
                                "LEFT JOIN destdiv  ON (commess.codditt = destdiv.codditt) And (commess.co_conto = destdiv.dd_conto) AND (commess.co_coddest = destdiv.dd_coddest)) " & _
                                "INNER JOIN ttprevent ON commess.codditt = ttprevent.codditt And commess.co_comme = ttprevent.pre_commeca) " & _
                                "INNER JOIN ((((tttasks LEFT JOIN (organig LEFT JOIN tabcont ON organig.codditt = tabcont.codditt " & _
                                "And organig.og_codcont = tabcont.tb_codcont)  ON tttasks.codditt = organig.codditt " & _
                                "And tttasks.tsk_codinca = organig.og_progr) LEFT JOIN (organig AS organig_1 LEFT JOIN tabcont AS tabcont_1 " & _
                                "ON organig_1.codditt = tabcont_1.codditt And organig_1.og_codcont = tabcont_1.tb_codcont) " & _
                                "ON tttasks.codditt = organig_1.codditt And tttasks.tsk_coddestin = organig_1.og_progr) " & _
                                "LEFT JOIN artico ON tttasks.codditt = artico.codditt And tttasks.tsk_codart = artico.ar_codart)  " & _
                                "LEFT JOIN anagra AS anagra_3 ON tttasks.codditt = anagra_3.codditt And tttasks.tsk_codforn = anagra_3.an_conto) ON " & _
                                "(ttprevent.codditt = tttasks.codditt) And (ttprevent.pre_varid = tttasks.tsk_varid) AND (ttprevent.pre_prevrev = tttasks.tsk_prevrev) " & _
                                "AND (ttprevent.pre_prevnum = tttasks.tsk_prevnum) AND (ttprevent.pre_commeca = tttasks.tsk_commeca)) " & _
                                " LEFT JOIN tabruaz ON tttasks.tsk_codrumod = tabruaz.tb_codruaz) " & _
                                " LEFT JOIN tabtimp ON commess.codditt = tabtimp.codditt And commess.co_codtimp = tabtimp.tb_codtimp) LEFT JOIN " & _
                                "tabespr ON ttprevent.codditt = tabespr.codditt And ttprevent.pre_codespr = tabespr.tb_codespr WHERE " & strWhere & _
                                strOrder
            End If
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    'bnpmdota
    Public Overridable Function GetDataBnpmdota(ByVal strWhere As String, ByVal bGestTabcont As Boolean, ByRef dttOut As DataTable) As Boolean
        ' Lists task documents from TTDOCUMTAS with their task, commess, ttprevent, accounts and
        ' up to nine contacts, plus twenty name/value pairs from TTCAMPISPW. strWhere must be
        ' non-empty and is the only filter. There is no ORDER BY, so rows come back in whatever
        ' order the database returns.
        Dim strSQL As String = ""
        Try
            ' As in the other project listings, bGestTabcont takes the contact name and address
            ' fields from tabcont or from organig under the same aliases. organig_8 contributes
            ' only fax, email and the two name fields.
            If bGestTabcont Then
                ' TTDOCUMTAS is INNER joined to TTTASKS on company, commessa and task id.
                ' TTCAMPISPW is LEFT joined on those keys plus doc_progr, so documents without
                ' extra fields still appear with NULL pairs. organig_2 to organig_4 resolve
                ' doc_coddest1 to doc_coddest3, and organig_5 to organig_8 resolve doc_codcc1 to
                ' doc_codcc4. Only pairs 1 to 20 are read, while RiempiTTCampispw can fill up to
                ' 30.
                strSQL = " SELECT co_comme, co_conto, anagra.an_descr1 as an_descr1, anagra.an_descr2 as an_descr2, " & _
                                    "anagra.an_indir as an_indir, anagra.an_cap as an_cap, anagra.an_citta as an_citta, " & _
                                    "anagra.an_prov as an_prov, anagra.an_telef as an_telef, anagra.an_faxtlx as an_faxtlx, " & _
                                    "anagra.an_stato as an_stato, co_descr1, co_descr2, co_dtaper, co_note, co_codtimp, " & _
                                    "tabtimp.tb_destimp as tb_destimp, co_coddest, dd_nomdest, dd_inddest, dd_capdest, dd_locdest, " & _
                                    "dd_prodest, dd_telef, dd_faxtlx, co_sede, co_coninterm, anagra_1.an_descr1 as an_descr1_1, " & _
                                    "anagra_1.an_descr2 as an_descr2_1, anagra_1.an_indir as an_indir_1, anagra_1.an_cap as an_cap_1, " & _
                                    "anagra_1.an_citta as an_citta_1, anagra_1.an_prov as an_prov_1, anagra_1.an_telef as an_telef_1, " & _
                                    "anagra_1.an_faxtlx as an_faxtlx_1, anagra_1.an_stato as an_stato_1, co_congestore, anagra_2.an_descr1 as an_descr1_2, " & _
                                    "anagra_2.an_descr2 as an_descr2_2, anagra_2.an_indir as an_indir_2, anagra_2.an_cap as an_cap_2, " & _
                                    "anagra_2.an_citta as an_citta_2, anagra_2.an_prov as an_prov_2, anagra_2.an_telef as an_telef_2, " & _
                                    "anagra_2.an_faxtlx as an_faxtlx_2, anagra_2.an_stato as an_stato_2, co_notetecn, " & _
                                    "co_notegest, co_notecomm, tsk_taskid, tsk_descr, tsk_startdate, tsk_finishdate, " & _
                                    "tsk_actstart, tsk_actfinish, tsk_basestart, tsk_basefinish, tsk_opnome, tsk_deadline, tsk_basecostun, " & _
                                    "tsk_baseprzun, tsk_baseprz, tsk_basecost, tsk_codinca, organig.og_rep as og_rep,  organig.og_telef as og_telef, " & _
                                    "organig.og_fax as og_fax, organig.og_email as og_email, tabcont.tb_descont as tb_descont, " & _
                                    "tabcont.tb_descont2 as tb_descont2, tabcont.tb_titolo as tb_titolo, tabcont.tb_indir as tb_indir, " & _
                                    "tabcont.tb_cap as tb_cap, tabcont.tb_citta as tb_citta, tabcont.tb_prov as tb_prov, tabcont.tb_stato as tb_stato, tsk_coddestin, " & _
                                    "organig_1.og_rep as og_rep_1, organig_1.og_telef as og_telef_1, organig_1.og_fax as og_fax_1, " & _
                                    "organig_1.og_email as og_email_1, tabcont_1.tb_descont as tb_descont_1, tabcont_1.tb_descont2 as tb_descont2_1, " & _
                                    "tabcont_1.tb_titolo as tb_titolo_1, tabcont_1.tb_indir as tb_indir_1, tabcont_1.tb_cap as tb_cap_1, " & _
                                    "tabcont_1.tb_citta as tb_citta_1, tabcont_1.tb_prov as tb_prov_1, tabcont_1.tb_stato as tb_stato_1, " & _
                                    "tsk_data1, tsk_data2, tsk_data3, tsk_data4, tsk_data5, " & _
                                    "tsk_note1, tsk_note2, tsk_desstato, pre_prevnum, pre_prevrev, pre_varid, pre_descr, " & _
                                    "pre_note, pre_desoff, pre_przrich, pre_przconc, pre_codespr, tabespr.tb_desespr as tb_desespr, pre_datinipr, " & _
                                    "pre_datifipr, pre_datappr, pre_datempr, pre_datrices, pre_datannul, pre_datrdocl, pre_datscof, pre_datpror, " & _
                                    "pre_datricrdo, pre_actcost, pre_remcost, pre_diffcost, pre_totcost, pre_totdiffcost, pre_despfat, " & _
                                    "pre_desppag, pre_despcon, pre_riferim, doc_progr, doc_datacomp, doc_opnome, doc_oggetto, doc_rifcli, " & _
                                    "doc_protoca, doc_protocn, doc_protanno, doc_allegati, doc_coddest1, doc_coddest2, doc_coddest3, " & _
                                    "doc_codcc1, doc_codcc2, doc_codcc3, doc_codcc4, doc_usaem1, doc_usaem2, doc_usaem3, doc_usacc1, " & _
                                    "doc_usacc2, doc_usacc3, doc_usacc4, organig_2.og_rep as og_rep_2, organig_2.og_telef as og_telef_2, organig_2.og_fax as og_fax_2, " & _
                                    "organig_2.og_email as og_email_2, tabcont_2.tb_descont as tb_descont_2, tabcont_2.tb_descont2 as tb_descont2_2, " & _
                                    "tabcont_2.tb_titolo as tb_titolo_2, tabcont_2.tb_indir as tb_indir_2, tabcont_2.tb_cap as tb_cap_2, " & _
                                    "tabcont_2.tb_citta as tb_citta_2, tabcont_2.tb_prov as tb_prov_2, tabcont_2.tb_stato as tb_stato_2, " & _
                                    "organig_3.og_rep as og_rep_3, organig_3.og_telef as og_telef_3, organig_3.og_fax as og_fax_3, " & _
                                    "organig_3.og_email as og_email_3, tabcont_3.tb_descont as tb_descont_3, tabcont_3.tb_descont2 as tb_descont2_3, " & _
                                    "tabcont_3.tb_titolo as tb_titolo_3, tabcont_3.tb_indir as tb_indir_3, tabcont_3.tb_cap as tb_cap_3, " & _
                                    "tabcont_3.tb_citta as tb_citta_3, tabcont_3.tb_prov as tb_prov_3, tabcont_3.tb_stato as tb_stato_3, " & _
                                    "organig_4.og_rep as og_rep_4, organig_4.og_telef as og_telef_4, organig_4.og_fax as og_fax_4, " & _
                                    "organig_4.og_email as og_email_4, tabcont_4.tb_descont as tb_descont_4, tabcont_4.tb_descont2 as tb_descont2_4, " & _
                                    "tabcont_4.tb_titolo as tb_titolo_4, tabcont_4.tb_indir as tb_indir_4, tabcont_4.tb_cap as tb_cap_4, " & _
                                    "tabcont_4.tb_citta as tb_citta_4, tabcont_4.tb_prov as tb_prov_4, tabcont_4.tb_stato as tb_stato_4, " & _
                                    "organig_5.og_rep as og_rep_5, organig_5.og_telef as og_telef_5, organig_5.og_fax as og_fax_5, " & _
                                    "organig_5.og_email as og_email_5, tabcont_5.tb_descont as tb_descont_5, tabcont_5.tb_descont2 as tb_descont2_5, " & _
                                    "tabcont_5.tb_titolo as tb_titolo_5, tabcont_5.tb_indir as tb_indir_5, tabcont_5.tb_cap as tb_cap_5, " & _
                                    "tabcont_5.tb_citta as tb_citta_5, tabcont_5.tb_prov as tb_prov_5, tabcont_5.tb_stato as tb_stato_5, " & _
                                    "organig_6.og_rep as og_rep_6, organig_6.og_telef as og_telef_6, organig_6.og_fax as og_fax_6, " & _
                                    "organig_6.og_email as og_email_6, tabcont_6.tb_descont as tb_descont_6, tabcont_6.tb_descont2 as tb_descont2_6, " & _
                                    "tabcont_6.tb_titolo as tb_titolo_6, tabcont_6.tb_indir as tb_indir_6, tabcont_6.tb_cap as tb_cap_6, " & _
                                    "tabcont_6.tb_citta as tb_citta_6, tabcont_6.tb_prov as tb_prov_6, tabcont_6.tb_stato as tb_stato_6, " & _
                                    "organig_7.og_rep as og_rep_7, organig_7.og_telef as og_telef_7, organig_7.og_fax as og_fax_7, " & _
                                    "organig_7.og_email as og_email_7, tabcont_7.tb_descont as tb_descont_7, tabcont_7.tb_descont2 as tb_descont2_7, " & _
                                    "tabcont_7.tb_titolo as tb_titolo_7, tabcont_7.tb_indir as tb_indir_7, tabcont_7.tb_cap as tb_cap_7, " & _
                                    "tabcont_7.tb_citta as tb_citta_7, tabcont_7.tb_prov as tb_prov_7, tabcont_7.tb_stato as tb_stato_7, " & _
                                    "organig_8.og_fax as og_fax_8, organig_8.og_email as og_email_8, tabcont_8.tb_descont as tb_descont_8, " & _
                                    "tabcont_8.tb_descont2 as tb_descont2_8, " & _
                                    "tdo_nomecsp1 , tdo_valorecsp1, tdo_nomecsp2, tdo_valorecsp2, tdo_nomecsp3, tdo_valorecsp3, " & _
                                    "tdo_nomecsp4, tdo_valorecsp4, tdo_nomecsp5, tdo_valorecsp5, tdo_nomecsp6, tdo_valorecsp6, " & _
                                    "tdo_nomecsp7, tdo_valorecsp7, tdo_nomecsp8, tdo_valorecsp8, tdo_nomecsp9, tdo_valorecsp9, " & _
                                    "tdo_nomecsp10, tdo_valorecsp10, " & _
                                    "tdo_nomecsp11, tdo_valorecsp11, tdo_nomecsp12, tdo_valorecsp12, tdo_nomecsp13, tdo_valorecsp13, " & _
                                    "tdo_nomecsp14, tdo_valorecsp14, tdo_nomecsp15, tdo_valorecsp15, tdo_nomecsp16, tdo_valorecsp16, " & _
                                    "tdo_nomecsp17, tdo_valorecsp17, tdo_nomecsp18, tdo_valorecsp18, tdo_nomecsp19, tdo_valorecsp19, " & _
                                    "tdo_nomecsp20, tdo_valorecsp20 " & _
                                    "FROM (((((((((((commess INNER JOIN ((((((((((((((((TTTASKS INNER JOIN TTDOCUMTAS ON " & _
                                    "(TTTASKS.codditt = TTDOCUMTAS.codditt) And (TTTASKS.tsk_commeca = TTDOCUMTAS.doc_commeca) " & _
                                    "AND (TTTASKS.tsk_taskid = TTDOCUMTAS.doc_taskid)) LEFT JOIN TTCAMPISPW ON (TTDOCUMTAS.codditt = TTCAMPISPW.codditt) " & _
                                    "And (TTDOCUMTAS.doc_commeca = TTCAMPISPW.tdo_commeca) AND (TTDOCUMTAS.doc_taskid = TTCAMPISPW.tdo_taskid) AND " & _
                                    "(TTDOCUMTAS.doc_progr = TTCAMPISPW.tdo_progr)) LEFT JOIN organig AS organig_2 ON TTDOCUMTAS.codditt = organig_2.codditt And " & _
                                    "TTDOCUMTAS.doc_coddest1 = organig_2.og_progr) LEFT JOIN tabcont AS tabcont_2 ON organig_2.codditt = tabcont_2.codditt And " & _
                                    "organig_2.og_codcont = tabcont_2.tb_codcont) LEFT JOIN organig AS organig_3 ON TTDOCUMTAS.codditt = organig_3.codditt And " & _
                                    "TTDOCUMTAS.doc_coddest2 = organig_3.og_progr) LEFT JOIN tabcont AS tabcont_3 ON organig_3.codditt = tabcont_3.codditt And " & _
                                    "organig_3.og_codcont = tabcont_3.tb_codcont) LEFT JOIN organig AS organig_4 ON TTDOCUMTAS.codditt = organig_4.codditt And " & _
                                    "TTDOCUMTAS.doc_coddest3 = organig_4.og_progr) LEFT JOIN tabcont AS tabcont_4 ON organig_4.codditt = tabcont_4.codditt And " & _
                                    "organig_4.og_codcont = tabcont_4.tb_codcont) LEFT JOIN organig AS organig_5 ON TTDOCUMTAS.codditt = organig_5.codditt And " & _
                                    "TTDOCUMTAS.doc_codcc1 = organig_5.og_progr) LEFT JOIN tabcont AS tabcont_5 ON organig_5.codditt = tabcont_5.codditt And " & _
                                    "organig_5.og_codcont = tabcont_5.tb_codcont) LEFT JOIN organig AS organig_6 ON TTDOCUMTAS.codditt = organig_6.codditt And " & _
                                    "TTDOCUMTAS.doc_codcc2 = organig_6.og_progr) LEFT JOIN tabcont AS tabcont_6 ON organig_6.codditt = tabcont_6.codditt And " & _
                                    "organig_6.og_codcont = tabcont_6.tb_codcont) LEFT JOIN organig AS organig_7 ON TTDOCUMTAS.codditt = organig_7.codditt And " & _
                                    "TTDOCUMTAS.doc_codcc3 = organig_7.og_progr) LEFT JOIN tabcont AS tabcont_7 ON organig_7.codditt = tabcont_7.codditt And " & _
                                    "organig_7.og_codcont = tabcont_7.tb_codcont) LEFT JOIN organig AS organig_8 ON TTDOCUMTAS.codditt = organig_8.codditt And " & _
                                    "TTDOCUMTAS.doc_codcc4 = organig_8.og_progr) LEFT JOIN tabcont AS tabcont_8 ON organig_8.codditt = tabcont_8.codditt And " & _
                                    "organig_8.og_codcont = tabcont_8.tb_codcont) ON commess.codditt = TTTASKS.codditt And commess.co_comme = TTTASKS.tsk_commeca) " & _
                                    "INNER JOIN TTPREVENT ON (TTTASKS.codditt = TTPREVENT.codditt) And (TTTASKS.tsk_commeca = TTPREVENT.pre_commeca) AND " & _
                                    "(TTTASKS.tsk_prevnum = TTPREVENT.pre_prevnum) AND (TTTASKS.tsk_prevrev = TTPREVENT.pre_prevrev) AND " & _
                                    "(TTTASKS.tsk_varid = TTPREVENT.pre_varid)) LEFT JOIN anagra ON commess.codditt = anagra.codditt And " & _
                                    "commess.co_conto = anagra.an_conto) LEFT JOIN anagra AS anagra_1 ON commess.codditt = anagra_1.codditt And " & _
                                    "commess.co_coninterm = anagra_1.an_conto) LEFT JOIN anagra AS anagra_2 ON " & _
                                    "commess.codditt = anagra_2.codditt And commess.co_congestore = anagra_2.an_conto) LEFT JOIN destdiv ON (commess.codditt = destdiv.codditt) And " & _
                                    "(commess.co_coddest = destdiv.dd_coddest) AND (commess.co_conto = destdiv.dd_conto)) LEFT JOIN organig ON TTTASKS.codditt = organig.codditt And TTTASKS.tsk_codinca = organig.og_progr) LEFT JOIN " & _
                                    "tabcont ON organig.codditt = tabcont.codditt And organig.og_codcont = tabcont.tb_codcont) LEFT JOIN organig AS organig_1 ON " & _
                                    "TTTASKS.codditt = organig_1.codditt And TTTASKS.tsk_coddestin = organig_1.og_progr) LEFT JOIN tabcont AS tabcont_1 ON organig_1.codditt = tabcont_1.codditt " & _
                                    "And organig_1.og_codcont = tabcont_1.tb_codcont) LEFT JOIN tabtimp ON commess.codditt = tabtimp.codditt And commess.co_codtimp = tabtimp.tb_codtimp) " & _
                                    "LEFT JOIN tabespr ON ttprevent.codditt = tabespr.codditt And ttprevent.pre_codespr = tabespr.tb_codespr WHERE " & strWhere
            Else
                strSQL = " SELECT co_comme, co_conto, anagra.an_descr1 as an_descr1, anagra.an_descr2 as an_descr2, " & _
                                    "anagra.an_indir as an_indir, anagra.an_cap as an_cap, anagra.an_citta as an_citta, " & _
                                    "anagra.an_prov as an_prov, anagra.an_telef as an_telef, anagra.an_faxtlx as an_faxtlx, " & _
                                    "anagra.an_stato as an_stato, co_descr1, co_descr2, co_dtaper, co_note, co_codtimp, " & _
                                    "tabtimp.tb_destimp as tb_destimp, co_coddest, dd_nomdest, dd_inddest, dd_capdest, dd_locdest, " & _
                                    "dd_prodest, dd_telef, dd_faxtlx, co_sede, co_coninterm, anagra_1.an_descr1 as an_descr1_1, " & _
                                    "anagra_1.an_descr2 as an_descr2_1, anagra_1.an_indir as an_indir_1, anagra_1.an_cap as an_cap_1, " & _
                                    "anagra_1.an_citta as an_citta_1, anagra_1.an_prov as an_prov_1, anagra_1.an_telef as an_telef_1, " & _
                                    "anagra_1.an_faxtlx as an_faxtlx_1, anagra_1.an_stato as an_stato_1, co_congestore, anagra_2.an_descr1 as an_descr1_2, " & _
                                    "anagra_2.an_descr2 as an_descr2_2, anagra_2.an_indir as an_indir_2, anagra_2.an_cap as an_cap_2, " & _
                                    "anagra_2.an_citta as an_citta_2, anagra_2.an_prov as an_prov_2, anagra_2.an_telef as an_telef_2, " & _
                                    "anagra_2.an_faxtlx as an_faxtlx_2, anagra_2.an_stato as an_stato_2, co_notetecn, " & _
                                    "co_notegest, co_notecomm, tsk_taskid, tsk_descr, tsk_startdate, tsk_finishdate, " & _
                                    "tsk_actstart, tsk_actfinish, tsk_basestart, tsk_basefinish, tsk_opnome, tsk_deadline, tsk_basecostun, " & _
                                    "tsk_baseprzun, tsk_baseprz, tsk_basecost, tsk_codinca, organig.og_rep as og_rep,  organig.og_telef as og_telef, " & _
                                    "organig.og_fax as og_fax, organig.og_email as og_email, organig.og_descont as tb_descont, " & _
                                    "organig.og_descont2 as tb_descont2, organig.og_titolo as tb_titolo, organig.og_indir as tb_indir, " & _
                                    "organig.og_cap as tb_cap, organig.og_citta as tb_citta, organig.og_prov as tb_prov, organig.og_stato as tb_stato, tsk_coddestin, " & _
                                    "organig_1.og_rep as og_rep_1, organig_1.og_telef as og_telef_1, organig_1.og_fax as og_fax_1, " & _
                                    "organig_1.og_email as og_email_1, organig_1.og_descont as tb_descont_1, organig_1.og_descont2 as tb_descont2_1, " & _
                                    "organig_1.og_titolo as tb_titolo_1, organig_1.og_indir as tb_indir_1, organig_1.og_cap as tb_cap_1, " & _
                                    "organig_1.og_citta as tb_citta_1, organig_1.og_prov as tb_prov_1, organig_1.og_stato as tb_stato_1, " & _
                                    "tsk_data1, tsk_data2, tsk_data3, tsk_data4, tsk_data5, " & _
                                    "tsk_note1, tsk_note2, tsk_desstato, pre_prevnum, pre_prevrev, pre_varid, pre_descr, " & _
                                    "pre_note, pre_desoff, pre_przrich, pre_przconc, pre_codespr, tabespr.tb_desespr as tb_desespr, pre_datinipr, " & _
                                    "pre_datifipr, pre_datappr, pre_datempr, pre_datrices, pre_datannul, pre_datrdocl, pre_datscof, pre_datpror, " & _
                                    "pre_datricrdo, pre_actcost, pre_remcost, pre_diffcost, pre_totcost, pre_totdiffcost, pre_despfat, " & _
                                    "pre_desppag, pre_despcon, pre_riferim, doc_progr, doc_datacomp, doc_opnome, doc_oggetto, doc_rifcli, " & _
                                    "doc_protoca, doc_protocn, doc_protanno, doc_allegati, doc_coddest1, doc_coddest2, doc_coddest3, " & _
                                    "doc_codcc1, doc_codcc2, doc_codcc3, doc_codcc4, doc_usaem1, doc_usaem2, doc_usaem3, doc_usacc1, " & _
                                    "doc_usacc2, doc_usacc3, doc_usacc4, organig_2.og_rep as og_rep_2, organig_2.og_telef as og_telef_2, organig_2.og_fax as og_fax_2, " & _
                                    "organig_2.og_email as og_email_2, organig_2.og_descont as tb_descont_2, organig_2.og_descont2 as tb_descont2_2, " & _
                                    "organig_2.og_titolo as tb_titolo_2, organig_2.og_indir as tb_indir_2, organig_2.og_cap as tb_cap_2, " & _
                                    "organig_2.og_citta as tb_citta_2, organig_2.og_prov as tb_prov_2, organig_2.og_stato as tb_stato_2, " & _
                                    "organig_3.og_rep as og_rep_3, organig_3.og_telef as og_telef_3, organig_3.og_fax as og_fax_3, " & _
                                    "organig_3.og_email as og_email_3, organig_3.og_descont as tb_descont_3, organig_3.og_descont2 as tb_descont2_3, " & _
                                    "organig_3.og_titolo as tb_titolo_3, organig_3.og_indir as tb_indir_3, organig_3.og_cap as tb_cap_3, " & _
                                    "organig_3.og_citta as tb_citta_3, organig_3.og_prov as tb_prov_3, organig_3.og_stato as tb_stato_3, " & _
                                    "organig_4.og_rep as og_rep_4, organig_4.og_telef as og_telef_4, organig_4.og_fax as og_fax_4, " & _
                                    "organig_4.og_email as og_email_4, organig_4.og_descont as tb_descont_4, organig_4.og_descont2 as tb_descont2_4, " & _
                                    "organig_4.og_titolo as tb_titolo_4, organig_4.og_indir as tb_indir_4, organig_4.og_cap as tb_cap_4, " & _
                                    "organig_4.og_citta as tb_citta_4, organig_4.og_prov as tb_prov_4, organig_4.og_stato as tb_stato_4, " & _
                                    "organig_5.og_rep as og_rep_5, organig_5.og_telef as og_telef_5, organig_5.og_fax as og_fax_5, " & _
                                    "organig_5.og_email as og_email_5, organig_5.og_descont as tb_descont_5, organig_5.og_descont2 as tb_descont2_5, " & _
                                    "organig_5.og_titolo as tb_titolo_5, organig_5.og_indir as tb_indir_5, organig_5.og_cap as tb_cap_5, " & _
                                    "organig_5.og_citta as tb_citta_5, organig_5.og_prov as tb_prov_5, organig_5.og_stato as tb_stato_5, " & _
                                    "organig_6.og_rep as og_rep_6, organig_6.og_telef as og_telef_6, organig_6.og_fax as og_fax_6, " & _
                                    "organig_6.og_email as og_email_6, organig_6.og_descont as tb_descont_6, organig_6.og_descont2 as tb_descont2_6, " & _
                                    "organig_6.og_titolo as tb_titolo_6, organig_6.og_indir as tb_indir_6, organig_6.og_cap as tb_cap_6, " & _
                                    "organig_6.og_citta as tb_citta_6, organig_6.og_prov as tb_prov_6, organig_6.og_stato as tb_stato_6, " & _
                                    "organig_7.og_rep as og_rep_7, organig_7.og_telef as og_telef_7, organig_7.og_fax as og_fax_7, " & _
                                    "organig_7.og_email as og_email_7, organig_7.og_descont as tb_descont_7, organig_7.og_descont2 as tb_descont2_7, " & _
                                    "organig_7.og_titolo as tb_titolo_7, organig_7.og_indir as tb_indir_7, organig_7.og_cap as tb_cap_7, " & _
                                    "organig_7.og_citta as tb_citta_7, organig_7.og_prov as tb_prov_7, organig_7.og_stato as tb_stato_7, " & _
                                    "organig_8.og_fax as og_fax_8, organig_8.og_email as og_email_8, organig_8.og_descont as tb_descont_8, " & _
                                    "organig_8.og_descont2 as tb_descont2_8, " & _
                                    "tdo_nomecsp1 , tdo_valorecsp1, tdo_nomecsp2, tdo_valorecsp2, tdo_nomecsp3, tdo_valorecsp3, " & _
                                    "tdo_nomecsp4, tdo_valorecsp4, tdo_nomecsp5, tdo_valorecsp5, tdo_nomecsp6, tdo_valorecsp6, " & _
                                    "tdo_nomecsp7, tdo_valorecsp7, tdo_nomecsp8, tdo_valorecsp8, tdo_nomecsp9, tdo_valorecsp9, " & _
                                    "tdo_nomecsp10, tdo_valorecsp10, " & _
                                    "tdo_nomecsp11, tdo_valorecsp11, tdo_nomecsp12, tdo_valorecsp12, tdo_nomecsp13, tdo_valorecsp13, " & _
                                    "tdo_nomecsp14, tdo_valorecsp14, tdo_nomecsp15, tdo_valorecsp15, tdo_nomecsp16, tdo_valorecsp16, " & _
                                    "tdo_nomecsp17, tdo_valorecsp17, tdo_nomecsp18, tdo_valorecsp18, tdo_nomecsp19, tdo_valorecsp19, " & _
                                    "tdo_nomecsp20, tdo_valorecsp20 " & _
                                    "FROM (((((((((((commess INNER JOIN ((((((((((((((((TTTASKS INNER JOIN TTDOCUMTAS ON " & _
                                    "(TTTASKS.codditt = TTDOCUMTAS.codditt) And (TTTASKS.tsk_commeca = TTDOCUMTAS.doc_commeca) " & _
                                    "AND (TTTASKS.tsk_taskid = TTDOCUMTAS.doc_taskid)) LEFT JOIN TTCAMPISPW ON (TTDOCUMTAS.codditt = TTCAMPISPW.codditt) " & _
                                    "And (TTDOCUMTAS.doc_commeca = TTCAMPISPW.tdo_commeca) AND (TTDOCUMTAS.doc_taskid = TTCAMPISPW.tdo_taskid) AND " & _
                                    "(TTDOCUMTAS.doc_progr = TTCAMPISPW.tdo_progr)) LEFT JOIN organig AS organig_2 ON TTDOCUMTAS.codditt = organig_2.codditt And " & _
                                    "TTDOCUMTAS.doc_coddest1 = organig_2.og_progr) LEFT JOIN tabcont AS tabcont_2 ON organig_2.codditt = tabcont_2.codditt And " & _
                                    "organig_2.og_codcont = tabcont_2.tb_codcont) LEFT JOIN organig AS organig_3 ON TTDOCUMTAS.codditt = organig_3.codditt And " & _
                                    "TTDOCUMTAS.doc_coddest2 = organig_3.og_progr) LEFT JOIN tabcont AS tabcont_3 ON organig_3.codditt = tabcont_3.codditt And " & _
                                    "organig_3.og_codcont = tabcont_3.tb_codcont) LEFT JOIN organig AS organig_4 ON TTDOCUMTAS.codditt = organig_4.codditt And " & _
                                    "TTDOCUMTAS.doc_coddest3 = organig_4.og_progr) LEFT JOIN tabcont AS tabcont_4 ON organig_4.codditt = tabcont_4.codditt And " & _
                                    "organig_4.og_codcont = tabcont_4.tb_codcont) LEFT JOIN organig AS organig_5 ON TTDOCUMTAS.codditt = organig_5.codditt And " & _
                                    "TTDOCUMTAS.doc_codcc1 = organig_5.og_progr) LEFT JOIN tabcont AS tabcont_5 ON organig_5.codditt = tabcont_5.codditt And " & _
                                    "organig_5.og_codcont = tabcont_5.tb_codcont) LEFT JOIN organig AS organig_6 ON TTDOCUMTAS.codditt = organig_6.codditt And " & _
                                    "TTDOCUMTAS.doc_codcc2 = organig_6.og_progr) LEFT JOIN tabcont AS tabcont_6 ON organig_6.codditt = tabcont_6.codditt And " & _
                                    "organig_6.og_codcont = tabcont_6.tb_codcont) LEFT JOIN organig AS organig_7 ON TTDOCUMTAS.codditt = organig_7.codditt And " & _
                                    "TTDOCUMTAS.doc_codcc3 = organig_7.og_progr) LEFT JOIN tabcont AS tabcont_7 ON organig_7.codditt = tabcont_7.codditt And " & _
                                    "organig_7.og_codcont = tabcont_7.tb_codcont) LEFT JOIN organig AS organig_8 ON TTDOCUMTAS.codditt = organig_8.codditt And " & _
                                    "TTDOCUMTAS.doc_codcc4 = organig_8.og_progr) LEFT JOIN tabcont AS tabcont_8 ON organig_8.codditt = tabcont_8.codditt And " & _
                                    "organig_8.og_codcont = tabcont_8.tb_codcont) ON commess.codditt = TTTASKS.codditt And commess.co_comme = TTTASKS.tsk_commeca) " & _
                                    "INNER JOIN TTPREVENT ON (TTTASKS.codditt = TTPREVENT.codditt) And (TTTASKS.tsk_commeca = TTPREVENT.pre_commeca) AND " & _
                                    "(TTTASKS.tsk_prevnum = TTPREVENT.pre_prevnum) AND (TTTASKS.tsk_prevrev = TTPREVENT.pre_prevrev) AND " & _
                                    "(TTTASKS.tsk_varid = TTPREVENT.pre_varid)) LEFT JOIN anagra ON commess.codditt = anagra.codditt And " & _
                                    "commess.co_conto = anagra.an_conto) LEFT JOIN anagra AS anagra_1 ON commess.codditt = anagra_1.codditt And " & _
                                    "commess.co_coninterm = anagra_1.an_conto) LEFT JOIN anagra AS anagra_2 ON " & _
                                    "commess.codditt = anagra_2.codditt And commess.co_congestore = anagra_2.an_conto) LEFT JOIN destdiv ON (commess.codditt = destdiv.codditt) And " & _
                                    "(commess.co_coddest = destdiv.dd_coddest) AND (commess.co_conto = destdiv.dd_conto)) LEFT JOIN organig ON TTTASKS.codditt = organig.codditt And TTTASKS.tsk_codinca = organig.og_progr) LEFT JOIN " & _
                                    "tabcont ON organig.codditt = tabcont.codditt And organig.og_codcont = tabcont.tb_codcont) LEFT JOIN organig AS organig_1 ON " & _
                                    "TTTASKS.codditt = organig_1.codditt And TTTASKS.tsk_coddestin = organig_1.og_progr) LEFT JOIN tabcont AS tabcont_1 ON organig_1.codditt = tabcont_1.codditt " & _
                                    "And organig_1.og_codcont = tabcont_1.tb_codcont) LEFT JOIN tabtimp ON commess.codditt = tabtimp.codditt And commess.co_codtimp = tabtimp.tb_codtimp) " & _
                                    "LEFT JOIN tabespr ON ttprevent.codditt = tabespr.codditt And ttprevent.pre_codespr = tabespr.tb_codespr WHERE " & strWhere
            End If

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Copies the extra fields of task lTask from ttvaltask (instid lIITTvaltask) into a single
    ''' ttcampispw row keyed by lIITTcampispw, company, lProgr, lComm and lTask, as name/value
    ''' pairs. The first field creates the row with an INSERT, and each later field fills its slot
    ''' with an UPDATE, up to 30 slots. bCampi tells the caller whether any field existed.
    ''' </summary>
    Public Overridable Function RiempiTTCampispw(ByVal strDitta As String, ByVal lIITTvaltask As Integer, ByVal lComm As Integer, ByVal lTask As Integer, ByVal lProgr As Integer, ByVal lIITTcampispw As Integer, ByRef bCampi As Boolean) As Boolean
        Dim strSQL As String = ""
        Dim dttRst As New DataTable
        Dim i As Integer

        Dim nCols As Integer

        Try
            strSQL = " SELECT *  FROM ttvaltask" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                            " And instid = " & lIITTvaltask & _
                            " And alv_taskid = " & lTask & _
                        " ORDER BY alv_ncampo"
            ' ORDER BY alv_ncampo fixes which slot each field lands in. The field with the lowest
            ' alv_ncampo goes to slot 1, the next to slot 2, and so on, whatever gaps the
            ' numbering has.
            dttRst = OpenRecordset(strSQL)

            If dttRst.Rows.Count <> 0 Then
                bCampi = True
                ' The value written for a field depends on alv_tipcamp: 7 takes alv_valdouble, 8
                ' alv_valdata, 10 alv_valtext, and any other alv_desval, each passed through
                ' CStrSQL. IIf is a function, so all four columns are read for every row whatever
                ' the type, which SELECT * provides. This INSERT fills slot 1 and sets every other
                ' name and value column to Null.
                strSQL = "INSERT INTO ttcampispw (instid, codditt, tdo_progr, tdo_commeca, tdo_taskid, tdo_nomecsp1, tdo_valorecsp1, " & _
                            "tdo_nomecsp2, tdo_valorecsp2, tdo_nomecsp3, tdo_valorecsp3, tdo_nomecsp4, tdo_valorecsp4 ," & _
                            "tdo_nomecsp5, tdo_valorecsp5, tdo_nomecsp6, tdo_valorecsp6, tdo_nomecsp7, tdo_valorecsp7 ," & _
                            "tdo_nomecsp8, tdo_valorecsp8, tdo_nomecsp9, tdo_valorecsp9, tdo_nomecsp10, tdo_valorecsp10 ," & _
                            "tdo_nomecsp11, tdo_valorecsp11, tdo_nomecsp12, tdo_valorecsp12, tdo_nomecsp13, tdo_valorecsp13 ," & _
                            "tdo_nomecsp14, tdo_valorecsp14, tdo_nomecsp15, tdo_valorecsp15, tdo_nomecsp16, tdo_valorecsp16 ," & _
                            "tdo_nomecsp17, tdo_valorecsp17, tdo_nomecsp18, tdo_valorecsp18, tdo_nomecsp19, tdo_valorecsp19 ," & _
                            "tdo_nomecsp20, tdo_valorecsp20, tdo_nomecsp21, tdo_valorecsp21, tdo_nomecsp22, tdo_valorecsp22 ," & _
                            "tdo_nomecsp23, tdo_valorecsp23, tdo_nomecsp24, tdo_valorecsp24, tdo_nomecsp25, tdo_valorecsp25 ," & _
                            "tdo_nomecsp26, tdo_valorecsp26, tdo_nomecsp27, tdo_valorecsp27, tdo_nomecsp28, tdo_valorecsp28 ," & _
                            "tdo_nomecsp29, tdo_valorecsp29, tdo_nomecsp30, tdo_valorecsp30) VALUES (" & _
                        lIITTcampispw & ", " & _
                        CStrSQL(strDitta) & ", " & _
                        lProgr & ", " & _
                        lComm & ", " & _
                        lTask & ", " & _
                        CStrSQL(dttRst.Rows(0).Item("alv_descamp")) & ", " & _
                        CStrSQL(IIf(NTSCInt(dttRst.Rows(0).Item("alv_tipcamp")) = 7, dttRst.Rows(0).Item("alv_valdouble"), _
                                    IIf(NTSCInt(dttRst.Rows(0).Item("alv_tipcamp")) = 8, dttRst.Rows(0).Item("alv_valdata"), _
                                    IIf(NTSCInt(dttRst.Rows(0).Item("alv_tipcamp")) = 10, dttRst.Rows(0).Item("alv_valtext"), _
                                        dttRst.Rows(0).Item("alv_desval"))))) & _
                                    ", Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null , Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null , Null, Null)"
                Execute(strSQL)
                ' nCols is the current row's slot number. It is 1 for row 0 and is raised before
                ' each use, so row i goes to slot i + 1.
                nCols = 1
                For i = 1 To dttRst.Rows.Count - 1
                    nCols = nCols + 1
                    ' Rows beyond the thirtieth find no slot and are skipped without error.
                    ' Example: 32 fields fill slots 1 to 30, while rows 30 and 31 reach nCols 31
                    ' and 32 and are ignored.
                    If nCols <= 30 Then


                        ' The column names are built from nCols, for example tdo_nomecsp7 and
                        ' tdo_valorecsp7 for the seventh field. The WHERE repeats all five key
                        ' values of the inserted row, so only that row changes.
                        strSQL = "UPDATE ttcampispw SET tdo_nomecsp" & NTSCStr(nCols) & "= " & CStrSQL(dttRst.Rows(i).Item("alv_descamp")) & ", " & _
                                     "tdo_valorecsp" & NTSCStr(nCols) & "= " & CStrSQL(IIf(NTSCInt(dttRst.Rows(i).Item("alv_tipcamp")) = 7, dttRst.Rows(i).Item("alv_valdouble"), _
                                    IIf(NTSCInt(dttRst.Rows(i).Item("alv_tipcamp")) = 8, dttRst.Rows(i).Item("alv_valdata"), _
                                    IIf(NTSCInt(dttRst.Rows(i).Item("alv_tipcamp")) = 10, dttRst.Rows(i).Item("alv_valtext"), dttRst.Rows(i).Item("alv_desval"))))) & _
                                        " WHERE instid = " & lIITTcampispw & " And codditt = " & CStrSQL(strDitta) & " And tdo_progr = " & lProgr & " And tdo_commeca = " & lComm & " And tdo_taskid = " & lTask
                        Execute(strSQL)
                    Else

                    End If
                Next
            Else
                'Faccio intendere non ci siano campi supplementari
                bCampi = False
            End If

            ' True is returned whether or not fields were found. bCampi carries the answer, and
            ' with no ttvaltask rows nothing is inserted.
            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    'bnpaboll
    Public Overridable Function GetDataBnpaboll(ByVal strDitta As String, ByVal strSQL As String, ByVal strSelectEx As String, ByRef dttOut As DataTable) As Boolean
        Dim nPos As Integer = 0
        Try

            If strSelectEx.Trim <> "" Then
                strSQL = "SELECT " & strSelectEx & ", " & strSQL.Substring(7)
            End If
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns an_usaem of account lConto or, when no anagra row has that number, le_usaem of the
    ''' lead whose le_codlead is lConto. A single space comes back when neither exists. Unlike the
    ''' other methods, it returns the value itself rather than a Boolean.
    ''' </summary>
    Public Overridable Function GetTipoSend(ByVal strDitta As String, ByVal lConto As Integer) As String
        Dim strSQL As String = ""
        Dim rsTipoSend As New DataTable
        ' The default, and the not-found result, is a single space, not an empty string.
        Dim strTipoSend As String = " "
        Try

            strSQL = "SELECT an_usaem FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto = " & lConto.ToString
            rsTipoSend = OpenRecordset(strSQL)

            If rsTipoSend.Rows.Count > 0 Then
                ' An account match ends the search, so a lead with the same number is never
                ' consulted.
                strTipoSend = NTSCStr(rsTipoSend.Rows(0).Item("an_usaem"))
            Else
                '<<20118>> 22/08/2014
                strSQL = "SELECT le_usaem FROM leads WHERE codditt = " & CStrSQL(strDitta) & " AND le_codlead = " & lConto.ToString
                rsTipoSend = OpenRecordset(strSQL)
                If rsTipoSend.Rows.Count > 0 Then
                    strTipoSend = NTSCStr(rsTipoSend.Rows(0).Item("le_usaem"))
                Else
                    strTipoSend = " "
                End If
            End If

            Return strTipoSend

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            ' Finally clears the table on both the normal and the exception path. The return value
            ' was already copied into strTipoSend, so clearing does not change it.
            rsTipoSend.Clear()
        End Try
    End Function


    ''' <summary>
    ''' Finds og_email of the organig row for operator strUser whose og_conto and og_codlead are
    ''' both 0, and returns it in strOut. strOut is emptied first, so no match gives an empty string
    ''' while True is still returned. When several rows qualify, the first one returned is used.
    ''' </summary>
    Public Overridable Function GetEmailOperatFromUser(ByVal strDitta As String, ByVal strUser As String, ByRef strOut As String) As Boolean
        Dim strSQL As String = ""
        Dim rsDati As New DataTable

        Try
            strOut = ""
            strSQL = "SELECT og_email " & _
                " FROM organig " & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                " AND og_coperat = " & CStrSQL(strUser) & _
                " AND og_conto = 0 AND og_codlead = 0"
            rsDati = OpenRecordset(strSQL)
            If rsDati.Rows.Count > 0 Then
                strOut = NTSCStr(rsDati.Rows(0).Item("og_email"))
            End If
            ' The table is cleared here and again in Finally. The second clear is the one that
            ' also runs on the exception path.
            rsDati.Clear()
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            rsDati.Clear()
        End Try
    End Function

    '22/05/2017 - richiesta 20132
    Public Overridable Function GetOrganigFromCliente(ByVal strDitta As String, ByVal lConto As Integer, ByVal strRuolo As String, ByRef dttOut As DataTable) As Boolean

        ' Returns every organig column for the contacts of account lConto in company strDitta that
        ' carry role strRuolo. An account with no contact holding that role gives an empty table.
        Dim strSQL As String = ""
        Try

            strSQL = "SELECT organig.* " & _
                " FROM organig " & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                " AND og_conto = " & lConto & _
                " AND og_codruaz = " & CStrSQL(strRuolo)
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

End Class
