' Reads and rewrites agent commission rows in provvig, working against document headers in
' testmag, instalments in scaden and agents in tabcage. Every operation builds SQL text from its
' arguments and runs it through OpenRecordset or Execute. The methods fall into groups: some
' select candidate documents (EsistonoDocumenti, SelezionaDocumenti, SelezionaOrdini),
' AggiornaStato clears earlier results, ApriStrutturaProvvig returns empty provvig-shaped tables,
' and AggiornaInserisciProvvigione writes new and changed rows plus the testmag flag in one
' transaction. Several entry points are overload chains: the shorter forms fill in defaults and
' forward to the longest form. Many forms first offer the call to CheckInvokeCustomFunction and
' return its result when it handles the call. The same filters recur throughout: a document-type
' IN list built from Boolean flags, an agent range skipped at 0 to 9999, a date range skipped at
' the IntSetDate bounds, and an optional tm_tipobf.
Imports System.Math
Imports System.Data.Common
Imports System.Reflection

Imports SytaVan.CLN__STD


''' <summary>
''' Declares no fields of its own; its methods rely on inherited or imported helpers such as
''' OpenRecordset, Execute, CStrSQL, CDataSQL, the transaction calls, CustomClass and oApp. Every
''' method is Overridable, and the longer overloads also consult the custom-function hook before
''' running their own SQL.
''' </summary>
Public Class CLDPRGNPV
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns two empty tables shaped like provvig: TOP 0 brings back the column schema with no
    ''' rows. The INSERT table has every provvig column, which matches the full column list that
    ''' AggiornaInserisciProvvigione writes. The UPDATE table has only the key columns used in that
    ''' method's WHERE clause and the values it rewrites. The method returns True on success; a
    ''' failing query goes to the Catch instead.
    ''' </summary>
    Public Overridable Function ApriStrutturaProvvig(ByRef dttProvvigINSERT As DataTable, ByRef dttProvvigUPDATE As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TOP 0 * FROM provvig"

            dttProvvigINSERT = OpenRecordset(strSQL)

            ' AggiornaInserisciProvvigione reads these columns by name from the UPDATE table's
            ' rows. Dropping a key field or an updated value from this list would make that method
            ' fail on the missing column.
            strSQL = "SELECT TOP 0 codditt, pv_codage, pv_tipdoc, pv_anno, pv_serie, pv_numdoc, pv_numrat, " & _
            "pv_origine, pv_datscad, pv_totfatt, pv_impopv, pv_provv, pv_vtotfatt, pv_totomag, pv_flag, pv_segno FROM provvig"

            dttProvvigUPDATE = OpenRecordset(strSQL)

            Return True

        Catch Err As Exception
            ' strSQL holds whichever of the two statements was being prepared, so the error built
            ' by GestError names the failing query together with this object and oApp.InfoError.
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Looks up one commission row by its full key: company, agent, document type, year, series,
    ''' number, instalment and origin. It reports whether the row exists, and its pv_impvpag value,
    ''' through the ByRef outputs. Only the first returned row is read. The return value is True
    ''' whenever the query runs, so the existence answer lives in bEsisteProvvig, not in the Boolean
    ''' result.
    ''' </summary>
    Public Overridable Function ApriProvvig(ByVal strDittaCorrente As String, _
                                        ByVal nCodcage As Integer, _
                                        ByVal strTipdoc As String, _
                                        ByVal nAnno As Integer, _
                                        ByVal strSerie As String, _
                                        ByVal lNumdoc As Integer, _
                                        ByVal nNumrat As Integer, _
                                        ByVal strOrigine As String, _
                                        ByRef bEsisteProvvig As Boolean, ByRef dImpvpag As Decimal) As Boolean

        Dim strSQL As String = ""
        Dim dttProvvig As New DataTable

        Try
            ' The outputs are reset before the query. A missing row therefore leaves False and
            ' zero, not whatever values the caller passed in.
            bEsisteProvvig = False
            dImpvpag = 0

            strSQL = "SELECT pv_impvpag FROM provvig" & ControlChars.CrLf
            strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDittaCorrente)
            strSQL = strSQL & " AND pv_codage = " & CStr(nCodcage)
            strSQL = strSQL & " AND pv_tipdoc = " & CStrSQL(strTipdoc)
            strSQL = strSQL & " AND pv_anno = " & CStr(nAnno)
            strSQL = strSQL & " AND pv_serie = " & CStrSQL(strSerie)
            strSQL = strSQL & " AND pv_numdoc = " & lNumdoc
            strSQL = strSQL & " AND pv_numrat = " & nNumrat
            strSQL = strSQL & " AND pv_origine = " & CStrSQL(strOrigine)


            dttProvvig = OpenRecordset(strSQL)

            ' A Nothing table and an empty table both mean that no row was found, and either case
            ' leaves the reset defaults in place.
            If (Not dttProvvig Is Nothing) Then
                If (dttProvvig.Rows.Count <> 0) Then
                    bEsisteProvvig = True
                    dImpvpag = NTSCDec(dttProvvig.Rows(0).Item("pv_impvpag"))
                End If
            End If

            ' The lookup table is local, so it is emptied and released before returning.
            dttProvvig.Clear()
            dttProvvig = Nothing
            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Sets pv_origine to 'Z' on certain commission rows: rows of origin 'T' with a nonzero
    ''' pv_impvpag, whose agent has tb_tippro 'I' in tabcage, that have one of the chosen document
    ''' types and no longer have a matching scaden instalment. The testmag header is joined in for
    ''' the tm_tipobf filter and the document-total exclusion. nRec receives the value that Execute
    ''' returns for the UPDATE.
    ''' </summary>
    Public Overridable Function AggiornaStatoIncassatoNew(ByVal strDittaCorrente As String, _
                                            ByVal strDatdocini As String, _
                                            ByVal strDatdocfin As String, _
                                            ByVal nAgenteini As Integer, _
                                            ByVal nAgentefin As Integer, _
                                            ByVal bTipoDocumentoA As Boolean, _
                                            ByVal bTipoDocumentoD As Boolean, _
                                            ByVal bTipoDocumentoE As Boolean, _
                                            ByVal bTipoDocumentoN As Boolean, _
                                            ByVal bTipoDocumentoC As Boolean, _
                                            ByVal bTipoDocumentoF As Boolean, _
                                            ByVal bTipoDocumentoS As Boolean, _
                                            ByVal bTipoDocumentoP As Boolean, _
                                            ByVal bTipoDocumentoB As Boolean, _
                                            ByVal bTipoDocumentoN1 As Boolean, _
                                            ByVal bCancellaProvvigioni As Boolean, _
                                            ByVal nTipoBF As Integer, ByRef nRec As Integer) As Boolean

        Dim strSQL As String = ""
        Dim strTipoDocumento As String = ""

        Try


            ' Builds the quoted IN list in a fixed order, with the N1 code placed after N. For
            ' example, with only A and F set the text becomes 'A','F', followed by a trailing
            ' comma.
            If bTipoDocumentoA = True Then strTipoDocumento = strTipoDocumento & "'A',"
            If bTipoDocumentoD = True Then strTipoDocumento = strTipoDocumento & "'D',"
            If bTipoDocumentoE = True Then strTipoDocumento = strTipoDocumento & "'E',"
            If bTipoDocumentoN = True Then strTipoDocumento = strTipoDocumento & "'N',"
            If bTipoDocumentoN1 = True Then strTipoDocumento = strTipoDocumento & "'£',"
            If bTipoDocumentoC = True Then strTipoDocumento = strTipoDocumento & "'C',"
            If bTipoDocumentoF = True Then strTipoDocumento = strTipoDocumento & "'F',"
            If bTipoDocumentoS = True Then strTipoDocumento = strTipoDocumento & "'S',"
            If bTipoDocumentoP = True Then strTipoDocumento = strTipoDocumento & "'P',"
            If bTipoDocumentoB = True Then strTipoDocumento = strTipoDocumento & "'B',"

            ' Drops the trailing comma, so 'A','F', becomes 'A','F'. At least one type flag must
            ' be set. With none, the string is empty, Mid is asked for length -1 and throws, and
            ' the Catch rethrows that as an NTSException.
            strTipoDocumento = Mid(strTipoDocumento, 1, strTipoDocumento.Length - 1)

            ' The LEFT JOIN to scaden plus the sc_conto IS NULL test keeps only commission rows
            ' whose instalment no longer exists. The instalment is matched on account, partita
            ' year, letter, number and instalment number. The INNER JOINs to testmag and tabcage
            ' drop rows that have no document header or no agent record.
            strSQL = "UPDATE provvig SET pv_origine = 'Z' " & _
                     " FROM provvig INNER JOIN testmag ON provvig.codditt = testmag.codditt AND provvig.pv_anno = testmag.tm_anno " & _
                     "AND provvig.pv_tipdoc = testmag.tm_tipork AND provvig.pv_serie = testmag.tm_serie AND provvig.pv_numdoc = testmag.tm_numdoc " & _
                     "INNER JOIN tabcage ON provvig.codditt = tabcage.codditt and provvig.pv_codage = tabcage.tb_codcage " & _
                     " LEFT JOIN scaden ON provvig.codditt = scaden.codditt AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_annpart = scaden.sc_annpar " & _
                     "AND provvig.pv_alfpart = scaden.sc_alfpar AND provvig.pv_numpart = scaden.sc_numpar AND provvig.pv_numrat = scaden.sc_numrata " & _
                      "WHERE provvig.codditt = " & CStrSQL(strDittaCorrente) & _
            " AND UPPER(pv_origine) = 'T' AND UPPER(tabcage.tb_tippro) = 'I' AND pv_tipdoc IN (" & strTipoDocumento & ")" & _
                     " AND pv_impvpag <> 0 " & _
                     " AND scaden.sc_conto is null "

            ' The date filter is added only when either bound differs from its IntSetDate default.
            ' When both bounds are at the defaults no BETWEEN is emitted, so rows with a null
            ' pv_datdoc are also affected; BETWEEN would have excluded them.
            If NTSCDate(strDatdocini) <> NTSCDate(IntSetDate("01/01/1900")) Or NTSCDate(strDatdocfin) <> NTSCDate(IntSetDate("31/12/2099")) Then
                strSQL = strSQL & " AND pv_datdoc BETWEEN " & CDataSQL(NTSCDate(strDatdocini)) & " AND " & CDataSQL(strDatdocfin)
            End If

            ' 0 and 9999 together count as the open agent range, and the BETWEEN is skipped only
            ' for that exact pair. For example, 0..9999 adds nothing, while 0..50 adds pv_codage
            ' BETWEEN 0 AND 50.
            If nAgenteini <> 0 Or nAgentefin <> 9999 Then
                strSQL = strSQL & " AND pv_codage BETWEEN " & CStr(nAgenteini) & " AND " & CStr(nAgentefin)
            End If

            ' An nTipoBF of 0 means no tm_tipobf filter; any other value must equal tm_tipobf
            ' exactly.
            If nTipoBF <> 0 Then strSQL = strSQL & " AND tm_tipobf = " & nTipoBF

            ' Leaves out headers that have a nonzero tm_numpar, type N and a zero tm_totdoc all at
            ' once. The NOT covers the whole conjunction, so a type N document with a nonzero
            ' total is still updated.
            strSQL = strSQL & " AND not(tm_numpar <> 0 AND tm_tipork = 'N' AND tm_totdoc = 0)"

            nRec = Execute(strSQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Shortest form. It forwards with the N1 flag False, bRielabora True, bProvvig2 False and an
    ''' empty strWhere. The full method therefore resets the testmag flags and may delete rows of
    ''' both 'M' and 'T' origin. The hook is consulted only in the target overload.
    ''' </summary>
    Public Overridable Function AggiornaStato(ByVal strDittaCorrente As String, _
                                          ByVal strDatdocini As String, _
                                          ByVal strDatdocfin As String, _
                                          ByVal nAgenteini As Integer, _
                                          ByVal nAgentefin As Integer, _
                                          ByVal bTipoDocumentoA As Boolean, _
                                          ByVal bTipoDocumentoD As Boolean, _
                                          ByVal bTipoDocumentoE As Boolean, _
                                          ByVal bTipoDocumentoN As Boolean, _
                                          ByVal bTipoDocumentoC As Boolean, _
                                          ByVal bTipoDocumentoF As Boolean, _
                                          ByVal bTipoDocumentoS As Boolean, _
                                          ByVal bTipoDocumentoP As Boolean, _
                                          ByVal bTipoDocumentoB As Boolean, _
                                          ByVal bCancellaProvvigioni As Boolean, _
                                          ByVal nTipoBF As Integer) As Boolean
        Try

            Return AggiornaStato(strDittaCorrente, strDatdocini, strDatdocfin, _
                                 nAgenteini, nAgentefin, _
                                 bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, _
                                 bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, False, bCancellaProvvigioni, nTipoBF, True, False, "")

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Offers the call to the custom hook first. When the hook does not handle it, this form
    ''' forwards to the full form with bRielabora True, bProvvig2 False and no extra WHERE. There is
    ''' no Try here, so an exception from the hook is not passed through GestError at this level.
    ''' </summary>
    Public Overridable Function AggiornaStato(ByVal strDittaCorrente As String, _
                                              ByVal strDatdocini As String, _
                                              ByVal strDatdocfin As String, _
                                              ByVal nAgenteini As Integer, _
                                              ByVal nAgentefin As Integer, _
                                              ByVal bTipoDocumentoA As Boolean, _
                                              ByVal bTipoDocumentoD As Boolean, _
                                              ByVal bTipoDocumentoE As Boolean, _
                                              ByVal bTipoDocumentoN As Boolean, _
                                              ByVal bTipoDocumentoC As Boolean, _
                                              ByVal bTipoDocumentoF As Boolean, _
                                              ByVal bTipoDocumentoS As Boolean, _
                                              ByVal bTipoDocumentoP As Boolean, _
                                              ByVal bTipoDocumentoB As Boolean, _
                                              ByVal bTipoDocumentoN1 As Boolean, _
                                              ByVal bCancellaProvvigioni As Boolean, _
                                              ByVal nTipoBF As Integer) As Boolean

        ' The ArrayList mirrors the parameter order, so a custom implementation reads the
        ' arguments by position; the hook also receives this overload's MethodInfo.
        Dim oParams As New ArrayList(New Object() {strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, False, bCancellaProvvigioni, nTipoBF})
        Dim oRet As Object = Nothing

        ' When the hook reports that it handled the call, its oRet is converted to Boolean and
        ' returned, and none of the standard logic runs.
        If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), oParams, oRet) Then
            Return CBool(oRet)
        End If

        Return AggiornaStato(strDittaCorrente, strDatdocini, strDatdocfin, _
                             nAgenteini, nAgentefin, _
                             bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, _
                             bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bCancellaProvvigioni, nTipoBF, True, False, "")

    End Function

    ''' <summary>
    ''' Forwards the same way as the 17-argument form: the hook is tried first, then the full form
    ''' runs with bRielabora True, bProvvig2 False and an empty strWhere.
    ''' </summary>
    Public Overridable Function AggiornaStato(ByVal strDittaCorrente As String, _
                                              ByVal strDatdocini As String, _
                                              ByVal strDatdocfin As String, _
                                              ByVal nAgenteini As Integer, _
                                              ByVal nAgentefin As Integer, _
                                              ByVal bTipoDocumentoA As Boolean, _
                                              ByVal bTipoDocumentoD As Boolean, _
                                              ByVal bTipoDocumentoE As Boolean, _
                                              ByVal bTipoDocumentoN As Boolean, _
                                              ByVal bTipoDocumentoC As Boolean, _
                                              ByVal bTipoDocumentoF As Boolean, _
                                              ByVal bTipoDocumentoS As Boolean, _
                                              ByVal bTipoDocumentoP As Boolean, _
                                              ByVal bTipoDocumentoB As Boolean, _
                                              ByVal bTipoDocumentoN1 As Boolean, _
                                              ByVal bCancellaProvvigioni As Boolean, _
                                              ByVal nTipoBF As Integer, _
                                              ByVal bAggTestmag As Boolean) As Boolean

        Dim oParams As New ArrayList(New Object() {strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bCancellaProvvigioni, nTipoBF, nTipoBF})
        Dim oRet As Object = Nothing

        If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), oParams, oRet) Then
            Return CBool(oRet)
        End If

        Return AggiornaStato(strDittaCorrente, strDatdocini, strDatdocfin, _
                             nAgenteini, nAgentefin, _
                             bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, _
                             bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bCancellaProvvigioni, nTipoBF, True, False, "")

    End Function
    ''' <summary>
    ''' Lets the caller choose bRielabora and bProvvig2 while leaving strWhere empty. The hook is
    ''' tried first, then the full form runs. Errors, including any raised by the hook, are wrapped
    ''' by this form's Catch.
    ''' </summary>
    Public Overridable Function AggiornaStato(ByVal strDittaCorrente As String, _
                                              ByVal strDatdocini As String, _
                                              ByVal strDatdocfin As String, _
                                              ByVal nAgenteini As Integer, _
                                              ByVal nAgentefin As Integer, _
                                              ByVal bTipoDocumentoA As Boolean, _
                                              ByVal bTipoDocumentoD As Boolean, _
                                              ByVal bTipoDocumentoE As Boolean, _
                                              ByVal bTipoDocumentoN As Boolean, _
                                              ByVal bTipoDocumentoC As Boolean, _
                                              ByVal bTipoDocumentoF As Boolean, _
                                              ByVal bTipoDocumentoS As Boolean, _
                                              ByVal bTipoDocumentoP As Boolean, _
                                              ByVal bTipoDocumentoB As Boolean, _
                                              ByVal bTipoDocumentoN1 As Boolean, _
                                              ByVal bCancellaProvvigioni As Boolean, _
                                              ByVal nTipoBF As Integer, _
                                              ByVal bRielabora As Boolean, _
                                              ByVal bProvvig2 As Boolean) As Boolean

        Try
            Dim oParams As New ArrayList(New Object() {strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bCancellaProvvigioni, nTipoBF, nTipoBF, bRielabora, bProvvig2})
            Dim oRet As Object = Nothing

            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), oParams, oRet) Then
                Return CBool(oRet)
            End If

            Return AggiornaStato(strDittaCorrente, strDatdocini, strDatdocfin, _
                             nAgenteini, nAgentefin, _
                             bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, _
                                 bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bCancellaProvvigioni, nTipoBF, bRielabora, bProvvig2, "")

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Clears earlier commission results for the selected documents using two statements. First,
    ''' testmag headers with tm_flprov 'S' are set back to 'N'; this runs when bRielabora is set, or
    ''' when bProvvig2 is set, in which case an extra mismatch test is added. Second, provvig rows
    ''' joined to their testmag header are deleted. The delete keeps paid 'T' rows and, unless
    ''' bCancellaProvvigioni is set, every row of the agents listed by ElencoAgenti.
    ''' </summary>
    Public Overridable Function AggiornaStato(ByVal strDittaCorrente As String, _
                                          ByVal strDatdocini As String, _
                                          ByVal strDatdocfin As String, _
                                          ByVal nAgenteini As Integer, _
                                          ByVal nAgentefin As Integer, _
                                          ByVal bTipoDocumentoA As Boolean, _
                                          ByVal bTipoDocumentoD As Boolean, _
                                          ByVal bTipoDocumentoE As Boolean, _
                                          ByVal bTipoDocumentoN As Boolean, _
                                          ByVal bTipoDocumentoC As Boolean, _
                                          ByVal bTipoDocumentoF As Boolean, _
                                          ByVal bTipoDocumentoS As Boolean, _
                                          ByVal bTipoDocumentoP As Boolean, _
                                          ByVal bTipoDocumentoB As Boolean, _
                                          ByVal bTipoDocumentoN1 As Boolean, _
                                          ByVal bCancellaProvvigioni As Boolean, _
                                          ByVal nTipoBF As Integer, _
                                          ByVal bRielabora As Boolean, _
                                          ByVal bProvvig2 As Boolean, _
                                          ByVal strWhere As String) As Boolean

        Dim strSQL As String = ""
        Dim strTipoDocumento As String = ""
        Dim strCodageCount As String = ""
        Dim dttTabcage As New DataTable
        Dim nRet As Boolean = False

        ' The origins whose rows the DELETE may remove. This is narrowed to 'T' alone when
        ' bProvvig2 is set without bRielabora.
        Dim strTipoProvvTrattati As String = "'M', 'T'"

        Dim nCount As Integer = 0

        Try
            ' The hook receives all 20 arguments, including strWhere, before any SQL is built.
            Dim oParams As New ArrayList(New Object() {strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bCancellaProvvigioni, nTipoBF, bRielabora, bProvvig2, strWhere})
            Dim oRet As Object = Nothing
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), oParams, oRet) Then
                Return CBool(oRet)
            End If

            ' Uses the same fixed-order IN list and trailing-comma trim as
            ' AggiornaStatoIncassatoNew, so at least one flag must be set here too.
            If bTipoDocumentoA = True Then strTipoDocumento = strTipoDocumento & "'A',"
            If bTipoDocumentoD = True Then strTipoDocumento = strTipoDocumento & "'D',"
            If bTipoDocumentoE = True Then strTipoDocumento = strTipoDocumento & "'E',"
            If bTipoDocumentoN = True Then strTipoDocumento = strTipoDocumento & "'N',"
            If bTipoDocumentoN1 = True Then strTipoDocumento = strTipoDocumento & "'£',"
            If bTipoDocumentoC = True Then strTipoDocumento = strTipoDocumento & "'C',"
            If bTipoDocumentoF = True Then strTipoDocumento = strTipoDocumento & "'F',"
            If bTipoDocumentoS = True Then strTipoDocumento = strTipoDocumento & "'S',"
            If bTipoDocumentoP = True Then strTipoDocumento = strTipoDocumento & "'P',"
            If bTipoDocumentoB = True Then strTipoDocumento = strTipoDocumento & "'B',"

            strTipoDocumento = Mid(strTipoDocumento, 1, strTipoDocumento.Length - 1)

            ' The Boolean from ElencoAgenti is not consulted; the table it fills decides what
            ' happens. Its tb_codcage values are joined into a comma list, for example agents 3, 7
            ' and 12 give 3,7,12, which protects those agents' rows in the DELETE.
            nRet = ElencoAgenti(strDittaCorrente, nAgenteini, nAgentefin, dttTabcage)

            If Not dttTabcage Is Nothing Then
                For nCount = 0 To dttTabcage.Rows.Count - 1
                    strCodageCount = strCodageCount & dttTabcage.Rows(nCount)("tb_codcage").ToString & ","
                Next
            End If

            ' The trim runs only on a non-empty list, because an empty string has no comma to
            ' drop. An empty list also suppresses the NOT IN filter later on.
            If strCodageCount <> "" Then strCodageCount = Mid(strCodageCount, 1, strCodageCount.Length - 1)

            dttTabcage.Clear()
            dttTabcage = Nothing

            ' Resets tm_flprov from 'S' to 'N' for non-proforma headers that have at least one
            ' agent in either agent field. This statement is executed only in the bRielabora and
            ' bProvvig2 branches below; when both flags are False it is built and then replaced.
            strSQL = "UPDATE testmag SET tm_flprov = 'N' WHERE codditt = " & CStrSQL(strDittaCorrente) & _
            " AND UPPER(tm_proforma) <> 'S' AND (tm_codagen <> 0 OR tm_codagen2 <> 0)" & _
            " AND UPPER(tm_flprov) = 'S' AND tm_tipork IN (" & strTipoDocumento & ")"

            ' Uses the same default-bounds test as elsewhere. It applies to tm_datdoc here and to
            ' pv_datdoc in the DELETE.
            If NTSCDate(strDatdocini) <> NTSCDate(IntSetDate("01/01/1900")) Or NTSCDate(strDatdocfin) <> NTSCDate(IntSetDate("31/12/2099")) Then
                strSQL = strSQL & " AND tm_datdoc BETWEEN " & CDataSQL(strDatdocini) & " AND " & CDataSQL(strDatdocfin)
            End If

            If nTipoBF <> 0 Then strSQL = strSQL & " AND tm_tipobf = " & nTipoBF

            ' A header matches if either its first or second agent falls in the range. For
            ' example, range 5..8 selects a document with tm_codagen 2 and tm_codagen2 6.
            If nAgenteini <> 0 Or nAgentefin <> 9999 Then
                strSQL = strSQL & " AND (tm_codagen BETWEEN " & CStr(nAgenteini) & " AND " & CStr(nAgentefin) & _
                                   " OR tm_codagen2 BETWEEN " & CStr(nAgenteini) & " AND " & CStr(nAgentefin) & ")"
            End If

            ' A non-blank strWhere is handed to TraduciWhere together with the statement. The
            ' DELETE gets the same treatment, so both statements receive the same extra condition.
            If strWhere.Trim <> "" Then TraduciWhere(strWhere, strSQL)

            ' bRielabora takes precedence: the reset runs on every matching header, and the
            ' bProvvig2 restriction is not added.
            If bRielabora Then
                Execute(strSQL)
            ElseIf bProvvig2 Then
                ' Under SQL comparison rules a <> test is unknown when either side is null. A pair
                ' that differs only because one date or flag is null therefore does not count as a
                ' mismatch. The sc_tippaga IS NULL branch covers the case where the instalment is
                ' missing.
                strSQL = strSQL & vbCrLf & " AND tm_tipork + '.' + cast(tm_anno as varchar(4)) + '.' + tm_serie + '.' + cast(tm_numdoc as varchar(9)) IN " & _
                               "               (SELECT pv_tipdoc + '.' + cast(pv_anno as varchar(4)) + '.' + pv_serie + '.' + cast(pv_numdoc as varchar(9)) " & _
                               "                FROM provvig LEFT JOIN scaden ON provvig.codditt = scaden.codditt " & _
                               "                AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_annpart = scaden.sc_annpar " & _
                               "                AND provvig.pv_alfpart = scaden.sc_alfpar AND provvig.pv_numpart = scaden.sc_numpar " & _
                               "                AND provvig.pv_numrat = scaden.sc_numrata " & _
                               "                WHERE provvig.codditt = " & CStrSQL(strDittaCorrente) & _
                               "                AND provvig.pv_origine = 'T' " & _
                               "                AND pv_codage BETWEEN " & nAgenteini & " AND " & nAgentefin & _
                               "                 AND ((pv_tippaga <> sc_tippaga OR pv_impscad <> sc_importo OR pv_datscad <> sc_datsca " & _
                               "               OR pv_scflsaldato <> sc_flsaldato OR pv_dtsaldato <> sc_dtsaldato) OR sc_tippaga IS NULL)" & _
                               "              )"

                Execute(strSQL)
            End If

            ' Only bProvvig2 without bRielabora narrows the origins; every other combination of
            ' the two flags keeps 'M' and 'T'.
            If bProvvig2 Then
                If bRielabora Then
                Else
                    strTipoProvvTrattati = "'T'"
                End If
            Else
            End If

            ' The INNER JOIN to testmag limits deletion to commission rows whose document header
            ' still exists, and it lets the tm_tipobf filter apply to them.
            strSQL = "DELETE provvig FROM provvig INNER JOIN testmag ON provvig.codditt = testmag.codditt AND provvig.pv_anno = testmag.tm_anno " & _
                     " AND provvig.pv_tipdoc = testmag.tm_tipork AND provvig.pv_serie = testmag.tm_serie AND provvig.pv_numdoc = testmag.tm_numdoc"

            ' UPPER makes the origin test case-insensitive, so lowercase 'm' and 't' rows are
            ' removed as well.
            strSQL = strSQL & " WHERE provvig.codditt = " & CStrSQL(strDittaCorrente) & _
             " AND UPPER(pv_origine) IN (" & strTipoProvvTrattati & ") AND pv_tipdoc IN (" & strTipoDocumento & ")"

            If NTSCDate(strDatdocini) <> NTSCDate(IntSetDate("01/01/1900")) Or NTSCDate(strDatdocfin) <> NTSCDate(IntSetDate("31/12/2099")) Then
                strSQL = strSQL & " AND pv_datdoc BETWEEN " & CDataSQL(NTSCDate(strDatdocini)) & " AND " & CDataSQL(strDatdocfin)
            End If

            If nAgenteini <> 0 Or nAgentefin <> 9999 Then
                strSQL = strSQL & " AND pv_codage BETWEEN " & CStr(nAgenteini) & " AND " & CStr(nAgentefin)
            End If

            ' Unless bCancellaProvvigioni is set, rows of the agents listed by ElencoAgenti
            ' survive. With an empty agent list the clause is left out entirely, since an empty
            ' NOT IN list is not valid SQL.
            If Not bCancellaProvvigioni And strCodageCount.Trim <> "" Then strSQL = strSQL & " AND pv_codage NOT IN (" & strCodageCount & ") "

            If nTipoBF <> 0 Then strSQL = strSQL & " AND tm_tipobf = " & nTipoBF

            ' Rows of origin 'T' with a nonzero pv_impvpag are excluded from this DELETE whatever
            ' the other flags say.
            strSQL = strSQL & " AND not (pv_origine = 'T' AND pv_impvpag <> 0)"

            If strWhere.Trim <> "" Then TraduciWhere(strWhere, strSQL)

            ' Applies the same mismatch restriction used for the reset, so this deletion touches
            ' only documents whose 'T' rows disagree with scaden or have lost their instalment.
            If bProvvig2 And Not bRielabora Then
                strSQL = strSQL & vbCrLf & " AND tm_tipork + '.' + cast(tm_anno as varchar(4)) + '.' + tm_serie + '.' + cast(tm_numdoc as varchar(9)) IN " & _
                               "               (SELECT pv_tipdoc + '.' + cast(pv_anno as varchar(4)) + '.' + pv_serie + '.' + cast(pv_numdoc as varchar(9)) " & _
                               "                FROM provvig LEFT JOIN scaden ON provvig.codditt = scaden.codditt " & _
                               "                AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_annpart = scaden.sc_annpar " & _
                               "                AND provvig.pv_alfpart = scaden.sc_alfpar AND provvig.pv_numpart = scaden.sc_numpar " & _
                               "                AND provvig.pv_numrat = scaden.sc_numrata " & _
                               "                WHERE provvig.codditt = " & CStrSQL(strDittaCorrente) & _
                               "                AND provvig.pv_origine = 'T' " & _
                               "                AND pv_codage BETWEEN " & nAgenteini & " AND " & nAgentefin & _
                               "                 AND ((pv_tippaga <> sc_tippaga OR pv_impscad <> sc_importo OR pv_datscad <> sc_datsca " & _
                               "               OR pv_scflsaldato <> sc_flsaldato OR pv_dtsaldato <> sc_dtsaldato) OR sc_tippaga IS NULL)" & _
                               "              )"
            End If
            Execute(strSQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Writes one batch of commission changes on a single connection inside one transaction. It
    ''' first turns each dttProvvigUPDATE row into an UPDATE, then each dttProvvigINSERT row into an
    ''' INSERT. Then, when nRiga is not -1, it sets tm_flprov 'S' on the matching testmag header.
    ''' Either provvig table may be Nothing, which skips its part. On any error, AnnullaTrans is
    ''' called if a transaction is open, the connection is closed, and the error is rethrown.
    ''' </summary>
    Public Overridable Function AggiornaInserisciProvvigione(ByVal dttProvvigINSERT As DataTable, ByVal dttProvvigUPDATE As DataTable, ByVal dttTestmag As DataTable, ByVal nRiga As Integer) As Boolean

        Dim nCount As Integer = 0
        Dim strSQL As String = ""
        Dim CnNTS As DbConnection = Nothing

        Try

            ' Opens a dedicated DBAZI connection so that every statement below runs on CnNTS
            ' inside the transaction that ApriTrans begins next.
            CnNTS = ApriDB(CLE__APP.DBTIPO.DBAZI)

            Call ApriTrans(CnNTS)

            If Not dttProvvigUPDATE Is Nothing Then
                For nCount = 0 To dttProvvigUPDATE.Rows.Count - 1
                    With dttProvvigUPDATE.Rows(nCount)
                        ' Each UPDATE rewrites only the due date, the amount fields and pv_flag.
                        ' The row is located by the full key from codditt through pv_origine, so a
                        ' key value changed in the table finds no row rather than moving an
                        ' existing one.
                        strSQL = "UPDATE provvig SET pv_datscad = " & CDataSQL(.Item("pv_datscad").ToString) & _
                                    ", pv_totfatt = " & CDblSQL(.Item("pv_totfatt").ToString) & _
                                    ", pv_impopv = " & CDblSQL(.Item("pv_impopv").ToString) & _
                                    ", pv_provv = " & CDblSQL(.Item("pv_provv").ToString) & _
                                    ", pv_vtotfatt = " & CDblSQL(.Item("pv_vtotfatt").ToString) & _
                                    ", pv_totomag = " & CDblSQL(.Item("pv_totomag").ToString) & _
                                    ", pv_flag = " & CStrSQL(.Item("pv_flag")) & _
                                    " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                                    " AND pv_codage = " & CStr(NTSCInt(.Item("pv_codage"))) & _
                                    " AND pv_tipdoc = " & CStrSQL(.Item("pv_tipdoc")) & _
                                    " AND pv_anno = " & CStr(NTSCInt(.Item("pv_anno"))) & _
                                    " AND pv_serie = " & CStrSQL(.Item("pv_serie")) & _
                                    " AND pv_numdoc = " & CStr(NTSCInt(.Item("pv_numdoc"))) & _
                                    " AND pv_numrat = " & CStr(NTSCInt(.Item("pv_numrat"))) & _
                                    " AND pv_origine = " & CStrSQL(.Item("pv_origine"))
                    End With
                    ' Passing CnNTS and DBAZI keeps the statement on the transaction's connection
                    ' rather than the default one used by the other methods.
                    Execute(strSQL, CLE__APP.DBTIPO.DBAZI, CnNTS)
                Next
            End If

            If Not dttProvvigINSERT Is Nothing Then
                For nCount = 0 To dttProvvigINSERT.Rows.Count - 1
                    With dttProvvigINSERT.Rows(nCount)
                        ' The column list and the VALUES must stay in the same order. Each value
                        ' is read by name from the row, so the table needs all of these columns,
                        ' which the full SELECT in ApriStrutturaProvvig provides. pv_datscadeff
                        ' receives the row's pv_datscad value rather than a column of its own.
                        strSQL = "INSERT INTO provvig (codditt, pv_codage, pv_tipdoc, pv_anno, pv_serie, pv_numdoc, pv_numrat, " & _
                              "pv_datdoc, pv_datscad, pv_conto, pv_annpart, pv_alfpart, pv_numpart, pv_totfatt, pv_impopv, " & _
                              "pv_provv, pv_impvmat, pv_impvpag, pv_codpaga, pv_tippaga, " & _
                              "pv_flag, pv_origine, pv_tipotass, pv_vtotfatt, pv_vimpopv, pv_vprovv, " & _
                              "pv_vimpvmat, pv_vimpvpag, pv_cambio, pv_codvalu, pv_totomag, pv_totomagv, pv_segno, " & _
                              "pv_datscadeff, pv_impscad, pv_datmatu, pv_datcorr) " & _
                                   "VALUES (" & _
                                   CStrSQL(.Item("codditt")) & ", " & _
                                   CStr(NTSCInt(.Item("pv_codage"))) & "," & _
                                   CStrSQL(.Item("pv_tipdoc")) & "," & _
                                   CStr(NTSCInt(.Item("pv_anno"))) & "," & _
                                   CStrSQL(.Item("pv_serie")) & "," & _
                                   CStr(NTSCInt(.Item("pv_numdoc"))) & "," & _
                                   CStr(NTSCInt(.Item("pv_numrat"))) & "," & _
                                   CDataSQL(.Item("pv_datdoc").ToString) & "," & _
                                   CDataSQL(.Item("pv_datscad").ToString) & "," & _
                                   CStr(NTSCInt(.Item("pv_conto"))) & "," & _
                                   CStr(NTSCInt(.Item("pv_annpart"))) & "," & _
                                   CStrSQL(.Item("pv_alfpart")) & "," & _
                                   CStr(NTSCInt(.Item("pv_numpart"))) & "," & _
                                   CDblSQL(.Item("pv_totfatt").ToString) & "," & _
                                   CDblSQL(.Item("pv_impopv").ToString) & "," & _
                                   CDblSQL(.Item("pv_provv").ToString) & "," & _
                                   CDblSQL(.Item("pv_impvmat").ToString) & "," & _
                                   CDblSQL(.Item("pv_impvpag").ToString) & "," & _
                                   CStr(NTSCInt(.Item("pv_codpaga"))) & "," & _
                                   CStr(NTSCInt(.Item("pv_tippaga"))) & "," & _
                                   CStrSQL(.Item("pv_flag")) & "," & _
                                   CStrSQL(.Item("pv_origine")) & "," & _
                                   CStrSQL(.Item("pv_tipotass")) & "," & _
                                   CDblSQL(.Item("pv_vtotfatt").ToString) & "," & _
                                   CDblSQL(.Item("pv_vimpopv").ToString) & "," & _
                                   CDblSQL(.Item("pv_vprovv").ToString) & "," & _
                                   CDblSQL(.Item("pv_vimpvmat").ToString) & "," & _
                                   CDblSQL(.Item("pv_vimpvpag").ToString) & "," & _
                                   CDblSQL(.Item("pv_cambio").ToString) & "," & _
                                   CStr(NTSCInt(.Item("pv_codvalu"))) & "," & _
                                   CDblSQL(.Item("pv_totomag").ToString) & "," & _
                                   CDblSQL(.Item("pv_totomagv").ToString) & "," & _
                                   CStr(NTSCInt(.Item("pv_segno"))) & ", " & _
                                   CDataSQL(.Item("pv_datscad").ToString) & ", " & _
                                   CDblSQL(NTSCDec(.Item("pv_impscad"))) & ", " & _
                                   CDataSQL(NTSCStr(.Item("pv_datmatu"))) & ", " & _
                                   CDataSQL(NTSCStr(.Item("pv_datcorr"))) & ")"


                    End With


                    Execute(strSQL, CLE__APP.DBTIPO.DBAZI, CnNTS)

                Next
            End If

            ' An nRiga of -1 skips the header update; any other value must be a valid row index
            ' into dttTestmag.
            If nRiga > -1 Then
                With dttTestmag.Rows(nRiga)
                    strSQL = "UPDATE testmag SET tm_flprov = 'S' WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                            " AND tm_tipork = " & CStrSQL(.Item("tm_tipork")) & _
                            " AND tm_anno = " & CStr(NTSCInt(.Item("tm_anno"))) & _
                            " AND tm_serie = " & CStrSQL(.Item("tm_serie")) & _
                            " AND tm_numdoc = " & CStr(NTSCInt(.Item("tm_numdoc")))
                End With


                ' The header is marked only when the row's xx_trattato, read through NTSCStr, is
                ' not exactly 'N'; any other value lets the update run.
                If NTSCStr(dttTestmag.Rows(nRiga).Item("xx_trattato")) <> "N" Then
                    Execute(strSQL, CLE__APP.DBTIPO.DBAZI, CnNTS)
                End If

            End If

            ' ChiudiTrans is reached only after every statement has succeeded, and then the
            ' dedicated connection is closed.
            Call ChiudiTrans()
            CnNTS.Close()
            Return True

        Catch Err As Exception
            ' IsInTrans prevents calling AnnullaTrans when the failure happened before a
            ' transaction was open. The Nothing check covers the case where ApriDB itself failed.
            If IsInTrans Then Call AnnullaTrans()
            If Not CnNTS Is Nothing Then CnNTS.Close()
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Fills dttTabcage with the codes of agents whose tb_tippro is 'T' within the inclusive range,
    ''' sorted by code. It returns False for a null or empty result. Unlike the other filters, this
    ''' range is always applied, so 0..9999 covers only codes in that span.
    ''' </summary>
    Public Overridable Function ElencoAgenti(ByVal strDitta As String, _
                                             ByVal nAgenteIni As Integer, _
                                             ByVal nAgenteFin As Integer, _
                                             ByRef dttTabcage As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT tb_codcage FROM tabcage WHERE tb_tippro = 'T' " & _
           " AND codditt = " & CStrSQL(strDitta) & _
           " AND tb_codcage BETWEEN " & nAgenteIni & " AND " & nAgenteFin & _
           " ORDER BY codditt, tb_codcage"

            dttTabcage = OpenRecordset(strSQL)

            If dttTabcage Is Nothing Then
                Return False
            End If

            If dttTabcage.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Convenience form that passes a fresh DataTable and discards the matching rows, returning
    ''' only the existence answer.
    ''' </summary>
    Public Overridable Function EsisteProvvigione(ByVal strDittaCorrente As String, _
                                          ByVal nCodcage As Integer, _
                                          ByVal strTipdoc As String, _
                                          ByVal nAnno As Integer, _
                                          ByVal strSerie As String, _
                                          ByVal lNumdoc As Integer, _
                                          ByVal nNumrat As Integer, _
                                          ByVal strOrigine As String) As Boolean
        Try

            Return EsisteProvvigione(strDittaCorrente, nCodcage, strTipdoc, nAnno, strSerie, lNumdoc, nNumrat, strOrigine, New DataTable)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Returns True when at least one provvig row matches the full key, and hands those rows back
    ''' through dttProvvig. An origin of 'M' is widened to match both 'M' and 'T' rows; any other
    ''' origin must match exactly.
    ''' </summary>
    Public Overridable Function EsisteProvvigione(ByVal strDittaCorrente As String, _
                                          ByVal nCodcage As Integer, _
                                          ByVal strTipdoc As String, _
                                          ByVal nAnno As Integer, _
                                          ByVal strSerie As String, _
                                          ByVal lNumdoc As Integer, _
                                          ByVal nNumrat As Integer, _
                                          ByVal strOrigine As String, _
                                          ByRef dttProvvig As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            Dim oParams As New ArrayList(New Object() {strDittaCorrente, nCodcage, strTipdoc, nAnno, strSerie, lNumdoc, nNumrat, strOrigine, dttProvvig})
            Dim oRet As Object = Nothing

            ' When the hook handles the call, the table is read back from slot 8 of oParams, where
            ' dttProvvig was packed. A custom implementation returns rows by replacing that
            ' element.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), oParams, oRet) Then
                dttProvvig = CType(oParams(8), DataTable)
                Return CBool(oRet)
            End If

            ' Selects whole rows rather than a count, because the rows are returned to the caller.
            strSQL = "SELECT * FROM provvig" & ControlChars.CrLf
            strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDittaCorrente)
            strSQL = strSQL & " AND pv_codage = " & nCodcage
            strSQL = strSQL & " AND pv_tipdoc = " & CStrSQL(strTipdoc)
            strSQL = strSQL & " AND pv_anno = " & nAnno
            strSQL = strSQL & " AND pv_serie = " & CStrSQL(strSerie)
            strSQL = strSQL & " AND pv_numdoc = " & lNumdoc
            strSQL = strSQL & " AND pv_numrat = " & nNumrat
            ' For example, strOrigine 'M' yields pv_origine IN ('M', 'T'), while 'X' yields an IN
            ' list holding only the CStrSQL form of 'X'. IIf evaluates both branches, so CStrSQL
            ' runs even when 'M' is given, and its result is discarded in that case.
            strSQL = strSQL & " AND pv_origine IN (" & IIf(strOrigine = "M", "'M', 'T'", CStrSQL(strOrigine)).ToString & ")"

            dttProvvig = OpenRecordset(strSQL)

            If Not dttProvvig Is Nothing Then
                If dttProvvig.Rows.Count <> 0 Then Return True
            End If

            Return False

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes the single commission row identified by company and pv_progr. It returns True once
    ''' the statement has run, without checking how many rows matched.
    ''' </summary>
    Public Overridable Function CancellaProvvigione(ByVal strDittaCorrente As String, ByVal nProgr As Integer) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "DELETE FROM provvig" & ControlChars.CrLf
            strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDittaCorrente)
            strSQL = strSQL & " AND pv_progr = " & nProgr

            Execute(strSQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Short form with N1 and bProvvig2 set to False. The found headers go into a throwaway table,
    ''' so only the Boolean reaches the caller.
    ''' </summary>
    Public Overridable Function EsistonoDocumenti(ByVal strDittaCorrente As String, _
                                                  ByVal strDatdocini As String, _
                                                  ByVal strDatdocfin As String, _
                                                  ByVal nAgenteini As Integer, _
                                                  ByVal nAgentefin As Integer, _
                                                  ByVal bTipoDocumentoA As Boolean, _
                                                  ByVal bTipoDocumentoD As Boolean, _
                                                  ByVal bTipoDocumentoE As Boolean, _
                                                  ByVal bTipoDocumentoN As Boolean, _
                                                  ByVal bTipoDocumentoC As Boolean, _
                                                  ByVal bTipoDocumentoF As Boolean, _
                                                  ByVal bTipoDocumentoS As Boolean, _
                                                  ByVal bTipoDocumentoP As Boolean, _
                                                  ByVal bTipoDocumentoB As Boolean, _
                                                  ByVal nTipoBF As Integer) As Boolean
        Try

            Return EsistonoDocumenti(strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, _
                          bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, _
                          bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, False, nTipoBF, New DataTable, False)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Tests whether any candidate document still awaits commission processing, and returns up to
    ''' 20 of them. Candidates are non-proforma headers of the chosen types that have an agent and a
    ''' nonzero commission total in either agent slot, and tm_flprov 'N'. Here the date range is
    ''' always applied, not only when it differs from the defaults. With bProvvig2, a header outside
    ''' the range also qualifies when its 'T' rows disagree with scaden.
    ''' </summary>
    Public Overridable Function EsistonoDocumenti(ByVal strDittaCorrente As String, _
                                              ByVal strDatdocini As String, _
                                              ByVal strDatdocfin As String, _
                                              ByVal nAgenteini As Integer, _
                                              ByVal nAgentefin As Integer, _
                                              ByVal bTipoDocumentoA As Boolean, _
                                              ByVal bTipoDocumentoD As Boolean, _
                                              ByVal bTipoDocumentoE As Boolean, _
                                              ByVal bTipoDocumentoN As Boolean, _
                                              ByVal bTipoDocumentoC As Boolean, _
                                              ByVal bTipoDocumentoF As Boolean, _
                                              ByVal bTipoDocumentoS As Boolean, _
                                              ByVal bTipoDocumentoP As Boolean, _
                                              ByVal bTipoDocumentoB As Boolean, _
                                              ByVal bTipoDocumentoN1 As Boolean, _
                                              ByVal nTipoBF As Integer, _
                                              ByRef dttTestmag As DataTable, _
                                              ByVal bProvvig2 As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim strTipoDocumento As String = ""
        ' Assigned before the Try so the hook receives a new table in slot 16 of oParams, not
        ' whatever the caller passed in.
        dttTestmag = New DataTable

        Try
            Dim oParams As New ArrayList(New Object() {strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, nTipoBF, dttTestmag, bProvvig2})
            Dim oRet As Object = Nothing
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), oParams, oRet) Then
                dttTestmag = CType(oParams(16), DataTable)
                Return CBool(oRet)
            End If

            ' Uses the same ordered IN list as the other methods, and at least one type flag is
            ' required.
            If bTipoDocumentoA = True Then strTipoDocumento = strTipoDocumento & "'A',"
            If bTipoDocumentoD = True Then strTipoDocumento = strTipoDocumento & "'D',"
            If bTipoDocumentoE = True Then strTipoDocumento = strTipoDocumento & "'E',"
            If bTipoDocumentoN = True Then strTipoDocumento = strTipoDocumento & "'N',"
            If bTipoDocumentoN1 = True Then strTipoDocumento = strTipoDocumento & "'£',"
            If bTipoDocumentoC = True Then strTipoDocumento = strTipoDocumento & "'C',"
            If bTipoDocumentoF = True Then strTipoDocumento = strTipoDocumento & "'F',"
            If bTipoDocumentoS = True Then strTipoDocumento = strTipoDocumento & "'S',"
            If bTipoDocumentoP = True Then strTipoDocumento = strTipoDocumento & "'P',"
            If bTipoDocumentoB = True Then strTipoDocumento = strTipoDocumento & "'B',"

            strTipoDocumento = Mid(strTipoDocumento, 1, strTipoDocumento.Length - 1)

            ' TOP 20 limits the read: the result answers whether any documents exist and carries a
            ' sample of them, not the full set.
            strSQL = "SELECT TOP 20 tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_flagiva_1 FROM testmag WHERE codditt = " & CStrSQL(strDittaCorrente) & _
            " AND tm_tipork IN (" & strTipoDocumento & ")" & _
            " AND UPPER(tm_proforma) <> 'S' AND (tm_codagen <> 0 OR tm_codagen2 <> 0) AND (tm_totprov <> 0 OR tm_totprov2 <> 0)" & _
            " AND (UPPER(tm_flprov) = 'N' "
            ' The parenthesis opened here and the one opened before tm_flprov are both closed by
            ' the branch below. For example, without bProvvig2 the condition reads (flprov N AND
            ' (date range AND flprov N)).
            strSQL = strSQL & " AND (tm_datdoc BETWEEN " & CDataSQL(strDatdocini) & " AND " & CDataSQL(strDatdocfin)

            If bProvvig2 Then
                ' Uses an INNER JOIN to scaden, unlike AggiornaStato. Documents whose instalment
                ' is missing are therefore not added by this branch, only those whose instalment
                ' fields differ.
                strSQL = strSQL & " OR tm_tipork + '.' + cast(tm_anno as varchar(4)) + '.' + tm_serie + '.' + cast(tm_numdoc as varchar(9)) IN " & _
                                    " (SELECT pv_tipdoc + '.' + cast(pv_anno as varchar(4)) + '.' + pv_serie + '.' + cast(pv_numdoc as varchar(9)) " & _
                                    " FROM provvig INNER JOIN scaden ON provvig.codditt = scaden.codditt " & _
                                    " AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_annpart = scaden.sc_annpar " & _
                                    " AND provvig.pv_alfpart = scaden.sc_alfpar AND provvig.pv_numpart = scaden.sc_numpar " & _
                                    " AND provvig.pv_numrat = scaden.sc_numrata " & _
                                    " WHERE provvig.codditt = " & CStrSQL(strDittaCorrente) & _
                                    " AND provvig.pv_origine = 'T' " & _
                                    " AND pv_codage BETWEEN " & nAgenteini & " AND " & nAgentefin & _
                                    " " & _
                                    " AND (pv_tippaga <> sc_tippaga OR pv_impscad <> sc_importo OR pv_datscad <> sc_datsca " & _
                                    "     OR pv_scflsaldato <> sc_flsaldato OR pv_dtsaldato <> sc_dtsaldato) " & _
                                    " )))"
            Else
                strSQL = strSQL & " AND UPPER(tm_flprov) = 'N'))"
            End If

            ' A header qualifies when either agent field is in the range, with the usual 0..9999
            ' shortcut that skips the test.
            If nAgenteini <> 0 Or nAgentefin <> 9999 Then
                strSQL = strSQL & " AND ((tm_codagen BETWEEN " & CStr(nAgenteini) & " AND " & CStr(nAgentefin) & ")" & _
                " OR (tm_codagen2 BETWEEN " & CStr(nAgenteini) & " and " & CStr(nAgentefin) & "))"
            End If

            If nTipoBF <> 0 Then strSQL = strSQL & " AND tm_tipobf = " & nTipoBF

            ' Rows with a higher tm_flagiva_1 come first, so they are the ones kept when more than
            ' 20 headers qualify.
            strSQL = strSQL & "ORDER BY tm_flagiva_1 DESC"

            dttTestmag = OpenRecordset(strSQL)

            If dttTestmag.Rows.Count = 0 Then Return False

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Forwards with the N1 flag False; the caller's dttProvvig receives the table filled by the
    ''' full form.
    ''' </summary>
    Public Overridable Function ProvvigioniPagate(ByVal strDittaCorrente As String, _
                                                  ByVal strDatdocini As String, _
                                                  ByVal strDatdocfin As String, _
                                                  ByVal nAgenteini As Integer, _
                                                  ByVal nAgentefin As Integer, _
                                                  ByVal bTipoDocumentoA As Boolean, _
                                                  ByVal bTipoDocumentoD As Boolean, _
                                                  ByVal bTipoDocumentoE As Boolean, _
                                                  ByVal bTipoDocumentoN As Boolean, _
                                                  ByVal bTipoDocumentoC As Boolean, _
                                                  ByVal bTipoDocumentoF As Boolean, _
                                                  ByVal bTipoDocumentoS As Boolean, _
                                                  ByVal bTipoDocumentoP As Boolean, _
                                                  ByVal bTipoDocumentoB As Boolean, _
                                                  ByVal bRielabora As Boolean, _
                                                  ByVal bCancellaProvvigioni As Boolean, _
                                                  ByVal nTipoBF As Integer, _
                                                  ByRef dttProvvig As DataTable) As Boolean
        Try

            Return ProvvigioniPagate(strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, _
                                bTipoDocumentoP, bTipoDocumentoB, False, bRielabora, bCancellaProvvigioni, nTipoBF, dttProvvig)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns in dttProvvig the commission rows of origin 'M' or 'm' that have a positive
    ''' pv_impvpag and fall in the date range and document types, each with its agent's tb_descage.
    ''' Each row needs both a testmag header and a tabcage agent. Agents listed by ElencoAgenti are
    ''' left out unless bCancellaProvvigioni is set. The method returns True even when no row is
    ''' found, so callers must check the row count.
    ''' </summary>
    Public Overridable Function ProvvigioniPagate(ByVal strDittaCorrente As String, _
                                                  ByVal strDatdocini As String, _
                                                  ByVal strDatdocfin As String, _
                                                  ByVal nAgenteini As Integer, _
                                                  ByVal nAgentefin As Integer, _
                                                  ByVal bTipoDocumentoA As Boolean, _
                                                  ByVal bTipoDocumentoD As Boolean, _
                                                  ByVal bTipoDocumentoE As Boolean, _
                                                  ByVal bTipoDocumentoN As Boolean, _
                                                  ByVal bTipoDocumentoC As Boolean, _
                                                  ByVal bTipoDocumentoF As Boolean, _
                                                  ByVal bTipoDocumentoS As Boolean, _
                                                  ByVal bTipoDocumentoP As Boolean, _
                                                  ByVal bTipoDocumentoB As Boolean, _
                                                  ByVal bTipoDocumentoN1 As Boolean, _
                                                  ByVal bRielabora As Boolean, _
                                                  ByVal bCancellaProvvigioni As Boolean, _
                                                  ByVal nTipoBF As Integer, _
                                                  ByRef dttProvvig As DataTable) As Boolean


        Dim strSQL As String = ""
        Dim strTipoDocumento As String = ""
        Dim nCount As Integer = 0
        Dim strCodageCount As String = ""
        Dim bRet As Boolean = False
        Dim dttTabcage As New DataTable


        Try
            Dim oParams As New ArrayList(New Object() {strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, _
                                                        bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bRielabora, bCancellaProvvigioni, nTipoBF, dttProvvig})
            Dim oRet As Object = Nothing
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), oParams, oRet) Then
                ' Slot 18 is where dttProvvig sits in oParams, so a hook that handles the call
                ' supplies its result table there.
                dttProvvig = CType(oParams(18), DataTable)
                Return CBool(oRet)
            End If

            bRet = ElencoAgenti(strDittaCorrente, nAgenteini, nAgentefin, dttTabcage)

            If Not dttTabcage Is Nothing Then
                For nCount = 0 To dttTabcage.Rows.Count - 1
                    strCodageCount = strCodageCount & dttTabcage.Rows(nCount)("tb_codcage").ToString & ","
                Next
            End If

            ' The agent table is emptied before the comma list is trimmed; from here on only the
            ' string is needed.
            dttTabcage.Clear()
            dttTabcage = Nothing
            If strCodageCount <> "" Then strCodageCount = Mid(strCodageCount, 1, strCodageCount.Length - 1)

            ' Builds the same ordered IN list as the other methods, so at least one type flag must
            ' be set or Mid throws.
            If bTipoDocumentoA = True Then strTipoDocumento = strTipoDocumento & "'A',"
            If bTipoDocumentoD = True Then strTipoDocumento = strTipoDocumento & "'D',"
            If bTipoDocumentoE = True Then strTipoDocumento = strTipoDocumento & "'E',"
            If bTipoDocumentoN = True Then strTipoDocumento = strTipoDocumento & "'N',"
            If bTipoDocumentoN1 = True Then strTipoDocumento = strTipoDocumento & "'£',"
            If bTipoDocumentoC = True Then strTipoDocumento = strTipoDocumento & "'C',"
            If bTipoDocumentoF = True Then strTipoDocumento = strTipoDocumento & "'F',"
            If bTipoDocumentoS = True Then strTipoDocumento = strTipoDocumento & "'S',"
            If bTipoDocumentoP = True Then strTipoDocumento = strTipoDocumento & "'P',"
            If bTipoDocumentoB = True Then strTipoDocumento = strTipoDocumento & "'B',"

            strTipoDocumento = Mid(strTipoDocumento, 1, strTipoDocumento.Length - 1)

            ' The date range is applied unconditionally here. The start date goes through NTSCDate
            ' before CDataSQL, while the end is passed to CDataSQL as given.
            strSQL = "SELECT provvig.*, tb_descage FROM (provvig INNER JOIN testmag ON provvig.codditt = testmag.codditt " & _
            "AND provvig.pv_anno = testmag.tm_anno AND provvig.pv_tipdoc = testmag.tm_tipork " & _
            "AND provvig.pv_serie = testmag.tm_serie AND provvig.pv_numdoc = testmag.tm_numdoc) " & _
            "INNER JOIN tabcage ON provvig.codditt = tabcage.codditt AND provvig.pv_codage = tabcage.tb_codcage" & _
             " WHERE provvig.codditt = " & CStrSQL(strDittaCorrente) & _
             " AND pv_origine IN ('M', 'm') AND pv_datdoc BETWEEN " & CDataSQL(NTSCDate(strDatdocini)) & " AND " & CDataSQL(strDatdocfin) & _
             " AND pv_impvpag > 0 AND pv_tipdoc IN (" & strTipoDocumento & ")"

            If nTipoBF <> 0 Then strSQL = strSQL & " AND tm_tipobf = " & nTipoBF

            If nAgenteini <> 0 Or nAgentefin <> 9999 Then
                strSQL = strSQL & " AND pv_codage BETWEEN " & CStr(nAgenteini) & " AND " & CStr(nAgentefin)
            End If

            ' Applies the same protection of ElencoAgenti agents as AggiornaStato's DELETE: their
            ' paid rows are not returned unless bCancellaProvvigioni is set.
            If strCodageCount <> "" And Not bCancellaProvvigioni Then strSQL = strSQL & " AND pv_codage NOT IN (" & strCodageCount & ")"


            dttProvvig = OpenRecordset(strSQL)


            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Forwards with N1 and M False, origin 'M', bProvvig2 False and no extra WHERE, through the
    ''' 23-argument form, which tries the hook first.
    ''' </summary>
    Public Overridable Function SelezionaDocumenti(ByVal strDittaCorrente As String, _
                                                   ByVal strDatdocini As String, _
                                                   ByVal strDatdocfin As String, _
                                                   ByVal nAgenteini As Integer, _
                                                   ByVal nAgentefin As Integer, _
                                                   ByVal bTipoDocumentoA As Boolean, _
                                                   ByVal bTipoDocumentoD As Boolean, _
                                                   ByVal bTipoDocumentoE As Boolean, _
                                                   ByVal bTipoDocumentoN As Boolean, _
                                                   ByVal bTipoDocumentoC As Boolean, _
                                                   ByVal bTipoDocumentoF As Boolean, _
                                                   ByVal bTipoDocumentoS As Boolean, _
                                                   ByVal bTipoDocumentoP As Boolean, _
                                                   ByVal bTipoDocumentoB As Boolean, _
                                                   ByVal bRielabora As Boolean, _
                                                   ByVal bCancellaProvvigioni As Boolean, _
                                                   ByVal nTipoBF As Integer, _
                                                   ByVal strDesTipoBF As String, _
                                                   ByRef dttTestmag As DataTable) As Boolean


        Try

            Return SelezionaDocumenti(strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, False, False, bRielabora, bCancellaProvvigioni, nTipoBF, strDesTipoBF, "M", dttTestmag, False, "")

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Middle form: it tries the hook and reads dttTestmag back from slot 21, then calls the full
    ''' form with an empty strWhere. The full form consults the hook again with its own argument
    ''' list.
    ''' </summary>
    Public Overridable Function SelezionaDocumenti(ByVal strDittaCorrente As String, _
                                                      ByVal strDatdocini As String, _
                                                      ByVal strDatdocfin As String, _
                                                      ByVal nAgenteini As Integer, _
                                                      ByVal nAgentefin As Integer, _
                                                      ByVal bTipoDocumentoA As Boolean, _
                                                      ByVal bTipoDocumentoD As Boolean, _
                                                      ByVal bTipoDocumentoE As Boolean, _
                                                      ByVal bTipoDocumentoN As Boolean, _
                                                      ByVal bTipoDocumentoC As Boolean, _
                                                      ByVal bTipoDocumentoF As Boolean, _
                                                      ByVal bTipoDocumentoS As Boolean, _
                                                      ByVal bTipoDocumentoP As Boolean, _
                                                      ByVal bTipoDocumentoB As Boolean, _
                                                      ByVal bTipoDocumentoN1 As Boolean, _
                                                      ByVal bTipoDocumentoM As Boolean, _
                                                      ByVal bRielabora As Boolean, _
                                                      ByVal bCancellaProvvigioni As Boolean, _
                                                      ByVal nTipoBF As Integer, _
                                                      ByVal strDesTipoBF As String, _
                                                      ByVal strOrigine As String, _
                                                      ByRef dttTestmag As DataTable, _
                                                      ByVal bProvvig2 As Boolean) As Boolean

        Try

            Dim oParams As New ArrayList(New Object() {strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, _
                                                    bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bTipoDocumentoM, bRielabora, bCancellaProvvigioni, nTipoBF, strDesTipoBF, strOrigine, dttTestmag, bProvvig2})
            Dim oRet As Object = Nothing
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), oParams, oRet) Then
                dttTestmag = CType(oParams(21), DataTable)
                Return CBool(oRet)
            End If

            Return SelezionaDocumenti(strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bTipoDocumentoM, bRielabora, bCancellaProvvigioni, nTipoBF, strDesTipoBF, strOrigine, dttTestmag, bProvvig2, "")

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Loads into dttTestmag every non-proforma header of the chosen types that has an agent and a
    ''' nonzero commission total. Each row is joined to its customer's an_stato, the full tabpaga
    ''' row and the state's tb_siglacee. Headers with no anagra account or no tabpaga row are
    ''' dropped by the INNER JOINs, while a missing tabstat row only leaves tb_siglacee null. When
    ''' nothing matches, the method returns False and sets dttTestmag to Nothing.
    ''' </summary>
    Public Overridable Function SelezionaDocumenti(ByVal strDittaCorrente As String, _
                                                   ByVal strDatdocini As String, _
                                                   ByVal strDatdocfin As String, _
                                                   ByVal nAgenteini As Integer, _
                                                   ByVal nAgentefin As Integer, _
                                                   ByVal bTipoDocumentoA As Boolean, _
                                                   ByVal bTipoDocumentoD As Boolean, _
                                                   ByVal bTipoDocumentoE As Boolean, _
                                                   ByVal bTipoDocumentoN As Boolean, _
                                                   ByVal bTipoDocumentoC As Boolean, _
                                                   ByVal bTipoDocumentoF As Boolean, _
                                                   ByVal bTipoDocumentoS As Boolean, _
                                                   ByVal bTipoDocumentoP As Boolean, _
                                                   ByVal bTipoDocumentoB As Boolean, _
                                                   ByVal bTipoDocumentoN1 As Boolean, _
                                                   ByVal bTipoDocumentoM As Boolean, _
                                                   ByVal bRielabora As Boolean, _
                                                   ByVal bCancellaProvvigioni As Boolean, _
                                                   ByVal nTipoBF As Integer, _
                                                   ByVal strDesTipoBF As String, _
                                                   ByVal strOrigine As String, _
                                                   ByRef dttTestmag As DataTable, _
                                                   ByVal bProvvig2 As Boolean, _
                                                   ByVal strWhere As String) As Boolean

        Dim strSQL As String = ""
        Dim strTipoDocumento As String = ""

        Try
            Dim oParams As New ArrayList(New Object() {strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, _
                                                    bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bTipoDocumentoM, bRielabora, bCancellaProvvigioni, nTipoBF, strDesTipoBF, strOrigine, dttTestmag, bProvvig2, strWhere})
            Dim oRet As Object = Nothing
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), oParams, oRet) Then
                dttTestmag = CType(oParams(21), DataTable)
                Return CBool(oRet)
            End If

            ' Uses the same ordered IN list with trailing-comma trim, and it still needs at least
            ' one of these flags even when bTipoDocumentoM is set.
            If bTipoDocumentoA = True Then strTipoDocumento = strTipoDocumento & "'A',"
            If bTipoDocumentoD = True Then strTipoDocumento = strTipoDocumento & "'D',"
            If bTipoDocumentoE = True Then strTipoDocumento = strTipoDocumento & "'E',"
            If bTipoDocumentoN = True Then strTipoDocumento = strTipoDocumento & "'N',"
            If bTipoDocumentoN1 = True Then strTipoDocumento = strTipoDocumento & "'£',"
            If bTipoDocumentoC = True Then strTipoDocumento = strTipoDocumento & "'C',"
            If bTipoDocumentoF = True Then strTipoDocumento = strTipoDocumento & "'F',"
            If bTipoDocumentoS = True Then strTipoDocumento = strTipoDocumento & "'S',"
            If bTipoDocumentoP = True Then strTipoDocumento = strTipoDocumento & "'P',"
            If bTipoDocumentoB = True Then strTipoDocumento = strTipoDocumento & "'B',"

            strTipoDocumento = Mid(strTipoDocumento, 1, strTipoDocumento.Length - 1)

            strSQL = "SELECT testmag.*, anagra.an_stato, tabpaga.*, tabstat.tb_siglacee " & _
                   "FROM ((testmag " & _
                   "INNER JOIN anagra ON testmag.codditt = anagra.codditt AND testmag.tm_conto = anagra.an_conto) " & _
                   "INNER JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga) " & _
                   "LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat " & _
                   "WHERE testmag.codditt = " & CStrSQL(strDittaCorrente) & _
                   " AND UPPER(tm_proforma) <> 'S' AND (tm_codagen <> 0 OR tm_codagen2 <> 0)" & _
                   " AND (tm_totprov <> 0 OR tm_totprov2 <> 0)" & _
                   " AND (tm_tipork IN (" & strTipoDocumento & ")"

            ' SQL binds AND more tightly than OR, so this reads as types IN (...) OR (type M AND
            ' an_tipo C). Type M headers therefore qualify only for accounts whose an_tipo is 'C'.
            If bTipoDocumentoM Then
                strSQL = strSQL & " OR tm_tipork = 'M' AND an_tipo = 'C')"
            Else
                strSQL = strSQL & ")"
            End If

            ' Uses the same parenthesis pattern as EsistonoDocumenti: tm_flprov 'N' must hold,
            ' together with either the date range or, when bProvvig2 is set, the mismatch test.
            ' There is no TOP limit here.
            strSQL = strSQL & " AND (UPPER(tm_flprov) = 'N' AND (tm_datdoc BETWEEN " & CDataSQL(strDatdocini) & " AND " & CDataSQL(strDatdocfin)

            If bProvvig2 Then
                strSQL = strSQL & " OR tm_tipork + '.' + cast(tm_anno as varchar(4)) + '.' + tm_serie + '.' + cast(tm_numdoc as varchar(9)) IN " & _
                                    " (SELECT pv_tipdoc + '.' + cast(pv_anno as varchar(4)) + '.' + pv_serie + '.' + cast(pv_numdoc as varchar(9)) " & _
                                    " FROM provvig INNER JOIN scaden ON provvig.codditt = scaden.codditt " & _
                                    " AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_annpart = scaden.sc_annpar " & _
                                    " AND provvig.pv_alfpart = scaden.sc_alfpar AND provvig.pv_numpart = scaden.sc_numpar " & _
                                    " AND provvig.pv_numrat = scaden.sc_numrata " & _
                                    " WHERE provvig.codditt = " & CStrSQL(strDittaCorrente) & _
                                    " AND provvig.pv_origine = 'T' " & _
                                    " AND pv_codage BETWEEN " & nAgenteini & " AND " & nAgentefin & _
                                    " " & _
                                    " AND (pv_tippaga <> sc_tippaga OR pv_impscad <> sc_importo OR pv_datscad <> sc_datsca " & _
                                    "     OR pv_scflsaldato <> sc_flsaldato OR pv_dtsaldato <> sc_dtsaldato) " & _
                                    " )))"
            Else
                strSQL = strSQL & " AND UPPER(tm_flprov) = 'N'))"
            End If


            ' Either agent field in the range qualifies the header; the default 0..9999 adds no
            ' condition.
            If nAgenteini <> 0 Or nAgentefin <> 9999 Then
                strSQL = strSQL & " AND (tm_codagen BETWEEN " & CStr(nAgenteini) & " AND " & CStr(nAgentefin) & _
                                   " OR tm_codagen2 BETWEEN " & CStr(nAgenteini) & " AND " & CStr(nAgentefin) & ")"
            End If

            If nTipoBF <> 0 Then strSQL = strSQL & " AND tm_tipobf = " & nTipoBF

            ' strWhere is handed to TraduciWhere only after all the fixed filters have been
            ' appended.
            If strWhere.Trim <> "" Then TraduciWhere(strWhere, strSQL)

            dttTestmag = OpenRecordset(strSQL)

            ' An empty result is cleared and replaced by Nothing before returning False, so
            ' callers must not use the table after a False result.
            If dttTestmag.Rows.Count = 0 Then
                dttTestmag.Clear()
                dttTestmag = Nothing
                Return False
            End If

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Loads order lines of type R whose movord line has mo_flevas 'C' and a nonzero line
    ''' commission, and reshapes them to look like testmag rows. Missing instalment and tax columns
    ''' are added as constants, and the td_ and mo_ column prefixes become tm_. The date filter uses
    ''' the line's mo_datcons, not the order date. When no line qualifies, the method returns False
    ''' and sets the table to Nothing.
    ''' </summary>
    Public Overridable Function SelezionaOrdini(ByVal strDittaCorrente As String, _
                                               ByVal strDatdocini As String, _
                                               ByVal strDatdocfin As String, _
                                               ByVal nAgenteini As Integer, _
                                               ByVal nAgentefin As Integer, _
                                               ByRef dttTestord As DataTable) As Boolean
        Dim strSQL As String = ""

        Dim i As Integer = 0

        Try
            strSQL = "SELECT testord.*, anagra.an_stato, tabpaga.*, tabstat.tb_siglacee, "

            ' Adds six placeholder columns for each index from 1 to 8, 48 in all, from tm_impsca_1
            ' through tm_impostav_8. The result thus has numbered instalment and tax columns under
            ' tm_ names, all zero or null.
            For i = 1 To 8
                ' cast(null as datetime) gives the date columns a datetime type even though every
                ' value is null; 0.0 and 0 make the amount and payment-type columns numeric.
                strSQL = strSQL & "0.0 as tm_impsca_" & i.ToString & ", " & _
                     "0.0 as tm_impscav_" & i.ToString & ", " & _
                     "cast(null as datetime) as tm_datsca_" & i.ToString & ", " & _
                     "0 as tm_tippaga_" & i.ToString & ", " & _
                     "0.0 as tm_imposta_" & i.ToString & ", " & _
                     "0.0 as tm_impostav_" & i.ToString & ", "
            Next

            ' tm_flfatt is the constant 'N' for every order line, and the mo_ value and commission
            ' columns come from the order line itself.
            strSQL = strSQL & "'N' as tm_flfatt, mo_valore, mo_valoremm, mo_vprovv, mo_vprovv2, mo_codiva "
            ' strJoinTestordMovord is placed after FROM and must expose both testord and the mo_
            ' columns. tabpaga and tabstat are LEFT JOINed, so orders without them stay in the
            ' result, unlike in SelezionaDocumenti.
            strSQL = strSQL & " FROM " & strJoinTestordMovord & " INNER JOIN anagra " & _
                       "ON testord.codditt = anagra.codditt AND testord.td_conto = anagra.an_conto " & _
                       "LEFT JOIN tabpaga ON testord.td_codpaga = tabpaga.tb_codpaga " & _
                       "LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat " & _
                       "WHERE testord.codditt = " & CStrSQL(strDittaCorrente) & _
                       " AND (td_codagen <> 0 OR td_codagen2 <> 0) AND (td_totprov <> 0 OR td_totprov2 <> 0) AND td_tipork = 'R' AND mo_flevas = 'C' " & _
                       "AND (mo_vprovv <> 0 or mo_vprovv2 <> 0) "


            ' Uses the same default-bounds test as elsewhere, applied to mo_datcons.
            If NTSCDate(strDatdocini) <> NTSCDate(IntSetDate("01/01/1900")) Or NTSCDate(strDatdocfin) <> NTSCDate(IntSetDate("31/12/2099")) Then
                strSQL = strSQL & " AND mo_datcons BETWEEN " & CDataSQL(strDatdocini) & " AND " & CDataSQL(strDatdocfin)
            End If

            If nAgenteini <> 0 Or nAgentefin <> 9999 Then
                strSQL = strSQL & " AND (td_codagen BETWEEN " & CStr(nAgenteini) & " AND " & CStr(nAgentefin) & _
                                   " OR td_codagen2 BETWEEN " & CStr(nAgenteini) & " AND " & CStr(nAgentefin) & ")"
            End If

            dttTestord = OpenRecordset(strSQL)

            If dttTestord.Rows.Count = 0 Then
                dttTestord.Clear()
                dttTestord = Nothing
                Return False
            End If

            ' These two columns are renamed before the prefix loop so that they become tm_numdoc
            ' and tm_datdoc rather than tm_numord and tm_datord.
            dttTestord.Columns("td_numord").ColumnName = "tm_numdoc"
            dttTestord.Columns("td_datord").ColumnName = "tm_datdoc"

            For Each oColonne As DataColumn In dttTestord.Columns
                ' Replaces the first two characters of any td or mo column with tm, so td_codagen
                ' becomes tm_codagen and mo_valore becomes tm_valore. Columns from anagra, tabpaga
                ' and tabstat keep their names.
                If oColonne.ColumnName.Substring(0, 2).ToLower = "td" Or oColonne.ColumnName.Substring(0, 2).ToLower = "mo" Then oColonne.ColumnName = "tm" & oColonne.ColumnName.Substring(2)
            Next


            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Classifies an account by its state. It returns 'I' when the account is missing or its
    ''' an_stato is blank or 'I'. It returns 'E' when the state's tabstat row has a non-blank
    ''' tb_siglacee. It returns 'X' when the state row is missing or its tb_siglacee is blank. For
    ''' example, an an_stato of 'Q' whose tabstat row has tb_siglacee 'QQ' gives 'E'.
    ''' </summary>
    Public Overridable Function RitornaTipoAss(ByVal strDitta As String, ByVal lConto As Integer) As String

        Dim strSQL As String = ""
        Dim dttAnagra As New DataTable
        Dim dttTabstat As New DataTable
        Dim strRet As String = "I"


        Try

            ' Only the first returned row's an_stato is used.
            strSQL = "SELECT an_stato FROM anagra" & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND an_conto = " & lConto.ToString & _
                   " ORDER BY an_conto"


            dttAnagra = OpenRecordset(strSQL)

            If dttAnagra.Rows.Count = 0 Then
                strRet = "I"
            ElseIf NTSCStr(dttAnagra.Rows(0).Item("an_stato")).Trim = "" Or NTSCStr(dttAnagra.Rows(0).Item("an_stato")).ToUpper = "I" Then
                strRet = "I"
            Else
                ' tabstat is read by state code alone, with no codditt condition, unlike the
                ' anagra query.
                strSQL = "SELECT tb_siglacee FROM tabstat" & _
                       " WHERE tb_codstat = " & CStrSQL(NTSCStr(dttAnagra.Rows(0).Item("an_stato"))) & _
                       " ORDER BY tb_codstat"

                dttTabstat = OpenRecordset(strSQL)

                ' Only a found row with a non-blank tb_siglacee yields 'E'; every other outcome of
                ' this lookup yields 'X'.
                If Not dttTabstat.Rows.Count = 0 Then
                    If NTSCStr(dttTabstat.Rows(0).Item("tb_siglacee")).Trim = "" Then
                        strRet = "X"
                    ElseIf NTSCStr(dttTabstat.Rows(0).Item("tb_siglacee")).Trim = "" Then
                        strRet = "X"
                    Else
                        strRet = "E"
                    End If
                Else
                    strRet = "X"
                End If

            End If


        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            ' The Finally empties both lookup tables on every path, including the error path, and
            ' strRet is returned after the Try.
            dttAnagra.Clear()
            dttTabstat.Clear()
        End Try

        Return strRet

    End Function

    ''' <summary>
    ''' Returns in dttOut all scaden instalments of one partita, identified by account, year, letter
    ''' and number, ordered by sc_numrata. Each instalment also carries tm_numregom from a testmag
    ''' header whose registration date and number equal the instalment's settlement date and
    ''' settlement number. With no such header the field is null; several matching headers would
    ''' repeat the instalment once per header. The method returns True whenever the query runs.
    ''' </summary>
    Public Overridable Function GetScadenProvvig(ByVal strDitta As String, ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT scaden.*, testmag.tm_numregom " & _
                     " FROM scaden LEFT JOIN testmag ON scaden.codditt = testmag.codditt " & _
                     " AND scaden.sc_dtsaldato = testmag.tm_datregom " & _
                     " AND scaden.sc_rgsaldato = testmag.tm_numregom " & _
                     " WHERE scaden.codditt = " & CStrSQL(strDitta) & _
                     " AND sc_conto = " & lConto & _
                     " AND sc_annpar = " & nAnnpar & _
                     " AND sc_alfpar = " & CStrSQL(strAlfpar) & _
                     " AND sc_numpar = " & lNumpar & _
                     " ORDER BY sc_numrata"

            dttOut = OpenRecordset(strSQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Reports whether at least one provvig row of origin 'X' exists for the company, using the
    ''' same default-aware date and agent filters as SimDelete.
    ''' </summary>
    Public Overridable Function SimCheck(ByVal strDitta As String, _
                                           ByVal strDatdocini As String, _
                                           ByVal strDatdocfin As String, _
                                           ByVal nAgenteini As Integer, _
                                           ByVal nAgentefin As Integer) As Boolean

        Dim strSQL As String = ""
        Dim dttProvvig As New DataTable


        Try

            ' TOP 1 is enough because only existence matters; pv_conto is selected just so that
            ' the query returns a column.
            strSQL = "SELECT TOP 1 pv_conto FROM provvig " & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND pv_origine = 'X'"

            ' The start date goes through NTSCDate before CDataSQL while the end goes in as text,
            ' matching the other pv_datdoc filters in this class.
            If NTSCDate(strDatdocini) <> NTSCDate(IntSetDate("01/01/1900")) Or NTSCDate(strDatdocfin) <> NTSCDate(IntSetDate("31/12/2099")) Then
                strSQL = strSQL & " AND pv_datdoc BETWEEN " & CDataSQL(NTSCDate(strDatdocini)) & " AND " & _
                                  CDataSQL(strDatdocfin)
            End If

            If nAgenteini <> 0 Or nAgentefin <> 9999 Then
                strSQL = strSQL & " AND pv_codage BETWEEN " & CStr(nAgenteini) & " AND " & CStr(nAgentefin)
            End If

            dttProvvig = OpenRecordset(strSQL)

            If dttProvvig.Rows.Count > 0 Then Return True Else Return False
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            ' The Finally empties the lookup table after the return value has been decided.
            dttProvvig.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Deletes the origin 'X' commission rows that SimCheck would detect for the same arguments,
    ''' using identical conditions. It returns True once the statement has run, whatever nRet holds.
    ''' </summary>
    Public Overridable Function SimDelete(ByVal strDitta As String, _
                                            ByVal strDatdocini As String, _
                                            ByVal strDatdocfin As String, _
                                            ByVal nAgenteini As Integer, _
                                            ByVal nAgentefin As Integer) As Boolean
        Dim strSQL As String = ""
        Dim nRet As Integer = 0

        Try


            ' There is no join to testmag here, so 'X' rows are removed even when their document
            ' header no longer exists.
            strSQL = "DELETE FROM provvig " & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND pv_origine = 'X'"

            If NTSCDate(strDatdocini) <> NTSCDate(IntSetDate("01/01/1900")) Or NTSCDate(strDatdocfin) <> NTSCDate(IntSetDate("31/12/2099")) Then
                strSQL = strSQL & " AND pv_datdoc BETWEEN " & CDataSQL(NTSCDate(strDatdocini)) & " AND " & _
                                  CDataSQL(strDatdocfin)
            End If

            If nAgenteini <> 0 Or nAgentefin <> 9999 Then
                strSQL = strSQL & " AND pv_codage BETWEEN " & CStr(nAgenteini) & " AND " & CStr(nAgentefin)
            End If

            nRet = Execute(strSQL)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

End Class
