' Builds SQL from its arguments, runs it on the DBAZI database through OpenRecordset, and returns
' the rows through a ByRef DataTable or DataSet; GetQueryStampaPDF instead returns only the SQL
' text. GetDataGriFilt filters nnchiam rows joined to attprevc and lookup tables, then fills empty
' description columns row by row through RitornaOrganig and rewrites time columns with
' ConvOra100Ora60. RitornaCalendarioDaIncaricato finds a calendar code via organig and tabcope and
' checks calop has it for the year, the same calop table RitornaCalendario reads before calend.
' Every method except RitornaOrganig rethrows errors as NTSException built by GestError with the
' failing SQL; RitornaOrganig passes the exception to GestError with oApp.ErrorLogFile and does
' not rethrow.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDCSGCHI
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns True with ds holding table FILTRI. A zero integer filter or a blank strFiltStatus
    ''' places no condition on that field, so only the company and the date range always apply.
    ''' </summary>
    Public Overridable Function GetDataGriFilt(ByVal strDitta As String, ByVal strFiltDataDa As String, ByVal strFiltDataA As String, ByVal nFiltTipoatt As Integer, ByVal nFiltTipochia As Integer, ByVal lFiltLead As Integer, ByVal strFiltStatus As String, ByVal nFiltZona As Integer, ByVal lFiltOperat As Integer, ByRef ds As DataSet) As Boolean

        ' Passed ByRef to RitornaOrganig, which assigns the table it opens, so the same variable
        ' is reused for every lookup in the loop.
        Dim dttOrg As New DataTable
        Dim i As Integer = 0
        Dim strSQL As String = ""
        Dim dtr As DataRow

        Try

            ' Selects every nnchiam column, the attprevc columns renamed with an op_ap prefix,
            ' lookup descriptions, and four empty-string columns (op_desopinc, op_desopresp,
            ' op_desrespcl, op_apdesopinc) that the loop fills later. LEFT JOINs keep a nnchiam
            ' row that has no match, and such a row appears once for each matching attprevc row.
            ' The tested date is ap_dataprev when ap_opinc is set, otherwise op_datchia: a row
            ' with no attprevc match has ap_opinc null, so its op_datchia must fall in the range.
            strSQL = "SELECT nnchiam.*, " & _
                     " ap_codattp as op_apcodattp, ap_commeca as op_apcommeca, ap_codcrac as op_apcodcrac, " & _
                     " ap_dataprev as op_apdataprev, ap_oraprev as op_aporaprev, ap_codlavo as op_apcodlavo, " & _
                     " ap_codtaco as op_apcodtaco, ap_opinc as op_apopinc, ap_codcena as op_apcodcena, " & _
                     " ap_contoca as op_apcontoca, ap_quant as op_apquant, ap_prezzo as op_apprezzo, " & _
                     " ap_valore as op_apvalore, ap_quantfa as op_apquantfa, ap_prezzofa as op_apprezzofa, " & _
                     " ap_valorefa as op_apvalorefa, ap_ultagg as op_apultagg, ap_libint1 as op_aplibint1, " & _
                     " ap_seqgiro as op_apseqgiro, ap_codtchi as op_apcodtchi, ap_idprepag as op_apidprepag, " & _
                     " ap_codart as op_apcodart, ap_codcfam as op_apcodcfam, ap_conferm as op_apconferm, " & _
                     " ap_flevas as op_apflevas, ap_libstr1 as op_aplibstr1, ap_luogo as op_apluogo, " & _
                     " ap_oggetto as op_apoggetto, ap_opnome as op_apopnome, ap_persona as op_appersona, " & _
                     " ap_tipoadde as op_aptipoadde, ap_tiporiga as op_aptiporiga, ap_unmis as op_apunmis, " & _
                     " ap_unmisfa as op_apunmisfa, attprevc.ap_note AS op_apnote, attprevc.ap_confermato as op_apconfermato, " & _
                     " le_descr1 AS op_descodlead, ar_descr AS op_descodart, tb_destchi AS op_descodtchi, tb_desprob AS op_descodprob, tb_desperv AS op_descodperv, commess.co_descr1 AS op_descommeca, tb_desmsos AS op_descodmsos, anagra.an_descr1 AS op_descontofat, anagra_1.an_descr1 AS op_descontofatf, tb_descena AS op_descodcena, tb_descfam AS op_descodcfam,  '' AS op_desopinc, '' AS op_desopresp, '' AS op_desrespcl, '' AS op_apdesopinc, op_datscad, op_orascad " & _
                     "FROM nnchiam LEFT JOIN attprevc ON nnchiam.codditt = attprevc.codditt AND nnchiam.op_codchia = attprevc.ap_codchia LEFT JOIN leads ON nnchiam.codditt = leads.codditt AND nnchiam.op_codlead = leads.le_codlead LEFT JOIN artico ON nnchiam.codditt = artico.codditt AND nnchiam.op_codart = artico.ar_codart LEFT JOIN tabperv ON nnchiam.codditt = tabperv.codditt AND nnchiam.op_codperv = tabperv.tb_codperv LEFT JOIN tabtchi ON nnchiam.codditt = tabtchi.codditt AND nnchiam.op_codtchi = tabtchi.tb_codtchi LEFT JOIN tabmsos ON nnchiam.codditt = tabmsos.codditt AND nnchiam.op_codmsos = tabmsos.tb_codmsos LEFT JOIN commess ON nnchiam.codditt = commess.codditt AND nnchiam.op_commeca = commess.co_comme LEFT JOIN tabcfam ON nnchiam.codditt = tabcfam.codditt AND nnchiam.op_codcfam = tabcfam.tb_codcfam LEFT JOIN tabcena ON nnchiam.codditt = tabcena.codditt AND nnchiam.op_codcena = tabcena.tb_codcena LEFT JOIN anagra ON nnchiam.codditt = anagra.codditt AND nnchiam.op_contofat = anagra.an_conto LEFT JOIN anagra As anagra_1 ON nnchiam.codditt = anagra_1.codditt AND nnchiam.op_contofatf = anagra_1.an_conto LEFT JOIN tabprob ON nnchiam.codditt = tabprob.codditt AND nnchiam.op_codprob = tabprob.tb_codprob " & _
                     "WHERE nnchiam.codditt = " & CStrSQL(strDitta) & " AND CASE WHEN attprevc.ap_opinc is null THEN nnchiam.op_datchia ELSE attprevc.ap_dataprev END BETWEEN " & CDataSQL(strFiltDataDa) & " AND " & CDataSQL(strFiltDataA)

            ' Uses the same CASE rule as the date: ap_codtchi when attprevc.ap_opinc is set,
            ' otherwise op_codtchi.
            If nFiltTipochia <> 0 Then
                strSQL = strSQL & "AND CASE WHEN attprevc.ap_opinc is null THEN nnchiam.op_codtchi ELSE attprevc.ap_codtchi END = " & CStr(nFiltTipochia)
            End If

            ' The parentheses make the OR group a single AND condition. For example, with
            ' lFiltOperat 7, a row whose ap_opinc is 3 and ap_opinc2 is 7 passes on the third
            ' branch. When ap_opinc is null, every branch reduces to op_opinc = 7.
            If lFiltOperat <> 0 Then
                strSQL = strSQL & "AND (CASE WHEN attprevc.ap_opinc is null THEN nnchiam.op_opinc ELSE attprevc.ap_opinc END = " & CStr(lFiltOperat) & " OR " & _
                                  "     CASE WHEN attprevc.ap_opinc is null THEN nnchiam.op_opinc ELSE attprevc.ap_opinc1 END = " & CStr(lFiltOperat) & " OR " & _
                                  "     CASE WHEN attprevc.ap_opinc is null THEN nnchiam.op_opinc ELSE attprevc.ap_opinc2 END = " & CStr(lFiltOperat) & " OR " & _
                                  "     CASE WHEN attprevc.ap_opinc is null THEN nnchiam.op_opinc ELSE attprevc.ap_opinc3 END = " & CStr(lFiltOperat) & " OR " & _
                                  "     CASE WHEN attprevc.ap_opinc is null THEN nnchiam.op_opinc ELSE attprevc.ap_opinc4 END = " & CStr(lFiltOperat) & " OR " & _
                                  "     CASE WHEN attprevc.ap_opinc is null THEN nnchiam.op_opinc ELSE attprevc.ap_opinc5 END = " & CStr(lFiltOperat) & " OR " & _
                                  "     CASE WHEN attprevc.ap_opinc is null THEN nnchiam.op_opinc ELSE attprevc.ap_opinc6 END = " & CStr(lFiltOperat) & " OR " & _
                                  "     CASE WHEN attprevc.ap_opinc is null THEN nnchiam.op_opinc ELSE attprevc.ap_opinc7 END = " & CStr(lFiltOperat) & " OR " & _
                                  "     CASE WHEN attprevc.ap_opinc is null THEN nnchiam.op_opinc ELSE attprevc.ap_opinc8 END = " & CStr(lFiltOperat) & ") "
            End If

            ' Compares the attprevc column directly, so a nonzero value excludes nnchiam rows with
            ' no attprevc match, because a NULL comparison is not true.
            If nFiltTipoatt <> 0 Then
                strSQL = strSQL & "AND attprevc.ap_codtaco = " & CStr(nFiltTipoatt)
            End If

            If lFiltLead <> 0 Then
                strSQL = strSQL & "AND nnchiam.op_codlead = " & CStr(lFiltLead)
            End If

            ' The zone is read from the joined leads row, so a nonzero value drops rows with no
            ' matching lead.
            If nFiltZona <> 0 Then
                strSQL = strSQL & "AND leads.le_zona = " & CStr(nFiltZona)
            End If

            ' "A" keeps rows whose op_status is neither C nor Z and whose ap_flevas is C or null;
            ' a null ap_flevas also covers rows with no attprevc match. Any other nonblank value
            ' keeps only C or Z statuses.
            If strFiltStatus.Trim <> "" Then
                If strFiltStatus = "A" Then
                    strSQL = strSQL & "AND nnchiam.op_status NOT IN ('C', 'Z') " & _
                            " AND (attprevc.ap_flevas = 'C' OR attprevc.ap_flevas is null)"
                Else
                    strSQL = strSQL & "AND nnchiam.op_status IN ('C', 'Z')"
                End If
            End If

            ' Assigns a new DataSet to the ByRef ds, replacing whatever the caller passed in.
            ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "FILTRI")
            ' For each nonzero operator code (op_opinc, op_opresp, op_respcl, op_apopinc), the
            ' matching placeholder column receives og_descont and og_descont2 from organig, each
            ' trimmed and joined by one space. For example, "ABC " and " DEF" give "ABC DEF". A
            ' zero code or a missing organig row leaves the empty string.
            For i = 0 To ds.Tables("FILTRI").Rows.Count - 1
                dtr = ds.Tables("FILTRI").Rows(i)
                '-- Oper. Inc.
                If NTSCInt(dtr("op_opinc")) <> 0 Then
                    If RitornaOrganig(strDitta, NTSCInt(dtr("op_opinc")), dttOrg) Then
                        ds.Tables("FILTRI").Rows(i).Item("op_desopinc") = NTSCStr(dttOrg.Rows(0).Item("og_descont")).Trim & " " & NTSCStr(dttOrg.Rows(0).Item("og_descont2")).Trim
                    End If
                    ' Clear and Dispose run after every lookup, whether it succeeded or not; the
                    ' next RitornaOrganig call assigns its own table to dttOrg.
                    dttOrg.Clear()
                    dttOrg.Dispose()
                End If
                If NTSCInt(dtr("op_opresp")) <> 0 Then
                    If RitornaOrganig(strDitta, NTSCInt(dtr("op_opresp")), dttOrg) Then
                        ds.Tables("FILTRI").Rows(i).Item("op_desopresp") = NTSCStr(dttOrg.Rows(0).Item("og_descont")).Trim & " " & NTSCStr(dttOrg.Rows(0).Item("og_descont2")).Trim
                    End If
                    dttOrg.Clear()
                    dttOrg.Dispose()
                End If
                If NTSCInt(dtr("op_respcl")) <> 0 Then
                    If RitornaOrganig(strDitta, NTSCInt(dtr("op_respcl")), dttOrg) Then
                        ds.Tables("FILTRI").Rows(i).Item("op_desrespcl") = NTSCStr(dttOrg.Rows(0).Item("og_descont")).Trim & " " & NTSCStr(dttOrg.Rows(0).Item("og_descont2")).Trim
                    End If
                    dttOrg.Clear()
                    dttOrg.Dispose()
                End If
                If NTSCInt(dtr("op_apopinc")) <> 0 Then
                    If RitornaOrganig(strDitta, NTSCInt(dtr("op_apopinc")), dttOrg) Then
                        ds.Tables("FILTRI").Rows(i).Item("op_apdesopinc") = NTSCStr(dttOrg.Rows(0).Item("og_descont")).Trim & " " & NTSCStr(dttOrg.Rows(0).Item("og_descont2")).Trim
                    End If
                    dttOrg.Clear()
                    dttOrg.Dispose()
                End If

                ' Only nonzero op_aporaprev and op_orascad values are passed through
                ' ConvOra100Ora60; zero stays as read.
                If NTSCDec(dtr("op_aporaprev")) <> 0 Then ds.Tables("FILTRI").Rows(i).Item("op_aporaprev") = ConvOra100Ora60(NTSCDec(dtr("op_aporaprev")))
                If NTSCDec(dtr("op_orascad")) <> 0 Then ds.Tables("FILTRI").Rows(i).Item("op_orascad") = ConvOra100Ora60(NTSCDec(dtr("op_orascad")))
                dtr = Nothing
            Next i

            ' Marks the filled descriptions and converted times as unchanged, so the returned rows
            ' report no pending modifications.
            ds.Tables("FILTRI").AcceptChanges()

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns True when organig has at least one row for the company and og_progr, leaving them in
    ''' dttTmp; callers read only row 0. When no row matches, dttTmp is cleared and disposed and
    ''' False is returned.
    ''' </summary>
    Public Overridable Function RitornaOrganig(ByVal strDitta As String, ByVal lProgr As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM organig WHERE codditt = " & CStrSQL(strDitta) & " AND og_progr = " & lProgr

            dttTmp = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If

            Return True

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Returns True with dsOut table NNMODRICH. Generic rows are always included: one with an empty
    ''' nnm_codartp matches any article, and one with a zero nnm_codtaco matches any type. For
    ''' example, strCodart "X1" and nCodtaco 4 match nnm_codartp "X1" or "", and nnm_codtaco 4 or 0.
    ''' Every row starts with xx_seleziona 'N'. xx_codtaco holds tb_destaco, or 'Generici' when no
    ''' tabtaco row matches.
    ''' </summary>
    Public Overridable Function GetModRich(ByVal strDitta As String, ByVal strCodart As String, ByVal nCodtaco As Integer, ByRef dsOut As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT 'N' as xx_seleziona, nnmodrich.*, ISNULL(tb_destaco, 'Generici') as xx_codtaco " & _
                     " FROM nnmodrich LEFT JOIN tabtaco ON nnmodrich.codditt = tabtaco.codditt AND  nnmodrich.nnm_codtaco = tabtaco.tb_codtaco " & _
                     " WHERE nnmodrich.codditt = " & CStrSQL(strDitta) & " AND (nnm_codartp = " & CStrSQL(strCodart) & " OR nnm_codartp = '') " & _
                     " AND (nnm_codtaco = " & nCodtaco & " OR nnm_codtaco = 0) ORDER BY nnm_codrich, nnm_codtaco, nnm_codartp, nnm_codart"

            dsOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "NNMODRICH")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Builds the query but does not run it. nTipoStampa 1 takes attivita from ap_codattp, joins
    ''' attprevc and filters on lAttprevc. Value 3 does the same with attconsc, ac_codattc and
    ''' lAttconsc. Value 2 returns the constant 0 with no extra join or filter, and the unused
    ''' activity argument is ignored.
    ''' </summary>
    Public Overridable Function GetQueryStampaPDF(ByVal strDitta As String, ByVal nTipoStampa As Integer, ByVal lCodchia As Integer, ByVal lAttprevc As Integer, ByVal lAttconsc As Integer) As String
        Dim strSQL As String = ""
        Dim strFrom As String = ""

        Try

            '/* LEAD */
            strFrom = "SELECT op_codchia AS codchia, op_codlead AS le_codlead, op_conto AS conto, CASE WHEN le_agente IS NULL THEN 0 ELSE le_agente END AS agente, CASE WHEN og_progr IS NULL THEN 0 ELSE og_progr END AS tecnico," & _
                         IIf(nTipoStampa = 1, " ap_codattp", "").ToString & _
                         IIf(nTipoStampa = 2, " 0", "").ToString & _
                         IIf(nTipoStampa = 3, " ac_codattc", "").ToString & _
                         " AS attivita" & _
                      " FROM nnchiam LEFT JOIN leads ON nnchiam.codditt = leads.codditt AND nnchiam.op_codlead = leads.le_codlead" & _
                      " LEFT JOIN organig ON nnchiam.codditt = organig.codditt AND nnchiam.op_opinc = organig.og_progr"

            '/* ATTIVITA' AGGIUNTIVE */
            Select Case nTipoStampa
                Case 1 ' ATTIVITA PREVISTE
                    strFrom = strFrom & " LEFT JOIN attprevc ON nnchiam.codditt = attprevc.codditt AND nnchiam.op_codchia = attprevc.ap_codchia"
                Case 3 ' ATTIVITA CONSUNTIVE
                    strFrom = strFrom & " LEFT JOIN attconsc ON nnchiam.codditt = attconsc.codditt AND nnchiam.op_codchia = attconsc.ac_codchia"
            End Select

            ' Every print type filters on the company and on op_codchia = lCodchia; the activity
            ' condition is added after it.
            strFrom = strFrom & " WHERE nnchiam.codditt = " & CStrSQL(strDitta) & " AND op_codchia = " & CStr(lCodchia)

            '/* ATTIVITA' AGGIUNTIVE (PART 2) */
            Select Case nTipoStampa
                Case 1 ' ATTIVITA PREVISTE
                    strFrom = strFrom & " AND ap_codattp = " & CStr(lAttprevc)
                Case 3 ' ATTIVITA CONSUNTIVE
                    strFrom = strFrom & " AND ac_codattc = " & CStr(lAttconsc)
            End Select

            strSQL = strFrom
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strFrom, oApp.InfoError, "", False))
        End Try
        ' Sits after the Try, so it returns the built text only when no exception was rethrown.
        Return strSQL
    End Function

    ''' <summary>
    ''' Always returns True, even when no row matches, so callers must check dttOut.Rows.Count. The
    ''' match needs the company, mc_codart, mc_matric and exactly that mc_dataril date, and at most
    ''' one row comes back.
    ''' </summary>
    Public Overridable Function GetNnmatrcont(ByVal strDitta As String, ByVal strCodart As String, ByVal strMatric As String, ByVal strDtRil As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TOP 1 * " & _
                     " FROM nnmatrcont " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                       " AND mc_codart = " & CStrSQL(strCodart) & _
                       " AND mc_matric = " & CStrSQL(strMatric) & _
                       " AND mc_dataril = " & CDataSQL(strDtRil)

            dttOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Looks for a nnchiam row for the lead and call type whose status is neither C nor Z. A blank
    ''' strCodart or strMatric1 requires the column to be NULL rather than dropping the condition,
    ''' so a row holding an empty string there does not match. On a hit it returns True with that
    ''' row and its type and article descriptions in dttTmp; otherwise the table is disposed and
    ''' False is returned.
    ''' </summary>
    Public Overridable Function CheckEsistenzaChiamataAperta(ByVal strDitta As String, ByVal lCodlead As Integer, ByVal strCodart As String, ByVal strMatric1 As String, ByVal nCodtchi As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""
        Try

            strSQL = "SELECT TOP 1 op_codchia, op_status, op_codtchi, op_oggetto, tb_destchi, ar_descr FROM nnchiam " & _
                      "LEFT JOIN tabtchi ON nnchiam.codditt = tabtchi.codditt AND nnchiam.op_codtchi = tabtchi.tb_codtchi " & _
                      "LEFT JOIN artico ON nnchiam.codditt = artico.codditt AND nnchiam.op_codart = artico.ar_codart " & _
                      "WHERE nnchiam.codditt = " & CStrSQL(strDitta) & _
                        " AND op_codlead = " & lCodlead & " AND op_status NOT IN ('C', 'Z') AND op_codtchi = " & nCodtchi & _
                        IIf(strCodart.Trim <> "", " AND op_codart = " & CStrSQL(strCodart), " AND op_codart IS NULL").ToString & _
                        IIf(strMatric1.Trim <> "", " AND op_matric1 = " & CStrSQL(strMatric1), " AND op_matric1 IS NULL").ToString
            dttTmp = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
            If dttTmp.Rows.Count > 0 Then
                Return True
            Else
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Reads calop first; if it has no row for the calendar code and year, the method returns False
    ''' and never assigns dttCalend. Otherwise dttCalend receives every calend row for the same code
    ''' and year and True is returned, even if there are none.
    ''' </summary>
    Public Overridable Function RitornaCalendario(ByVal strDitta As String, ByVal nCodcal As Integer, ByVal nAnno As Integer, ByRef dttCalop As DataTable, ByRef dttCalend As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * " & _
                     "FROM calop " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codcal = " & CStr(nCodcal) & " AND tb_anno = " & CStr(nAnno) & " " & _
                     "ORDER BY codditt, tb_codcal, tb_anno"

            dttCalop = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttCalop.Rows.Count = 0 Then
                dttCalop.Clear()
                dttCalop.Dispose()
                Return False
            End If

            ' The same strSQL variable now holds the calend query, so an error here reports that
            ' text to GestError.
            strSQL = "SELECT * " & _
                     "FROM calend " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " AND ca_codcal = " & CStr(nCodcal) & " AND ca_anno = " & CStr(nAnno)

            dttCalend = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Resolves the operator's calendar through organig.og_codcope to tabcope.tb_opcodcale,
    ''' accepting only positive codes, and writes it into the ByRef nCodcal. It then returns True
    ''' only if calop has that calendar for nAnno. When that last check fails, nCodcal has already
    ''' been overwritten even though the result is False.
    ''' </summary>
    Public Overridable Function RitornaCalendarioDaIncaricato(ByVal strDitta As String, ByVal lOpinc As Integer, ByRef nCodcal As Integer, ByVal nAnno As Integer) As Boolean
        Dim dttTmp As New DataTable
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tb_opcodcale " & _
                     "FROM organig INNER JOIN tabcope ON organig.codditt = tabcope.codditt AND organig.og_codcope = tabcope.tb_codcope " & _
                     "WHERE organig.codditt = " & CStrSQL(strDitta) & " AND og_progr = " & CStr(lOpinc) & _
                        " AND og_codcope > 0 AND tb_opcodcale > 0"

            dttTmp = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttTmp.Rows.Count = 0 Then
                Return False
            End If

            If dttTmp.Rows(0).Item("tb_opcodcale") Is System.DBNull.Value Then
                Return False
            End If

            ' This assignment reaches the caller through ByRef before the year check runs.
            nCodcal = NTSCInt(dttTmp.Rows(0).Item("tb_opcodcale"))

            dttTmp.Clear()
            dttTmp.Dispose()

            strSQL = "SELECT tb_codcal " & _
                     "FROM calop " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codcal = " & CStr(nCodcal) & " AND tb_anno = " & CStr(nAnno)

            ' Only the row count of this result is used; the table itself is not kept.
            If Me.OpenRecordset(strSQL, DBTIPO.DBAZI).Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            ' Runs on every exit, including the early False returns, so dttTmp is released however
            ' the method ends.
            dttTmp.Clear()
            dttTmp.Dispose()
        End Try
    End Function

End Class
