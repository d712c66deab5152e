''' <summary>
''' Builds and runs the T-SQL for a driver-based redistribution of amounts within one group code
''' (nCodgrua), year code (nEscompg) and revision, optionally narrowed to one company. Base rows are
''' written to cacoefcdc from three sources: budget lines, accounting movements, or amounts already
''' distributed into capesidr. GetImportiDaRibaltare then reads those base rows back. Destination
''' measures or values come from cenamesi, budget rows or movements; ScriviRibaltamenti inserts the
''' distributed rows into capesidr, and AggCaBudget rebuilds cabudget from capesidr.
''' CancellaPrecedenteElaborazione removes the cacoefcdc and capesidr rows a new run would otherwise
''' add to, and each method rethrows failures as an NTSException built by GestError.
''' </summary>
Public Class CLDCXRIBA
    Inherits CLD__BASE

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Returns the highest coe_progr in the whole cacoefcdc table, with no company, group or
    ''' revision filter.
    ''' </summary>
    Public Overridable Function GetMaxCacoefcdcProgr() As Integer
        Dim dttOut As New DataTable
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT max(coe_progr) as prg FROM cacoefcdc"
            dttOut = OpenRecordset(strSQL)

            ' An aggregate without GROUP BY yields one row even on an empty table, so this test
            ' only guards an empty result set. On an empty table that single row holds NULL, and
            ' the value returned is whatever NTSCInt makes of it.
            If dttOut.Rows.Count > 0 Then
                Return NTSCInt(dttOut.Rows(0).Item("prg"))
            Else
                Return 0
            End If

        Catch ex As Exception
            ' GestError receives the exception, this object, the SQL text being run and the
            ' application error info; its result becomes the NTSException that callers see.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as GetMaxCacoefcdcProgr, here on pd_progr in capesidr, the column that
    ''' ScriviRibaltamenti passes aside when building its INSERT statements.
    ''' </summary>
    Public Overridable Function GetMaxCapesidrProgr() As Integer
        Dim dttOut As New DataTable
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT max(pd_progr) as prg FROM capesidr"
            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count > 0 Then
                Return NTSCInt(dttOut.Rows(0).Item("prg"))
            Else
                Return 0
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Fills dttOut with the tabanaz rows of the companies in group nCodgrua. The result is True
    ''' whenever no exception occurs, so callers must look at the row count to know whether anything
    ''' matched.
    ''' </summary>
    Public Overridable Function GetDitteDaGruppo(ByVal strDitta As String, ByVal nCodgrua As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM tabanaz WHERE tb_azcodgrua = " & nCodgrua.ToString
            ' An empty strDitta means all companies of the group; otherwise the code is passed
            ' through CStrSQL, as every string value in this class is before it enters the SQL
            ' text.
            If strDitta <> "" Then strSQL &= " AND codditt = " & CStrSQL(strDitta)
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Fills dttOut with the carevis rows for one group, year code and revision. An empty table
    ''' means that combination has no revision row; True is returned regardless of the row count.
    ''' </summary>
    Public Overridable Function ValCarevis(ByVal nCodgrua As Integer, ByVal nEscompg As Integer, _
                                           ByVal nRevis As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM carevis WHERE rev_codgrua = " & nCodgrua.ToString & " AND rev_escompg = " & nEscompg.ToString & _
                     " AND rev_rev = " & nRevis.ToString
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes what an earlier run wrote for the same group, year code, revision and month range:
    ''' cacoefcdc base rows and capesidr distributed rows. strTipoelab selects the work: R skips the
    ''' cacoefcdc delete, G skips the capesidr delete, and any other value runs both. The deleted
    ''' row count lands in nRet and is not used.
    ''' </summary>
    Public Overridable Function CancellaPrecedenteElaborazione(ByVal strDitta As String, ByVal strTiporkOrig As String, _
                                                               ByVal nCodgrua As Integer, ByVal nEscompg As Integer, _
                                                               ByVal strElabConsPrev As String, ByVal strTipoelab As String, _
                                                               ByVal strDataDa As String, ByVal strDataA As String, _
                                                               ByVal strTiporkDest As String, ByVal strCoddica As String, _
                                                               ByVal nRev As Integer, ByVal strTipcenaDest As String) As Boolean
        Dim strSQL As String = ""
        Dim nRet As Integer = 0

        Try
            'cancellazione destinazione importi
            If strTipoelab <> "R" Then
                ' T-SQL DELETE with a FROM clause. The join to tabanaz limits deletion to rows
                ' whose company belongs to the group, and only base rows of type E whose
                ' coe_ttipcena equals strTiporkOrig are removed.
                strSQL = "DELETE cacoefcdc " & _
                         " FROM cacoefcdc INNER JOIN tabanaz ON cacoefcdc.codditt = tabanaz.codditt AND cacoefcdc.coe_codgrua = tabanaz.tb_azcodgrua " & _
                         " WHERE coe_tipork = 'E' AND coe_ttipcena = " & CStrSQL(strTiporkOrig) & _
                         " AND coe_codgrua = " & nCodgrua.ToString & _
                         " AND coe_escompg = " & nEscompg.ToString & _
                         " AND coe_rev = " & nRev.ToString

                ' T drops the budget/actual condition so both kinds of base rows go. Any other
                ' value, such as the B or C the generators write, deletes only that kind.
                If strElabConsPrev <> "T" Then strSQL &= " AND coe_budcons = " & CStrSQL(strElabConsPrev)

                If strDitta <> "" Then strSQL &= " AND cacoefcdc.codditt = " & CStrSQL(strDitta)

                ' Rows are chosen by a period key of year*100+month because year and month are
                ' stored in separate columns. A run from month 11 of year Y to month 2 of Y+1
                ' gives BETWEEN Y*100+11 AND (Y+1)*100+2. This ordering holds because a month
                ' always fits in two digits.
                strSQL &= " AND (coe_anno * 100) + coe_mese BETWEEN " & (NTSCDate(strDataDa).Year * 100 + NTSCDate(strDataDa).Month).ToString & " AND " & (NTSCDate(strDataA).Year * 100 + NTSCDate(strDataA).Month).ToString

                nRet = Execute(strSQL)
            End If

            If strTipoelab <> "G" Then
                ' capesidr rows are joined to their destination type in tabtcdc, their year code
                ' in tabesco and their company in tabanaz. The LEFT JOINs reach the source centre
                ' and its type. The last condition keeps rows whose source centre has type
                ' strTiporkOrig, or rows with no source centre at all, where the LEFT JOIN gives
                ' NULL and isnull turns it into 0.
                strSQL = "DELETE capesidr " & _
                         " FROM capesidr INNER JOIN tabtcdc ON capesidr.pd_codtcdc = tabtcdc.tb_codtcdc " & _
                         " INNER JOIN tabesco ON capesidr.codditt = tabesco.codditt AND capesidr.pd_escompg = tabesco.tb_codescg " & _
                         " INNER JOIN tabanaz ON capesidr.codditt = tabanaz.codditt AND capesidr.pd_codgrua = tabanaz.tb_azcodgrua " & _
                         " LEFT JOIN tabcena ON capesidr.codditt = tabcena.codditt AND capesidr.pd_codcenaori = tabcena.tb_codcena " & _
                         " LEFT JOIN tabtcdc as tcdc1 on tabcena.tb_codtcdc = tcdc1.tb_codtcdc " & _
                         " WHERE pd_codgrua = " & nCodgrua.ToString & _
                         " AND pd_escompg = " & nEscompg.ToString & _
                         " AND pd_tipork = " & CStrSQL(strTiporkDest) & _
                         " AND pd_rev = " & nRev.ToString & _
                         " AND (tcdc1.tb_ttipcena = " & CStrSQL(strTiporkOrig) & " OR isnull(tabcena.tb_codcena, 0) = 0) "

                ' An asterisk leaves the destination type unfiltered. C also accepts P, the same
                ' pair that GeneraBaseRibaltamentiDaRibaltamenti accepts for non-C types. Any
                ' other value must match tb_ttipcena exactly.
                If strTipcenaDest = "*" Then

                ElseIf strTipcenaDest = "C" Then
                    strSQL &= " AND (tabtcdc.tb_ttipcena = 'C' OR tabtcdc.tb_ttipcena = 'P')"
                Else
                    strSQL &= " AND tabtcdc.tb_ttipcena = " & CStrSQL(strTipcenaDest)
                End If

                If strElabConsPrev <> "T" Then strSQL &= " AND pd_budcons = " & CStrSQL(strElabConsPrev)

                'destinazione driver intermedio
                If strTiporkDest = "Z" Then strSQL &= " AND pd_coddica = " & CStrSQL(strCoddica)

                If strDitta <> "" Then strSQL &= " AND capesidr.codditt = " & CStrSQL(strDitta)

                ' Same period key as the first delete, here applied to pd_anno and pd_mese.
                strSQL &= " AND (pd_anno * 100) + pd_mese BETWEEN " & (NTSCDate(strDataDa).Year * 100 + NTSCDate(strDataDa).Month).ToString & " AND " & (NTSCDate(strDataA).Year * 100 + NTSCDate(strDataA).Month).ToString

                nRet = Execute(strSQL)
            End If

            ' True is returned even when nothing was deleted; only an exception signals failure.
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Builds base rows from budget values. Each cabudget line of type E is taken when its scheme
    ''' line (caschebud) has cost-centre type strTiporkOrig and a non-empty driver. The lines are
    ''' summed per company, centre, year code, year, month and driver, then inserted into cacoefcdc
    ''' with coe_budcons B and every flag set to N.
    ''' </summary>
    Public Overridable Function GeneraBaseRibaltamentiDaBudget(ByVal strDitta As String, ByVal strTiporkOrig As String, ByVal nCodgrua As Integer, ByVal nEscompg As Integer, ByVal strDataDa As String, ByVal strDataA As String, ByVal nRev As Integer) As Boolean
        Dim strSQL As String = ""
        Dim nRet As Integer = 0

        Try
            ' The sign comes from the scheme line: pb_darave D adds and anything else subtracts,
            ' so a debit of 100 and a credit of 30 on the same centre and month give coe_importo
            ' 70. coe_ttipcena is filled with the strTiporkOrig constant, so each base row records
            ' the origin type it was built for.
            strSQL = "INSERT INTO cacoefcdc (codditt, coe_tipork, coe_ttipcena, " & _
                     " coe_codcena, coe_codgrua, coe_escompg, coe_escomp, coe_anno, coe_mese, " & _
                     " coe_rev, coe_coddriv, coe_budcons, coe_importo, coe_qta, coe_darib, " & _
                     " coe_okcomm, coe_okcfam, coe_okdivi, coe_okstab, coe_okarti, coe_okcli) " & _
                     " SELECT cabudget.codditt, bu_tipork, " & CStrSQL(strTiporkOrig) & ", " & _
                     " bu_codcena, bu_codgrua, bu_escompg, bu_escomp, bu_anno, bu_mese, " & _
                     " bu_rev, bu_coddriv, 'B', sum(bu_val * CASE WHEN pb_darave = 'D' THEN 1 ELSE -1 END), " & _
                     " sum(bu_qta * CASE WHEN pb_darave = 'D' THEN 1 ELSE -1 END), 'N', " & _
                     " 'N', 'N', 'N', 'N', 'N', 'N' " & _
                     " FROM cabudget INNER JOIN caschebud ON cabudget.bu_riga = caschebud.pb_riga " & _
                     " AND cabudget.bu_rev = caschebud.pb_rev AND cabudget.bu_escompg = caschebud.pb_escompg " & _
                     " AND cabudget.bu_codtcdc = caschebud.pb_codtcdc AND cabudget.bu_coddica = caschebud.pb_coddica " & _
                     " AND cabudget.bu_tipork = caschebud.pb_tipork AND cabudget.bu_codgrua = caschebud.pb_codgrua " & _
                     " INNER JOIN tabtcdc ON cabudget.bu_codtcdc = tabtcdc.tb_codtcdc " & _
                     " INNER JOIN tabanaz ON cabudget.codditt = tabanaz.codditt AND cabudget.bu_codgrua = tabanaz.tb_azcodgrua " & _
                     " WHERE bu_tipovoc IN ('I', 'R', 'F') AND bu_tipork = 'E' " & _
                     " AND tabtcdc.tb_tipork = 'E' " & _
                     " AND tabtcdc.tb_ttipcena = " & CStrSQL(strTiporkOrig) & _
                     " AND bu_codgrua = " & nCodgrua.ToString & _
                     " AND bu_escompg = " & nEscompg.ToString & _
                     " AND bu_rev = " & nRev.ToString & _
                     " AND isnull(bu_coddriv, '') <> ''"

            ' Without a company filter, every company of the group contributes through the tabanaz
            ' join.
            If strDitta <> "" Then strSQL &= " AND cabudget.codditt = " & CStrSQL(strDitta)

            strSQL &= " AND (bu_anno * 100) + bu_mese BETWEEN " & (NTSCDate(strDataDa).Year * 100 + NTSCDate(strDataDa).Month).ToString & " AND " & (NTSCDate(strDataA).Year * 100 + NTSCDate(strDataA).Month).ToString

            ' bu_escomp is grouped alongside bu_escompg, so a separate base row is produced for
            ' each distinct bu_escomp within the same month and driver.
            strSQL &= " GROUP BY cabudget.codditt, bu_tipork, bu_codcena, bu_codgrua, bu_escompg, " & _
                      " bu_rev,  bu_escomp, bu_anno, bu_mese, bu_coddriv HAVING sum(bu_val) <> 0"

            nRet = Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Builds base rows from accounting movements in busvw_priana2. Movements are taken on accounts
    ''' linked through calinkpcon to scheme lines of type E that have a driver. They are summed per
    ''' company, centre, driver and start month, then inserted into cacoefcdc with coe_budcons C.
    ''' </summary>
    Public Overridable Function GeneraBaseRibaltamentiDaMovimenti(ByVal strDitta As String, ByVal strTiporkOrig As String, ByVal nCodgrua As Integer, ByVal nEscompg As Integer, ByVal strDataDa As String, ByVal strDataA As String, ByVal nRev As Integer, ByVal strPnInt As String) As Boolean
        Dim strSQL As String = ""
        Dim nRet As Integer = 0

        Try
            ' Year and month come from pac_datini, while the range filter below applies to the
            ' registration date pa2_datreg. A movement is therefore included by its registration
            ' date but filed under its start month.
            strSQL = "INSERT INTO cacoefcdc (codditt, coe_tipork, coe_ttipcena, " & _
                     " coe_codcena, coe_codgrua, coe_escompg, coe_escomp, coe_anno, coe_mese, " & _
                     " coe_rev, coe_coddriv, coe_budcons, coe_importo, coe_qta, coe_darib, " & _
                     " coe_okcomm, coe_okcfam, coe_okdivi, coe_okstab, coe_okarti, coe_okcli) " & _
                     " SELECT busvw_priana2.codditt, pb_tipork, " & CStrSQL(strTiporkOrig) & ", " & _
                     " pa2_codcena, pb_codgrua, pb_escompg, pa2_escomp, year(pac_datini), month(pac_datini), " & _
                     " pb_rev, pb_coddriv, 'C', sum(pac_importo), sum(pac_quant), 'N', "

            ' Only for origin type P, each base row records which details the movement already
            ' carries. A flag is S when pa2_commeca, pa2_codcfam, pa2_coddivi, pa2_codstab,
            ' pa2_codart or pa2_codcli holds a non-zero or non-blank value. GetImportiDaRibaltare
            ' later reads these flags to leave out amounts for a destination the movement already
            ' has.
            If strTiporkOrig = "P" Then
                strSQL &= " CASE WHEN pa2_commeca <> 0 THEN 'S' ELSE 'N' END, " & _
                         " CASE WHEN pa2_codcfam <> ' ' THEN 'S' ELSE 'N' END, " & _
                         " CASE WHEN pa2_coddivi <> 0 THEN 'S' ELSE 'N' END, " & _
                         " CASE WHEN pa2_codstab <> 0 THEN 'S' ELSE 'N' END, " & _
                         " CASE WHEN pa2_codart <> ' ' THEN 'S' ELSE 'N' END, " & _
                         " CASE WHEN pa2_codcli <> 0 THEN 'S' ELSE 'N' END "
            Else
                strSQL &= "'N', 'N', 'N', 'N', 'N', 'N'"
            End If

            ' Join chain: scheme line, then its account links, then the companies of the group,
            ' then each company's year code, then the movements on the linked account and chart of
            ' accounts, then the scheme's cost-centre type. Finally the movement's centre is
            ' joined, and it must belong to that same type.
            strSQL &= " FROM (((((caschebud INNER JOIN calinkpcon ON caschebud.pb_tipork = calinkpcon.pbc_tipork " & _
                      " AND caschebud.pb_codgrua = calinkpcon.pbc_codgrua AND caschebud.pb_escompg = calinkpcon.pbc_escompg " & _
                      " AND caschebud.pb_rev = calinkpcon.pbc_rev AND caschebud.pb_riga = calinkpcon.pbc_riga " & _
                      " AND caschebud.pb_codtcdc = calinkpcon.pbc_codtcdc AND caschebud.pb_coddica = calinkpcon.pbc_coddica) " & _
                      " INNER JOIN tabanaz ON caschebud.pb_codgrua = tabanaz.tb_azcodgrua) " & _
                      " INNER JOIN tabesco ON tabanaz.codditt = tabesco.codditt AND tabesco.tb_codescg = caschebud.pb_escompg) " & _
                      " INNER JOIN busvw_priana2 ON busvw_priana2.codditt = tabanaz.codditt " & _
                      " AND busvw_priana2.pa2_escomp = tabesco.tb_codesco AND busvw_priana2.pa2_conto = calinkpcon.pbc_contoca " & _
                      " AND tabanaz.tb_azcodpcca = calinkpcon.pbc_codpcca) " & _
                      " INNER JOIN tabtcdc ON caschebud.pb_codtcdc = tabtcdc.tb_codtcdc) " & _
                      "INNER JOIN tabcena ON busvw_priana2.codditt = tabcena.codditt AND busvw_priana2.pa2_codcena = tabcena.tb_codcena " & _
                      " AND tabcena.tb_codtcdc = tabtcdc.tb_codtcdc " & _
                      " WHERE pb_tipovoc IN ('I', 'R', 'F') AND pb_tipork = 'E' " & _
                      " AND tabtcdc.tb_tipork = 'E' " & _
                      " AND tabtcdc.tb_ttipcena = " & CStrSQL(strTiporkOrig) & _
                      " AND pb_codgrua = " & nCodgrua.ToString & _
                      " AND pb_escompg = " & nEscompg.ToString & _
                      " AND pb_rev = " & nRev.ToString & _
                      " AND isnull(pb_coddriv, '') <> '' AND pa2_datreg BETWEEN " & CDataSQL(strDataDa) & " AND " & CDataSQL(strDataA)

            ' The company filter sits on busvw_priana2, since companies are reached through the
            ' group rather than from the scheme.
            If strDitta <> "" Then strSQL &= " AND busvw_priana2.codditt = " & CStrSQL(strDitta)

            ' E disables the pa2_integr condition; any other value keeps only movements carrying
            ' that value.
            If strPnInt <> "E" Then strSQL &= " AND pa2_integr = " & CStrSQL(strPnInt)

            ' For type P the CASE expressions are repeated in GROUP BY because SQL Server requires
            ' every non-aggregated selected expression to be grouped. For other types the flags
            ' are constants and need no grouping. So, for type P, a centre with movements both
            ' with and without a commessa gives two base rows for the same month.
            strSQL &= " GROUP BY busvw_priana2.codditt, pb_tipork, pa2_codcena, pb_codgrua, pb_escompg, pb_rev, " & _
                      " pa2_escomp, year(pac_datini), month(pac_datini), pb_coddriv "
            If strTiporkOrig = "P" Then
                strSQL &= ", CASE WHEN pa2_commeca <> 0 THEN 'S' ELSE 'N' END, " & _
                          " CASE WHEN pa2_codcfam <> ' ' THEN 'S' ELSE 'N' END, " & _
                          " CASE WHEN pa2_coddivi <> 0 THEN 'S' ELSE 'N' END, " & _
                          " CASE WHEN pa2_codstab <> 0 THEN 'S' ELSE 'N' END, " & _
                          " CASE WHEN pa2_codart <> ' ' THEN 'S' ELSE 'N' END, " & _
                          " CASE WHEN pa2_codcli <> 0 THEN 'S' ELSE 'N' END "
            End If
            ' Groups whose amount sums to zero are dropped, even if their quantity does not.
            strSQL &= " HAVING sum(pac_importo) <> 0"

            nRet = Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Entry point with the destination type defaulted to E. CheckInvokeCustomFunction receives all
    ''' nine arguments; if a custom function handles the call, its result is returned instead.
    ''' </summary>
    Public Overridable Function GeneraBaseRibaltamentiDaRibaltamenti(ByVal strDitta As String, ByVal strTiporkOrig As String, _
                                                                     ByVal nCodgrua As Integer, ByVal nEscompg As Integer, _
                                                                     ByVal strDataDa As String, ByVal strDataA As String, _
                                                                     ByVal nRev As Integer, ByVal bConsuntivo As Boolean, _
                                                                     ByVal strTipork As String) As Boolean
        Try
            Dim pvarItem As Object = Nothing
            Dim arrParams As New ArrayList(New Object() {strDitta, strTiporkOrig, nCodgrua, nEscompg, strDataDa, strDataA, nRev, bConsuntivo, strTipork})

            ' pvarItem holds the custom result, and CBool turns it into this method's return
            ' value.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, arrParams, pvarItem) Then Return CBool(pvarItem)

            Return GeneraBaseRibaltamentiDaRibaltamenti(strDitta, strTiporkOrig, nCodgrua, nEscompg, _
                                                        strDataDa, strDataA, nRev, bConsuntivo, strTipork, "E")
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Feeds amounts already distributed into capesidr back in as base rows. A capesidr row
    ''' qualifies when its E scheme line's driver also appears in the driver list of the
    ''' strTiporkDest scheme for the same group, year code and revision. Qualifying rows are summed
    ''' per company, centre, month and driver, then inserted with coe_darib S.
    ''' </summary>
    Public Overridable Function GeneraBaseRibaltamentiDaRibaltamenti(ByVal strDitta As String, ByVal strTiporkOrig As String, _
                                                                     ByVal nCodgrua As Integer, ByVal nEscompg As Integer, _
                                                                     ByVal strDataDa As String, ByVal strDataA As String, _
                                                                     ByVal nRev As Integer, ByVal bConsuntivo As Boolean, _
                                                                     ByVal strTipork As String, _
                                                                     ByVal strTiporkDest As String) As Boolean
        Dim strSQL As String = ""
        Dim nRet As Integer = 0

        Try
            ' coe_ttipcena takes strTipork. The budcons letter is C when bConsuntivo is true and B
            ' otherwise, and the same letter restricts capesidr.pd_budcons, so budget and actual
            ' results are never combined. The IN subquery lists the drivers of caschebur rows in
            ' the destination scheme.
            strSQL = "INSERT INTO cacoefcdc (codditt, coe_tipork, coe_ttipcena, " & _
                     " coe_codcena, coe_codgrua, coe_escompg, coe_escomp, coe_anno, coe_mese, " & _
                     " coe_rev, coe_coddriv, coe_budcons, coe_importo, coe_qta, coe_darib, " & _
                     " coe_okcomm, coe_okcfam, coe_okdivi, coe_okstab, coe_okarti, coe_okcli) " & _
                     " SELECT capesidr.codditt, capesidr.pd_tipork, " & CStrSQL(strTipork) & ", " & _
                     " capesidr.pd_codcena, capesidr.pd_codgrua, capesidr.pd_escompg, capesidr.pd_escomp, " & _
                     " capesidr.pd_anno, capesidr.pd_mese, " & _
                     " capesidr.pd_rev, caschebud_orig.pb_coddriv, '" & IIf(bConsuntivo, "C", "B").ToString & "', " & _
                     " sum(capesidr.pd_valrip), sum(capesidr.pd_qtarip), 'S', " & _
                     " 'N', 'N', 'N', 'N', 'N', 'N' " & _
                     " FROM caschebud as caschebud_orig INNER JOIN capesidr ON capesidr.pd_codgrua = caschebud_orig.pb_codgrua " & _
                     " AND capesidr.pd_tipork = caschebud_orig.pb_tipork " & _
                     " AND capesidr.pd_codtcdc = caschebud_orig.pb_codtcdc " & _
                     " AND capesidr.pd_escompg = caschebud_orig.pb_escompg " & _
                     " AND capesidr.pd_rev = caschebud_orig.pb_rev " & _
                     " AND capesidr.pd_riga = caschebud_orig.pb_riga " & _
                     " AND capesidr.pd_coddica = caschebud_orig.pb_coddica " & _
                     " INNER JOIN tabtcdc ON caschebud_orig.pb_codtcdc = tabtcdc.tb_codtcdc " & _
                     " WHERE caschebud_orig.pb_coddriv IN " & _
                     " (	SELECT caschebur.pbr_coddriv " & _
                     " 	FROM caschebud INNER JOIN caschebur ON caschebur.pbr_codgrua = caschebud.pb_codgrua " & _
                     " 	AND caschebur.pbr_tipork = caschebud.pb_tipork " & _
                     " 	AND caschebur.pbr_coddica = caschebud.pb_coddica " & _
                     " 	AND caschebur.pbr_codtcdc = caschebud.pb_codtcdc " & _
                     " 	AND caschebur.pbr_escompg = caschebud.pb_escompg  " & _
                     " 	AND caschebur.pbr_rev = caschebud.pb_rev " & _
                     " 	AND caschebur.pbr_riga = caschebud.pb_riga " & _
                     " 	WHERE caschebud.pb_tipork = " & CStrSQL(strTiporkDest) & _
                     " 	AND caschebud.pb_codgrua = " & nCodgrua.ToString & _
                     " 	AND caschebud.pb_escompg = " & nEscompg.ToString & _
                     " 	AND caschebud.pb_rev = " & nRev.ToString & " ) " & _
                     " AND capesidr.pd_budcons = " & CStrSQL(IIf(bConsuntivo, "C", "B").ToString) & _
                     " AND caschebud_orig.pb_tipork = 'E' " & _
                     " AND caschebud_orig.pb_codgrua = " & nCodgrua.ToString & _
                     " AND caschebud_orig.pb_escompg = " & nEscompg.ToString & _
                     " AND caschebud_orig.pb_rev = " & nRev.ToString & _
                     " AND tabtcdc.tb_tipork = 'E'" & _
                     " AND (capesidr.pd_anno * 100) + capesidr.pd_mese BETWEEN " & (NTSCDate(strDataDa).Year * 100 + NTSCDate(strDataDa).Month).ToString & " AND " & (NTSCDate(strDataA).Year * 100 + NTSCDate(strDataA).Month).ToString

            ' C restricts the source lines to cost-centre type C; any other value accepts P as
            ' well as C.
            If strTipork = "C" Then
                strSQL &= " AND tabtcdc.tb_ttipcena = 'C'"
            Else
                strSQL &= " AND (tabtcdc.tb_ttipcena = 'P' OR tabtcdc.tb_ttipcena = 'C')"
            End If

            If strDitta <> "" Then strSQL &= " AND capesidr.codditt = " & CStrSQL(strDitta)

            ' The source line's pb_coddriv is part of the grouping, so amounts arriving from lines
            ' with different drivers stay in separate base rows.
            strSQL &= " GROUP BY capesidr.codditt, pd_tipork, pd_codcena, pd_codgrua, pd_escompg, pd_rev, " & _
                      " pd_escomp, pd_anno, pd_mese, caschebud_orig.pb_coddriv HAVING sum(pd_valrip) <> 0"

            nRet = Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads the cacoefcdc base rows to be distributed, skipping zero amounts. Each row is joined
    ''' with its driver in tabdriv, so it carries the driver's kind, unit, quantity-or-value choice
    ''' and scheme or account code.
    ''' </summary>
    Public Overridable Function GetImportiDaRibaltare(ByVal strDitta As String, ByVal strTiporkOrig As String, _
                                                      ByVal nCodgrua As Integer, ByVal nEscompg As Integer, _
                                                      ByVal strDataDa As String, ByVal strDataA As String, _
                                                      ByVal nRev As Integer, ByVal bDicaliv1 As Boolean, _
                                                      ByVal strElabConsPrev As String, ByVal strTiporkDest As String, _
                                                      ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' With bDicaliv1 the tb_escomp column is the constant 0 instead of coe_escomp.
            ' coe_progr identifies the base row each amount came from. nCodgrua and nEscompg are
            ' concatenated through implicit conversion.
            strSQL = "SELECT coe_importo, coe_qta, coe_anno, coe_mese, coe_codcena, tb_coddriv, tb_tipodrv, " & _
                     " tb_unmis, tb_qtaval, " & _
                     IIf(Not bDicaliv1, " coe_escomp", " 0").ToString & " as tb_escomp, " & _
                     " tb_codscbg, tb_codvoca, coe_progr " & _
                     " FROM cacoefcdc " & _
                     " INNER JOIN tabanaz ON cacoefcdc.codditt = tabanaz.codditt" & _
                     " AND cacoefcdc.coe_codgrua = tabanaz.tb_azcodgrua " & _
                     " INNER JOIN tabdriv ON cacoefcdc.coe_coddriv = tabdriv.tb_coddriv " & _
                     " WHERE coe_tipork = 'E' " & _
                     " AND coe_ttipcena = " & CStrSQL(strTiporkOrig) & _
                     " AND coe_codgrua = " & nCodgrua & _
                     " AND coe_escompg = " & nEscompg & _
                     " AND coe_rev = " & nRev.ToString & _
                     " AND coe_budcons = " & CStrSQL(strElabConsPrev) & _
                     " AND coe_importo <> 0 "

            ' Applies only when the origin type is P and actual values are processed. The
            ' destination letter picks the matching flag written by
            ' GeneraBaseRibaltamentiDaMovimenti, and rows whose movement already carried that
            ' detail (flag S) are left out. A letter outside the six listed adds no condition.
            If strTiporkOrig = "P" And strElabConsPrev = "C" Then
                Select Case strTiporkDest
                    Case "L"
                        strSQL &= " AND coe_okcfam = 'N'"
                    Case "C"
                        strSQL &= " AND coe_okcomm = 'N'"
                    Case "D"
                        strSQL &= " AND coe_okdivi = 'N'"
                    Case "S"
                        strSQL &= " AND coe_okstab = 'N'"
                    Case "A"
                        strSQL &= " AND coe_okarti = 'N'"
                    Case "K"
                        strSQL &= " AND coe_okcli = 'N'"
                End Select
            End If

            If strDitta <> "" Then strSQL &= "AND cacoefcdc.codditt = " & CStrSQL(strDitta)

            ' Same period key as used when these rows were generated and deleted, on coe_anno and
            ' coe_mese.
            strSQL &= " AND (coe_anno * 100) + coe_mese BETWEEN " & (NTSCDate(strDataDa).Year * 100 + NTSCDate(strDataDa).Month).ToString & " AND " & (NTSCDate(strDataA).Year * 100 + NTSCDate(strDataA).Month).ToString

            dttOut = OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns per-destination measures from cenamesi for one year and month: summed head count,
    ''' square metres and other measure. Each row carries the caschebur keys of the strCoddriv
    ''' driver row in the destination scheme.
    ''' </summary>
    Public Overridable Function GetDestinazioneRibaltamenti_Cenamesi(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, _
                                                                     ByVal strTiporkDest As String, ByVal nCodgrua As Integer, _
                                                                     ByVal nEscompg As Integer, ByVal nRev As Integer, _
                                                                     ByVal strTipodriv As String, ByVal strTipcena As String, _
                                                                     ByVal strCoddriv As String, ByVal bConsuntivo As Boolean, _
                                                                     ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' When no company is given, codditt is the constant '' and is left out of GROUP BY.
            ' Measures of the same centre in different companies are then summed into one row.
            strSQL = "SELECT cen_anno, cen_mese, sum(cen_nteste) as xx_teste, sum(cen_nmq) as xx_nmq, sum(cen_naltro) as xx_naltro, " & _
                     " cen_codcena, cen_codcfam, cen_commeca, cen_coddivi, cen_codstab, " & _
                     IIf(strDitta <> "", " cenamesi.codditt, ", " '' as codditt, ").ToString & _
                     " pbr_codgrua, pbr_tipork, pbr_coddica, pbr_codtcdc, pbr_escompg, pbr_rev, pbr_riga, pbr_coddriv, pb_tipovoc, pb_tipoconsu " & _
                     " FROM caschebud" & _
                     " INNER JOIN caschebur ON caschebur.pbr_codgrua = caschebud.pb_codgrua AND caschebur.pbr_tipork = caschebud.pb_tipork " & _
                     " AND caschebur.pbr_coddica = caschebud.pb_coddica AND caschebur.pbr_codtcdc = caschebud.pb_codtcdc " & _
                     " AND caschebur.pbr_escompg = caschebud.pb_escompg AND caschebur.pbr_rev = caschebud.pb_rev " & _
                     " AND caschebur.pbr_riga = caschebud.pb_riga " & _
                     " INNER JOIN cenamesi ON caschebud.pb_tipork = cenamesi.cen_tipork AND caschebud.pb_codgrua = cenamesi.cen_codgrua " & _
                     " AND caschebud.pb_escompg = cenamesi.cen_escompg AND caschebud.pb_rev = cenamesi.cen_rev "

            ' The destination letter decides which master table links a cenamesi row to its
            ' cost-centre type: centre, division, plant, cfam or commessa. For any other letter no
            ' tabtcdc join is made, and the type conditions further down are skipped as well.
            Select Case strTiporkDest
                Case "E"
                    strSQL &= " LEFT JOIN tabcena ON cenamesi.codditt = tabcena.codditt AND cenamesi.cen_codcena = tabcena.tb_codcena" & _
                              " LEFT JOIN tabtcdc ON tabcena.tb_codtcdc = tabtcdc.tb_codtcdc"
                Case "D"
                    strSQL &= " LEFT JOIN tabdivi ON cenamesi.codditt = tabdivi.codditt AND cenamesi.cen_coddivi = tabdivi.tb_coddivi" & _
                              " LEFT JOIN tabtcdc ON tabdivi.tb_codtcdc = tabtcdc.tb_codtcdc"
                Case "S"
                    strSQL &= " LEFT JOIN tabstab ON cenamesi.codditt = tabstab.codditt AND cenamesi.cen_codstab = tabstab.tb_codstab" & _
                              " LEFT JOIN tabtcdc ON tabstab.tb_codtcdc = tabtcdc.tb_codtcdc"
                Case "L"
                    strSQL &= " LEFT JOIN tabcfam ON cenamesi.codditt = tabcfam.codditt AND cenamesi.cen_codcfam = tabcfam.tb_codcfam" & _
                              " LEFT JOIN tabtcdc ON tabcfam.tb_codtcdc = tabtcdc.tb_codtcdc"
                Case "C"
                    strSQL &= " LEFT JOIN commess ON cenamesi.codditt = commess.codditt AND cenamesi.cen_commeca = commess.co_comme" & _
                              " LEFT JOIN tabtcdc ON commess.co_codtcdc = tabtcdc.tb_codtcdc"
            End Select

            ' Only scheme lines whose pb_coddica is a single blank take part, together with
            ' cenamesi rows of the requested year and month.
            strSQL &= " WHERE caschebud.pb_tipork = " & CStrSQL(strTiporkDest) & _
                      " AND caschebud.pb_codgrua = " & nCodgrua.ToString & _
                      " AND caschebud.pb_escompg =  " & nEscompg.ToString & _
                      " AND caschebud.pb_rev = " & nRev.ToString & _
                      " AND caschebur.pbr_coddriv = " & CStrSQL(strCoddriv) & _
                      " AND caschebud.pb_coddica = ' ' AND cen_anno = " & nAnno.ToString & _
                      " AND cen_mese = " & nMese.ToString

            ' GetSettingBus reads the MultiDriverCenamesi setting, and Val turns it into a number.
            ' Non-zero means cenamesi rows are kept per driver and must match strCoddriv. Zero
            ' means only rows with an empty or NULL driver are used.
            If Val(GetSettingBus("BSCXCNME", "OPZIONI", ".", "MultiDriverCenamesi", "0", " ", "0")) <> 0 Then
                strSQL &= " AND cen_coddriv = " & CStrSQL(strCoddriv)
            Else
                strSQL &= " AND (cen_coddriv = '' OR cen_coddriv is null)"
            End If

            ' strTipodriv T, M or A keeps only rows whose head count, square metres or other
            ' measure is non-zero. The same letter chooses the HAVING below; any other letter
            ' filters neither.
            Select Case strTipodriv
                Case "T"
                    strSQL &= " AND cen_nteste <> 0"
                Case "M"
                    strSQL &= " AND cen_nmq <> 0"
                Case "A"
                    strSQL &= " AND cen_naltro <> 0"
            End Select

            ' Actual runs select scheme lines by pb_tipoconsu and budget runs by pb_tipovoc, both
            ' requiring R.
            If bConsuntivo Then
                strSQL &= " AND caschebud.pb_tipoconsu = 'R' "
            Else
                strSQL &= " AND caschebud.pb_tipovoc = 'R' "
            End If

            Select Case strTiporkDest
                Case "E"
                    ' strTipcena may be a comma-separated list. Once CStrSQL has quoted it,
                    ' replacing each comma with ',' turns C,P into 'C','P' for the IN list. The
                    ' second condition ties the scheme line's type to the centre's type.
                    strSQL &= " AND tabtcdc.tb_ttipcena IN (" & CStrSQL(strTipcena).Replace(",", "','") & ") " & _
                             " AND caschebud.pb_codtcdc = tabcena.tb_codtcdc "
                Case "D"
                    strSQL &= " AND caschebud.pb_codtcdc = tabdivi.tb_codtcdc "
                Case "S"
                    strSQL &= " AND caschebud.pb_codtcdc = tabstab.tb_codtcdc "
                Case "L"
                    strSQL &= " AND caschebud.pb_codtcdc = tabcfam.tb_codtcdc "
                Case "C"
                    strSQL &= " AND caschebud.pb_codtcdc = commess.co_codtcdc "
            End Select

            If strDitta <> "" Then strSQL &= " AND cenamesi.codditt = " & CStrSQL(strDitta)

            strSQL &= " GROUP BY cen_anno, cen_mese, cen_codcena, cen_codcfam, cen_commeca, cen_coddivi, cen_codstab, " & _
                      " pbr_codgrua, pbr_tipork, pbr_coddica, pbr_codtcdc, pbr_escompg, pbr_rev, pbr_riga, pbr_coddriv, pb_tipovoc, pb_tipoconsu " & _
                      IIf(strDitta <> "", ", cenamesi.codditt", "").ToString

            ' HAVING repeats the measure test after summing, so a destination whose rows cancel to
            ' zero for the chosen measure is dropped.
            Select Case strTipodriv
                Case "T"
                    strSQL &= " HAVING sum(cen_nteste) <> 0"
                Case "M"
                    strSQL &= " HAVING sum(cen_nmq) <> 0"
                Case "A"
                    strSQL &= " HAVING sum(cen_naltro) <> 0"
            End Select

            dttOut = OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Overload that defaults strQtaval to V, so amounts are taken from bu_val.
    ''' </summary>
    Public Overridable Function GetDestinazioneRibaltamenti_DaValoriBudget(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, _
                                                                           ByVal strTiporkDest As String, ByVal nCodgrua As Integer, _
                                                                           ByVal nEscompg As Integer, ByVal nRev As Integer, _
                                                                           ByVal strTipodriv As String, ByVal strTipcena As String, _
                                                                           ByVal strCoddriv As String, ByVal strCoddica As String, _
                                                                           ByVal strCodscbg As String, ByVal strCodvoca As String, _
                                                                           ByRef dttOut As DataTable) As Boolean
        Try
            Return GetDestinazioneRibaltamenti_DaValoriBudget(strDitta, nAnno, nMese, strTiporkDest, nCodgrua, nEscompg, nRev, strTipodriv, strTipcena, strCoddriv, strCoddica, strCodscbg, strCodvoca, dttOut, "V")
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns destination values from cabudget rows of the destination scheme for one year and
    ''' month, summed per destination detail. Each row is tagged with the pb_riga of the scheme line
    ''' holding driver strCoddriv. The output columns use the pa2_ names that
    ''' GetDestinazioneRibaltamenti_DaValoriPriana2 also produces.
    ''' </summary>
    Public Overridable Function GetDestinazioneRibaltamenti_DaValoriBudget(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, _
                                                                           ByVal strTiporkDest As String, ByVal nCodgrua As Integer, _
                                                                           ByVal nEscompg As Integer, ByVal nRev As Integer, _
                                                                           ByVal strTipodriv As String, ByVal strTipcena As String, _
                                                                           ByVal strCoddriv As String, ByVal strCoddica As String, _
                                                                           ByVal strCodscbg As String, ByVal strCodvoca As String, _
                                                                           ByRef dttOut As DataTable, ByVal strQtaval As String) As Boolean
        Dim strSQL As String = ""
        Dim dttRis As New DataTable
        Dim dtrBudget As DataRow
        Dim strImporto As String = "bu_val"

        Try
            Dim pvarItem As Object = Nothing
            Dim arrParams As New ArrayList(New Object() {strDitta, nAnno, nMese, strTiporkDest, nCodgrua, nEscompg, nRev, strTipodriv, strTipcena, strCoddriv, strCoddica, strCodscbg, strCodvoca, dttOut, strQtaval})

            ' A custom function may replace the DataTable inside arrParams. Element 13 is the
            ' fourteenth argument, dttOut, and it is copied back before the custom result is
            ' returned.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, arrParams, pvarItem) Then
                dttOut = CType(arrParams(13), DataTable)
                Return CBool(pvarItem)
            End If

            ' Q switches both the summed column and the HAVING test from bu_val to bu_qta.
            If strQtaval = "Q" Then strImporto = "bu_qta"

            ' Every destination column is always present: the one matching strTiporkDest comes
            ' from cabudget, and the others are constants (0 or a blank). Destination A supplies
            ' both article and phase. pb_riga starts at 0 and is filled after the query. The sign
            ' follows pb_darave, as in GeneraBaseRibaltamentiDaBudget.
            strSQL = "SELECT bu_anno, bu_mese, sum(" & strImporto & " * CASE WHEN pb_darave = 'D' THEN 1 ELSE -1 END) as xx_importo, " & _
                     "0 as pb_riga, " & _
                     IIf(strDitta <> "", " cabudget.codditt, ", " '' as codditt, ").ToString & _
                     IIf(strTiporkDest = "E", "bu_codcena as pa2_codcena, ", "0 as pa2_codcena, ").ToString & _
                     IIf(strTiporkDest = "L", "bu_codcfam as pa2_codcfam, ", "' ' as pa2_codcfam, ").ToString & _
                     IIf(strTiporkDest = "C", "bu_commeca as pa2_commeca, ", "0 as pa2_commeca, ").ToString & _
                     IIf(strTiporkDest = "D", "bu_coddivi as pa2_coddivi, ", "0 as pa2_coddivi, ").ToString & _
                     IIf(strTiporkDest = "S", "bu_codstab as pa2_codstab, ", "0 as pa2_codstab, ").ToString & _
                     IIf(strTiporkDest = "A", "bu_codart as pa2_codart, ", "' ' as pa2_codart, ").ToString & _
                     IIf(strTiporkDest = "A", "bu_fase as pa2_fase, ", "0 as pa2_fase, ").ToString & _
                     IIf(strTiporkDest = "K", "bu_codcli as pa2_codcli, ", "0 as pa2_codcli, ").ToString & _
                     IIf(strTiporkDest = "Z", "bu_coddicv as pa2_coddicv, ", "' ' as pa2_coddicv, ").ToString & _
                     " pb_codgrua, pb_tipork, pb_coddica, pb_codtcdc, pb_escompg, pb_rev " & _
                     " FROM caschebud " & _
                     " INNER JOIN tabanaz ON caschebud.pb_codgrua = tabanaz.tb_azcodgrua " & _
                     " INNER JOIN tabtcdc ON caschebud.pb_codtcdc = tabtcdc.tb_codtcdc " & _
                     " INNER JOIN tabesco ON tabanaz.codditt = tabesco.codditt AND tabesco.tb_codescg = caschebud.pb_escompg " & _
                     " INNER JOIN cabudget ON caschebud.pb_tipork = cabudget.bu_tipork " & _
                     " AND caschebud.pb_codgrua = cabudget.bu_codgrua AND caschebud.pb_escompg = cabudget.bu_escompg " & _
                     " AND caschebud.pb_rev = cabudget.bu_rev AND caschebud.pb_riga = cabudget.bu_riga " & _
                     " AND caschebud.pb_codtcdc = cabudget.bu_codtcdc AND caschebud.pb_coddica = cabudget.bu_coddica " & _
                     " AND cabudget.codditt = tabanaz.codditt " & _
                     " LEFT JOIN tabcena ON cabudget.codditt = tabcena.codditt AND cabudget.bu_codcena = tabcena.tb_codcena "

            strSQL &= " WHERE caschebud.pb_tipork = " & CStrSQL(strTiporkDest) & _
                      " AND caschebud.pb_codgrua = " & nCodgrua.ToString & _
                      " AND caschebud.pb_escompg = " & nEscompg.ToString & _
                      " AND caschebud.pb_rev = " & nRev.ToString & _
                      " AND caschebud.pb_coddica = " & CStrSQL(strCoddica) & _
                      " AND cabudget.bu_anno = " & nAnno.ToString & _
                      " AND cabudget.bu_mese = " & nMese.ToString & _
                      " AND pb_tipovoc IN ('I', 'R', 'F')"

            ' Matches a composite key with IN by concatenating group, type, year code, revision,
            ' cost-centre type and pb_coddica into one string on both sides. Group 1, type E, year
            ' code 5, revision 0, type code 3 and pb_coddica X compare as 1E503X. The subquery
            ' keeps keys that have a caschebur row for strCoddriv on an R line.
            strSQL &= "AND cast(pb_codgrua as varchar(9)) + pb_tipork + cast(pb_escompg as varchar(9)) + " & _
                      "cast(pb_rev as varchar(9)) + cast(pb_codtcdc as varchar(9)) + pb_coddica  IN " & _
                      "(	SELECT (cast(pbr_codgrua as varchar(9)) + pbr_tipork + cast(pbr_escompg as varchar(9)) + " & _
                      "cast(pbr_rev as varchar(9)) + cast(pbr_codtcdc as varchar(9)) + pbr_coddica) " & _
                      " FROM caschebud INNER JOIN caschebur ON caschebur.pbr_codgrua = caschebud.pb_codgrua AND caschebur.pbr_tipork = caschebud.pb_tipork " & _
                      " AND caschebur.pbr_coddica = caschebud.pb_coddica AND caschebur.pbr_codtcdc = caschebud.pb_codtcdc " & _
                      " AND caschebur.pbr_escompg = caschebud.pb_escompg AND caschebur.pbr_rev = caschebud.pb_rev " & _
                      " AND caschebur.pbr_riga = caschebud.pb_riga " & _
                      " WHERE pbr_tipork = " & CStrSQL(strTiporkDest) & _
                      " AND pbr_codgrua = " & nCodgrua.ToString & _
                      " AND pbr_escompg = " & nEscompg.ToString & _
                      " AND pbr_rev = " & nRev.ToString & _
                      " AND pbr_coddica = " & CStrSQL(strCoddica) & _
                      " AND pbr_coddriv = " & CStrSQL(strCoddriv) & _
                      " AND pb_tipovoc = 'R')" ' cosi deve funzionare l'in multiplo

            ' For centre destinations the type list is handled as in the Cenamesi query.
            Select Case strTiporkDest
                Case "E"
                    strSQL &= " AND tabtcdc.tb_ttipcena IN (" & CStrSQL(strTipcena).Replace(",", "','") & ") " & _
                             " AND caschebud.pb_codtcdc = tabcena.tb_codtcdc "
            End Select

            ' Rows without a value in the destination column are dropped: 0 for numeric codes, a
            ' single blank for text codes.
            Select Case strTiporkDest
                Case "E"
                    strSQL &= " AND bu_codcena <> 0"
                Case "L"
                    strSQL &= " AND bu_codcfam <> ' '"
                Case "C"
                    strSQL &= " AND bu_commeca <> 0"
                Case "D"
                    strSQL &= " AND bu_coddivi <> 0"
                Case "S"
                    strSQL &= " AND bu_codstab <> 0"
                Case "A"
                    strSQL &= " AND bu_codart <> ' '"
                Case "K"
                    strSQL &= " AND bu_codcli <> 0"
                Case "Z"
                    strSQL &= " AND bu_coddicv <> ' '"
            End Select

            ' The driver kind narrows the scheme lines: S by pb_codscbg, V by pb_codvoca, C to
            ' debit lines (D) and R to credit lines (A). Other kinds keep all lines.
            Select Case strTipodriv
                Case "S"
                    strSQL &= " AND caschebud.pb_codscbg = " & CStrSQL(strCodscbg)
                Case "V"
                    strSQL &= " AND caschebud.pb_codvoca = " & CStrSQL(strCodvoca)
                Case "C"
                    strSQL &= " AND caschebud.pb_darave = 'D'"
                Case "R"
                    strSQL &= " AND caschebud.pb_darave = 'A'"
            End Select

            If strDitta <> "" Then strSQL &= " AND cabudget.codditt = " & CStrSQL(strDitta)


            ' GROUP BY holds the destination columns that the SELECT takes from cabudget, plus
            ' codditt only when a company was given.
            strSQL &= " GROUP BY  bu_anno, bu_mese, " & _
                      " pb_codgrua, pb_tipork, pb_coddica, pb_codtcdc, pb_escompg, pb_rev " & _
                      IIf(strDitta <> "", ", cabudget.codditt", "").ToString & _
                      IIf(strTiporkDest = "E", ", bu_codcena ", "").ToString & _
                      IIf(strTiporkDest = "L", ", bu_codcfam ", "").ToString & _
                      IIf(strTiporkDest = "C", ", bu_commeca ", "").ToString & _
                      IIf(strTiporkDest = "D", ", bu_coddivi ", "").ToString & _
                      IIf(strTiporkDest = "S", ", bu_codstab ", "").ToString & _
                      IIf(strTiporkDest = "A", ", bu_codart ", "").ToString & _
                      IIf(strTiporkDest = "A", ", bu_fase ", "").ToString & _
                      IIf(strTiporkDest = "K", ", bu_codcli ", "").ToString & _
                      IIf(strTiporkDest = "Z", ", bu_coddicv ", "").ToString & _
                      " HAVING sum(" & strImporto & ") <> 0"

            dttOut = OpenRecordset(strSQL)
            ' For each result row, the scheme line number is looked up by that row's type, group,
            ' year code, revision and cost-centre type, together with strCoddica and strCoddriv,
            ' on R lines only. The first row returned supplies pb_riga.
            For Each dtrBudget In dttOut.Rows

                strSQL = "SELECT pb_riga " & _
                         " FROM caschebud INNER JOIN caschebur ON caschebur.pbr_codgrua = caschebud.pb_codgrua AND caschebur.pbr_tipork = caschebud.pb_tipork " & _
                         " AND caschebur.pbr_coddica = caschebud.pb_coddica AND caschebur.pbr_codtcdc = caschebud.pb_codtcdc " & _
                         " AND caschebur.pbr_escompg = caschebud.pb_escompg AND caschebur.pbr_rev = caschebud.pb_rev " & _
                         " AND caschebur.pbr_riga = caschebud.pb_riga " & _
                         " WHERE pbr_tipork = " & CStrSQL(dtrBudget("pb_tipork")) & _
                         " AND pbr_codgrua = " & dtrBudget("pb_codgrua").ToString & _
                         " AND pbr_escompg = " & dtrBudget("pb_escompg").ToString & _
                         " AND pbr_rev = " & dtrBudget("pb_rev").ToString & _
                         " AND pbr_coddica = " & CStrSQL(strCoddica) & _
                         " AND pbr_coddriv = " & CStrSQL(strCoddriv) & _
                         " AND pbr_codtcdc = " & CStrSQL(dtrBudget("pb_codtcdc")) & _
                         " AND pb_tipovoc = 'R'"

                dttRis = OpenRecordset(strSQL)

                dtrBudget.Item("pb_riga") = dttRis.Rows(0).Item("pb_riga")
                dttRis.Clear()
            Next
            ' AcceptChanges marks the pb_riga edits as unchanged, so dttOut reaches the caller
            ' with no pending modifications.
            dttOut.AcceptChanges()

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            ' Clearing in Finally empties the lookup table on failure too.
            dttRis.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Overload that defaults strQtaVal to V, so movement amounts rather than quantities are
    ''' summed.
    ''' </summary>
    Public Overridable Function GetDestinazioneRibaltamenti_DaValoriPriana2(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, _
                                                                           ByVal strTiporkDest As String, ByVal nCodgrua As Integer, _
                                                                           ByVal nEscompg As Integer, ByVal nRev As Integer, _
                                                                           ByVal strTipodriv As String, ByVal strTipcena As String, _
                                                                           ByVal strCoddriv As String, ByVal strCoddica As String, _
                                                                           ByVal strPnint As String, ByVal strCodscbg As String, _
                                                                           ByVal strCodvoca As String, ByVal strTipoDica As String, _
                                                                           ByRef dttOut As DataTable) As Boolean
        Try
            Return GetDestinazioneRibaltamenti_DaValoriPriana2(strDitta, nAnno, nMese, strTiporkDest, nCodgrua, nEscompg, _
                                                               nRev, strTipodriv, strTipcena, strCoddriv, strCoddica, strPnint, _
                                                               strCodscbg, strCodvoca, strTipoDica, dttOut, "V")
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns destination values from busvw_priana2 movements for one year and month. First it
    ''' collects the cost-centre types of the driver's coefficient rows, then the accounts linked to
    ''' scheme lines of those types. It reads movements on those accounts grouped by account and
    ''' destination, and copies each movement once per linked cost-centre type. Finally it regroups
    ''' through CLEGROUPBY and sets pb_riga from the coefficient row of the matching type.
    ''' </summary>
    Public Overridable Function GetDestinazioneRibaltamenti_DaValoriPriana2(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, _
                                                                           ByVal strTiporkDest As String, ByVal nCodgrua As Integer, _
                                                                           ByVal nEscompg As Integer, ByVal nRev As Integer, _
                                                                           ByVal strTipodriv As String, ByVal strTipcena As String, _
                                                                           ByVal strCoddriv As String, ByVal strCoddica As String, _
                                                                           ByVal strPnint As String, ByVal strCodscbg As String, _
                                                                           ByVal strCodvoca As String, ByVal strTipoDica As String, _
                                                                           ByRef dttOut As DataTable, ByVal strQtaVal As String) As Boolean
        Dim dtrPriana2() As DataRow = Nothing
        Dim dttRis As New DataTable
        Dim strSQL As String = ""
        Dim dttPriana2 As New DataTable
        Dim clsGroupBy As CLEGROUPBY
        Dim dttGroupBy As New DataTable
        Dim strSQLpar As String = ""
        Dim drwPriana2 As DataRow
        Dim i As Integer
        Dim dtrBudget As DataRow
        Dim strCofaCoddica As String = ""
        Dim strCofaCoddicv As String = ""
        Dim strImporto As String = "pac_importo"

        Try
            Dim pvarItem As Object = Nothing
            Dim arrParams As New ArrayList(New Object() {strDitta, nAnno, nMese, strTiporkDest, nCodgrua, nEscompg, nRev, strTipodriv, strTipcena, strCoddriv, strCoddica, strPnint, strCodscbg, strCodvoca, strTipoDica, dttOut, strQtaVal})

            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, arrParams, pvarItem) Then
                ' Element 15 of arrParams is dttOut; it is copied back when a custom function
                ' handles the call.
                dttOut = CType(arrParams(15), DataTable)
                Return CBool(pvarItem)
            End If

            ' Q sums pac_quant instead of pac_importo, in both the SELECT and the HAVING.
            If strQtaVal = "Q" Then strImporto = "pac_quant"


            ' strTipoDica names the master table that holds the intermediate codes. pa2_coddicv is
            ' read through strCofaCoddicv, and the strCoddica filter uses strCofaCoddica. For
            ' articles with ar_gesfasi S, both codes come from the phase row in artfasi. These
            ' expressions are only used when strTiporkDest is Z.
            Select Case strTipoDica
                Case "E"
                    strCofaCoddica = "tabcena.tb_coddica"
                    strCofaCoddicv = "tabcena.tb_coddicv"
                Case "L"
                    strCofaCoddica = "tabcfam.tb_coddica"
                    strCofaCoddicv = "tabcfam.tb_coddicv"
                Case "C"
                    strCofaCoddica = "commess.co_coddica"
                    strCofaCoddicv = "commess.co_coddicv"
                Case "D"
                    strCofaCoddica = "tabdivi.tb_coddica"
                    strCofaCoddicv = "tabdivi.tb_coddicv"
                Case "S"
                    strCofaCoddica = "tabstab.tb_coddica"
                    strCofaCoddicv = "tabstab.tb_coddicv"
                Case "K"
                    strCofaCoddica = "anagra.an_coddica"
                    strCofaCoddicv = "anagra.an_coddicv"
                Case "A"
                    strCofaCoddica = "CASE WHEN ar_gesfasi = 'S' THEN artfasi.af_coddica ELSE ar_coddica END "
                    strCofaCoddicv = "CASE WHEN ar_gesfasi = 'S' THEN artfasi.af_coddicv ELSE ar_coddicv END"
            End Select

            'ritorna i codici tipo centro di costo diversi da quello se il ribaltamento e' in C2 e D2
            strSQL = " SELECT DISTINCT pbr_codtcdc " & _
                     " FROM caschebud INNER JOIN caschebur ON caschebur.pbr_codgrua = caschebud.pb_codgrua AND caschebur.pbr_tipork = caschebud.pb_tipork " & _
                     " AND caschebur.pbr_coddica = caschebud.pb_coddica AND caschebur.pbr_codtcdc = caschebud.pb_codtcdc " & _
                     " AND caschebur.pbr_escompg = caschebud.pb_escompg AND caschebur.pbr_rev = caschebud.pb_rev " & _
                     " AND caschebur.pbr_riga = caschebud.pb_riga " & _
                     " WHERE pbr_tipork = " & CStrSQL(strTiporkDest) & _
                     " AND pbr_codgrua = " & nCodgrua.ToString & _
                     " AND pbr_escompg = " & nEscompg.ToString & _
                     " AND pbr_rev = " & nRev.ToString & _
                     " AND pbr_coddica = " & CStrSQL(strCoddica) & _
                     " AND pbr_coddriv = " & CStrSQL(strCoddriv) & _
                     " AND pb_tipoconsu = 'R'"

            ' The numeric type codes are joined into an IN list, and the trailing comma and space
            ' are cut, so codes 3 and 5 give AND pb_codtcdc IN (3, 5). With no rows, strSQLpar
            ' stays empty and the next query is not narrowed by type.
            dttRis = OpenRecordset(strSQL)
            If dttRis.Rows.Count > 0 Then
                strSQLpar &= " AND pb_codtcdc IN ("
                For Each dtrBudget In dttRis.Rows
                    strSQLpar &= dtrBudget.Item("pbr_codtcdc").ToString & ", "
                Next
                strSQLpar = strSQLpar.Substring(0, strSQLpar.Length - 2) & ") "
            End If
            dttRis.Clear()

            'Estrazione delle fasi, per verifica presenza shadow conto analitico
            strSQL = "SELECT DISTINCT calinkpcon.pbc_contoca, calinkpcon.pbc_codpcca, calinkpcon.pbc_codtcdc " & _
                     " FROM caschebud INNER JOIN calinkpcon ON caschebud.pb_tipork = calinkpcon.pbc_tipork " & _
                     " AND caschebud.pb_codgrua = calinkpcon.pbc_codgrua AND caschebud.pb_escompg = calinkpcon.pbc_escompg " & _
                     " AND caschebud.pb_rev = calinkpcon.pbc_rev AND caschebud.pb_riga = calinkpcon.pbc_riga " & _
                     " AND caschebud.pb_codtcdc = calinkpcon.pbc_codtcdc AND caschebud.pb_coddica = calinkpcon.pbc_coddica " & _
                     " INNER JOIN tabanaz ON caschebud.pb_codgrua = tabanaz.tb_azcodgrua " & _
                     " INNER JOIN tabtcdc ON caschebud.pb_codtcdc = tabtcdc.tb_codtcdc " & _
                     " INNER JOIN tabesco ON tabanaz.codditt = tabesco.codditt AND tabesco.tb_codescg = caschebud.pb_escompg " & _
                     " WHERE caschebud.pb_tipork = " & CStrSQL(strTiporkDest) & _
                     " AND caschebud.pb_codgrua = " & nCodgrua.ToString & _
                     " AND caschebud.pb_escompg = " & nEscompg.ToString & _
                     " AND caschebud.pb_rev = " & nRev.ToString & _
                     " AND caschebud.pb_coddica = " & CStrSQL(strCoddica) & _
                     " AND pb_tipovoc IN ('I', 'R', 'F')"

            ' The type list is appended here and then cleared, because strSQLpar is reused for the
            ' account condition.
            strSQL &= strSQLpar

            strSQLpar = ""

            ' Same centre-type list and driver-kind filters as in
            ' GetDestinazioneRibaltamenti_DaValoriBudget.
            If strTiporkDest = "E" Then strSQL &= " AND tabtcdc.tb_ttipcena IN (" & CStrSQL(strTipcena).Replace(",", "','") & ") "
            If strTipodriv = "S" Then strSQL &= " AND caschebud.pb_codscbg = " & CStrSQL(strCodscbg)
            If strTipodriv = "V" Then strSQL &= " AND caschebud.pb_codvoca = " & CStrSQL(strCodvoca)
            If strTipodriv = "C" Then strSQL &= " AND caschebud.pb_darave = 'D'"
            If strTipodriv = "R" Then strSQL &= " AND caschebud.pb_darave = 'A'"

            ' dttRis now holds linked account, chart of accounts and cost-centre type. It is kept
            ' past the movement query because the loop below matches movements against it.
            dttRis = OpenRecordset(strSQL)
            ' Each account and chart pair becomes one OR term, and the final OR with its spaces
            ' (four characters) is cut. Accounts 100 and 200 in chart X give AND ((pa2_conto = 100
            ' AND tb_azcodpcca = 'X') OR (pa2_conto = 200 AND tb_azcodpcca = 'X')). With no linked
            ' accounts, the movement query has no account condition.
            If dttRis.Rows.Count > 0 Then
                strSQLpar = " AND ("
                For Each drwPriana2 In dttRis.Rows
                    strSQLpar &= "(pa2_conto = " & drwPriana2.Item("pbc_contoca").ToString & " AND tb_azcodpcca = " & CStrSQL(drwPriana2.Item("pbc_codpcca")) & ") OR "
                Next
                strSQLpar = strSQLpar.Substring(0, strSQLpar.Length - 4) & ") "
            End If

            ' pb_riga and pb_codtcdc start at -1 and are filled later. The scheme keys are
            ' constants from the arguments, and a blank strCoddica becomes a single space. The
            ' year and month expressions have no alias, so the DataTable names them Column1 and
            ' Column2, the names the grouping below refers to.
            strSQL = "SELECT year(pac_datini), month(pac_datini), sum(" & strImporto & ") as xx_importo, -1 as pb_riga, -1 as pb_codtcdc, " & _
                    IIf(strDitta <> "", " busvw_priana2.codditt, ", " '' as codditt, ").ToString & _
                    IIf(strTiporkDest = "E", "pa2_codcena, ", "0 as pa2_codcena, ").ToString & _
                    IIf(strTiporkDest = "L", "pa2_codcfam, ", "' ' as pa2_codcfam, ").ToString & _
                    IIf(strTiporkDest = "C", "pa2_commeca, ", "0 as pa2_commeca, ").ToString & _
                    IIf(strTiporkDest = "D", "pa2_coddivi, ", "0 as pa2_coddivi, ").ToString & _
                    IIf(strTiporkDest = "S", "pa2_codstab, ", "0 as pa2_codstab, ").ToString & _
                    IIf(strTiporkDest = "A", "pa2_codart, ", "' ' as pa2_codart, ").ToString & _
                    IIf(strTiporkDest = "A", "pa2_fase, ", "0 as pa2_fase, ").ToString & _
                    IIf(strTiporkDest = "K", "pa2_codcli, ", "0 as pa2_codcli, ").ToString & _
                    IIf(strTiporkDest = "Z", strCofaCoddicv & " as pa2_coddicv, ", "' ' as pa2_coddicv, ").ToString & _
                    nCodgrua & " as pb_codgrua, " & CStrSQL(strTiporkDest) & " as pb_tipork, " & _
                    CStrSQL(IIf(strCoddica = "", " ", strCoddica).ToString) & " as pb_coddica, " & _
                    nEscompg.ToString & " as pb_escompg, " & nRev.ToString & " as pb_rev, pa2_conto, tb_azcodpcca " & _
                    " FROM busvw_priana2 INNER JOIN tabesco ON busvw_priana2.codditt = tabesco.codditt " & _
                    " AND busvw_priana2.pa2_escomp = tabesco.tb_codesco " & _
                    " INNER JOIN tabanaz ON busvw_priana2.codditt = tabanaz.codditt " & _
                    " LEFT JOIN tabcena ON busvw_priana2.codditt = tabcena.codditt AND busvw_priana2.pa2_codcena = tabcena.tb_codcena "
            ' For destination Z, the master table named by strTipoDica is inner-joined so its
            ' intermediate codes can be selected and filtered. tabcena is always LEFT joined,
            ' which covers strTipoDica E.
            If strTiporkDest = "Z" Then
                If strTipoDica = "L" Then
                    strSQL &= " INNER JOIN tabcfam ON busvw_priana2.codditt = tabcfam.codditt AND busvw_priana2.pa2_codcfam = tabcfam.tb_codcfam "
                End If
                If strTipoDica = "C" Then
                    strSQL &= " INNER JOIN commess ON busvw_priana2.codditt = commess.codditt AND busvw_priana2.pa2_commeca = commess.co_comme "
                End If
                If strTipoDica = "D" Then
                    strSQL &= " INNER JOIN tabdivi ON busvw_priana2.codditt = tabdivi.codditt AND busvw_priana2.pa2_coddivi = tabdivi.tb_coddivi "
                End If
                If strTipoDica = "S" Then
                    strSQL &= " INNER JOIN tabstab ON busvw_priana2.codditt = tabstab.codditt AND busvw_priana2.pa2_codstab = tabstab.tb_codstab "
                End If
                If strTipoDica = "A" Then
                    strSQL &= " INNER JOIN artico ON busvw_priana2.codditt = artico.codditt AND busvw_priana2.pa2_codart = artico.ar_codart " & _
                              " LEFT JOIN artfasi ON busvw_priana2.codditt = artfasi.codditt AND busvw_priana2.pa2_codart = artfasi.af_codart " & _
                              " AND busvw_priana2.pa2_fase = artfasi.af_fase "
                End If
                If strTipoDica = "K" Then
                    strSQL &= " INNER JOIN anagra ON busvw_priana2.codditt = anagra.codditt AND busvw_priana2.pa2_codcli = anagra.an_conto "
                End If
            End If
            strSQL &= " WHERE year(pac_datini) = " & nAnno.ToString & " AND month(pac_datini) = " & nMese.ToString

            If strPnint <> "E" Then strSQL &= " AND pa2_integr = " & CStrSQL(strPnint)

            strSQL &= strSQLpar

            ' Movements lacking the destination detail are excluded. For Z, customer masters (K)
            ' must also have an_tipo C, and the chosen master's intermediate code must equal
            ' strCoddica.
            Select Case strTiporkDest
                Case "E"
                    strSQL &= " AND pa2_codcena <> 0"
                Case "L"
                    strSQL &= " AND pa2_codcfam <> ''"
                Case "C"
                    strSQL &= " AND pa2_commeca <> 0"
                Case "D"
                    strSQL &= " AND pa2_coddivi <> 0"
                Case "S"
                    strSQL &= " AND pa2_codstab <> 0"
                Case "A"
                    strSQL &= " AND pa2_codart <> ''"
                Case "K"
                    strSQL &= " AND pa2_codcli <> 0"
                Case "Z"
                    If strTipoDica = "K" Then strSQL &= " AND an_tipo = 'C'"
                    strSQL &= " AND " & strCofaCoddica & " = " & CStrSQL(strCoddica)
            End Select

            If strDitta <> "" Then strSQL &= " AND busvw_priana2.codditt = " & CStrSQL(strDitta)


            ' Grouping by pa2_conto and tb_azcodpcca keeps each account separate so it can be
            ' matched to its link rows below.
            strSQL &= " GROUP BY pa2_conto, tb_azcodpcca, year(pac_datini), month(pac_datini) " & _
                      IIf(strDitta <> "", ", busvw_priana2.codditt", "").ToString & _
                      IIf(strTiporkDest = "E", ", pa2_codcena ", "").ToString & _
                      IIf(strTiporkDest = "L", ", pa2_codcfam ", "").ToString & _
                      IIf(strTiporkDest = "C", ", pa2_commeca ", "").ToString & _
                      IIf(strTiporkDest = "D", ", pa2_coddivi ", "").ToString & _
                      IIf(strTiporkDest = "S", ", pa2_codstab ", "").ToString & _
                      IIf(strTiporkDest = "A", ", pa2_codart ", "").ToString & _
                      IIf(strTiporkDest = "A", ", pa2_fase ", "").ToString & _
                      IIf(strTiporkDest = "K", ", pa2_codcli ", "").ToString & _
                      IIf(strTiporkDest = "Z", ", " & strCofaCoddicv & " ", "").ToString & _
                      " HAVING sum(" & strImporto & ") <> 0"

            dttPriana2 = OpenRecordset(strSQL)
            dttGroupBy = dttPriana2.Clone

            ' Each movement row is copied into dttGroupBy once for every link row with the same
            ' account and chart, with pb_codtcdc set to that link's type. A row whose account is
            ' linked under two types appears twice; a row with no matching link is dropped.
            For Each drwPriana2 In dttPriana2.Rows

                ' Memorizza tutte le righe con valori di ogni tipo centro di costo
                ' nel caso questi siano presenti
                dtrPriana2 = dttRis.Select("pbc_contoca = " & CLN__STD.NTSCInt(drwPriana2.Item("pa2_conto")) & " AND pbc_codpcca = " & CStrSQL(drwPriana2.Item("tb_azcodpcca")))
                For i = 0 To dtrPriana2.Length - 1
                    dttGroupBy.ImportRow(drwPriana2)
                    dttGroupBy.Rows(dttGroupBy.Rows.Count - 1).Item("pb_codtcdc") = dtrPriana2(i).Item("pbc_codtcdc")
                Next
            Next
            dttPriana2.Clear()

            ' NTSGroupBy is asked to sum xx_importo over every other column into dttOut, merging
            ' account-level rows that share destination and type. A False result is returned
            ' straight to the caller.
            clsGroupBy = New CLEGROUPBY

            ' Raggruppamento combinazioni importi ribaltamenti
            If Not clsGroupBy.NTSGroupBy(dttGroupBy, dttOut, _
                                    "sum(xx_importo) as xx_importo, column1, column2, pb_riga, pb_codtcdc, codditt, " & _
                                    " pa2_codcena, pa2_codcfam, pa2_commeca, pa2_coddivi, pa2_codstab, pa2_codart, " & _
                                    " pa2_fase, pa2_codcli, pa2_coddicv, pb_codgrua, pb_tipork, pb_coddica, pb_escompg, pb_rev", "", _
                                    "column1, column2, pb_riga, pb_codtcdc, codditt, " & _
                                    " pa2_codcena, pa2_codcfam, pa2_commeca, pa2_coddivi, pa2_codstab, pa2_codart, " & _
                                    " pa2_fase, pa2_codcli, pa2_coddicv, pb_codgrua, pb_tipork, pb_coddica, pb_escompg, pb_rev") Then Return False

            dttGroupBy.Clear()

            ' Completa informazioni sulle coefficienti
            strSQL = "SELECT pb_riga, pbr_codtcdc " & _
                " FROM caschebud INNER JOIN caschebur ON caschebur.pbr_codgrua = caschebud.pb_codgrua AND caschebur.pbr_tipork = caschebud.pb_tipork " & _
                " AND caschebur.pbr_coddica = caschebud.pb_coddica AND caschebur.pbr_codtcdc = caschebud.pb_codtcdc " & _
                " AND caschebur.pbr_escompg = caschebud.pb_escompg AND caschebur.pbr_rev = caschebud.pb_rev " & _
                " AND caschebur.pbr_riga = caschebud.pb_riga " & _
                " WHERE pbr_tipork = " & CStrSQL(strTiporkDest) & _
                " AND pbr_codgrua = " & nCodgrua.ToString & _
                " AND pbr_escompg = " & nEscompg.ToString & _
                " AND pbr_rev = " & nRev.ToString & _
                " AND pbr_coddica = " & CStrSQL(strCoddica) & _
                " AND pbr_coddriv = " & CStrSQL(strCoddriv) & _
                " AND pb_tipoconsu = 'R'"

            ' dttRis is reloaded with the line number and cost-centre type of the coefficient rows
            ' for strCoddriv on R lines.
            dttRis = OpenRecordset(strSQL)

            ' Each grouped row takes pb_riga from the first coefficient row of the same type; rows
            ' with no match keep -1.
            For Each dtrBudget In dttOut.Rows
                ' Confronto per tipo centro di costo della riga dei valori con quella della coefficiente
                dtrPriana2 = dttRis.Select("pbr_codtcdc = " & CStrSQL(dtrBudget.Item("pb_codtcdc")))
                If dtrPriana2.Length > 0 Then dtrBudget.Item("pb_riga") = dtrPriana2(0).Item("pb_riga")
            Next
            dttRis.Clear()
            dttOut.AcceptChanges()

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dttRis.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Writes each row of dttPesidr into capesidr, one INSERT per row. GetQueryInsertField builds
    ''' the column list once, and GetQueryInsertValue builds each VALUES part; both receive pd_ and
    ''' pd_progr, which keeps columns and values aligned. An empty table writes nothing and still
    ''' returns True.
    ''' </summary>
    Public Overridable Function ScriviRibaltamenti(ByRef dttPesidr As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim strSQLins As String = ""
        Dim strSQLval As String = ""
        Dim dtrPesidr As DataRow

        Try
            strSQLins = "INSERT INTO capesidr" & GetQueryInsertField(dttPesidr, "pd_", "pd_progr")

            For Each dtrPesidr In dttPesidr.Rows
                strSQLval = " VALUES " & GetQueryInsertValue(dttPesidr, dtrPesidr, "pd_", "pd_progr")
                strSQL = strSQLins & strSQLval
                ' The affected row count from Execute is not checked.
                Execute(strSQL)
            Next

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the R budget lines of the destination scheme from capesidr for one group, year
    ''' code, revision and month range. It then refreshes totals through AggTotaliBudgetCa2 once for
    ''' each distinct key combination.
    ''' </summary>
    Public Overridable Function AggCaBudget(ByVal strDitta As String, ByVal nCodgrua As Integer, _
                                            ByVal nEscompg As Integer, ByVal nRev As Integer, _
                                            ByVal strDataDa As String, ByVal strDataA As String, _
                                            ByVal strTiporkDest As String, ByVal strTipcena As String) As Boolean
        Dim strSQL As String = ""
        Dim strWHERE As String = ""
        Dim nRet As Integer = 0
        Dim drwRis As DataRow
        Dim dttTotBudget As New DataTable
        Dim strCodTipConsDest As String = ""

        Try
            ' strWHERE holds the FROM and WHERE shared by the reset, the recomputation and the
            ' totals query, so all three address the same cabudget rows.
            strWHERE = " FROM cabudget INNER JOIN tabtcdc ON cabudget.bu_codtcdc = tabtcdc.tb_codtcdc " & _
                       " INNER JOIN tabanaz ON cabudget.codditt = tabanaz.codditt AND cabudget.bu_codgrua = tabanaz.tb_azcodgrua " & _
                       " WHERE bu_codgrua = " & nCodgrua.ToString & _
                       " AND bu_escompg = " & nEscompg.ToString & _
                       " AND bu_rev = " & nRev.ToString & _
                       " AND bu_tipork = " & CStrSQL(strTiporkDest) & _
                       " AND bu_tipovoc = 'R'"

            ' Only centre destinations are narrowed by cost-centre type.
            If strTiporkDest = "E" Then strWHERE &= " AND tabtcdc.tb_ttipcena = " & CStrSQL(strTipcena)

            If strDitta <> "" Then strWHERE &= " AND cabudget.codditt = " & CStrSQL(strDitta)

            strWHERE &= " AND (bu_anno * 100) + bu_mese BETWEEN " & (NTSCDate(strDataDa).Year * 100 + NTSCDate(strDataDa).Month).ToString & " AND " & (NTSCDate(strDataA).Year * 100 + NTSCDate(strDataA).Month).ToString

            ' Resets value and quantity and stamps bu_dtoracalrp with the current time. The next
            ' statement writes bu_val again but leaves bu_qta at 0.
            strSQL = "UPDATE cabudget SET bu_val = 0, bu_qta = 0, bu_dtoracalrp = " & CDataOraSQL(Date.Now) & strWHERE
            nRet = Execute(strSQL)


            ' Correlated subquery: bu_val becomes the signed sum of pd_valrip over budget (B)
            ' capesidr rows that match this cabudget row on every key and detail column, with the
            ' sign taken from pb_darave. isnull turns rows with no match into 0.
            strSQL = "UPDATE cabudget SET bu_val = (SELECT isnull(SUM(pd_valrip * CASE WHEN pb_darave = 'D' THEN 1 ELSE -1 END), 0) " & _
                     " FROM capesidr INNER JOIN caschebud ON capesidr.pd_riga = caschebud.pb_riga " & _
                     " AND capesidr.pd_rev = caschebud.pb_rev AND capesidr.pd_escompg = caschebud.pb_escompg " & _
                     " AND capesidr.pd_codtcdc = caschebud.pb_codtcdc AND capesidr.pd_coddica = caschebud.pb_coddica " & _
                     " AND capesidr.pd_tipork = caschebud.pb_tipork AND capesidr.pd_codgrua = caschebud.pb_codgrua " & _
                     " WHERE pd_budcons = 'B' AND cabudget.bu_fase = capesidr.pd_fase AND cabudget.bu_codart = capesidr.pd_codart " & _
                     " AND cabudget.bu_codcli = capesidr.pd_codcli AND cabudget.bu_codcfam = capesidr.pd_codcfam " & _
                     " AND cabudget.bu_codstab = capesidr.pd_codstab AND cabudget.bu_coddivi = capesidr.pd_coddivi " & _
                     " AND cabudget.bu_codcena = capesidr.pd_codcena AND cabudget.bu_commeca = capesidr.pd_commeca " & _
                     " AND cabudget.bu_coddicv = capesidr.pd_coddicv AND cabudget.bu_escomp = capesidr.pd_escomp " & _
                     " AND cabudget.bu_riga = capesidr.pd_riga AND cabudget.bu_mese = capesidr.pd_mese " & _
                     " AND cabudget.bu_anno = capesidr.pd_anno AND cabudget.bu_riga = capesidr.pd_riga " & _
                     " AND cabudget.bu_rev = capesidr.pd_rev AND cabudget.bu_escompg = capesidr.pd_escompg " & _
                     " AND cabudget.bu_codtcdc = capesidr.pd_codtcdc AND cabudget.bu_coddica = capesidr.pd_coddica " & _
                     " AND cabudget.bu_tipork = capesidr.pd_tipork AND cabudget.bu_codgrua = capesidr.pd_codgrua " & _
                     " AND cabudget.codditt = capesidr.codditt) " & strWHERE

            nRet = Execute(strSQL)

            ' Produces one row per distinct combination of scheme keys and destination details
            ' among the selected lines.
            strSQL = "SELECT bu_tipork, bu_codgrua, bu_escompg, bu_rev, bu_codtcdc, bu_coddica, " & _
                     " bu_codcena, bu_codcfam, bu_commeca, bu_coddivi, bu_codstab, bu_codart, bu_fase, " & _
                     " bu_codcli, bu_coddicv, cabudget.codditt " & _
                     strWHERE & " GROUP BY bu_tipork, bu_codgrua, bu_escompg, bu_rev, bu_codtcdc, bu_coddica, " & _
                     " bu_codcena, bu_codcfam, bu_commeca, bu_coddivi, bu_codstab, bu_codart, bu_fase, " & _
                     " bu_codcli, bu_coddicv, cabudget.codditt  "

            dttTotBudget = OpenRecordset(strSQL)

            For Each drwRis In dttTotBudget.Rows
                ' The destination code passed to AggTotaliBudgetCa2 depends on the type: numeric
                ' codes are converted to text, Y uses the company code and Z uses bu_coddicv.
                Select Case NTSCStr(drwRis.Item("bu_tipork"))
                    Case "E" '"Centro di Costo"
                        strCodTipConsDest = NTSCInt(drwRis.Item("bu_codcena")).ToString
                    Case "L" '"Commessa Padre"
                        strCodTipConsDest = NTSCStr(drwRis.Item("bu_codcfam"))
                    Case "C" '"Commessa"
                        strCodTipConsDest = NTSCInt(drwRis.Item("bu_commeca")).ToString
                    Case "D" '"Divisione"
                        strCodTipConsDest = NTSCInt(drwRis.Item("bu_coddivi")).ToString
                    Case "S" '"Stabilimento"
                        strCodTipConsDest = NTSCInt(drwRis.Item("bu_codstab")).ToString
                    Case "A" '"Starting Material"
                        strCodTipConsDest = NTSCStr(drwRis.Item("bu_codart"))
                    Case "K" '"Cliente"
                        strCodTipConsDest = NTSCInt(drwRis.Item("bu_codcli")).ToString
                    Case "Y" '"Attività"
                        strCodTipConsDest = NTSCStr(drwRis.Item("codditt"))
                    Case "Z" '"Driver Intermedio in itinere"
                        strCodTipConsDest = NTSCStr(drwRis.Item("bu_coddicv"))
                End Select

                ' The first failing total stops the loop and returns False, leaving the remaining
                ' combinations unprocessed while the earlier UPDATEs stay applied.
                If Not AggTotaliBudgetCa2(strDitta, _
                                       NTSCStr(drwRis.Item("bu_tipork")), _
                                       NTSCInt(drwRis.Item("bu_codgrua")), _
                                       NTSCInt(drwRis.Item("bu_escompg")), _
                                       NTSCInt(drwRis.Item("bu_rev")), _
                                       NTSCInt(drwRis.Item("bu_codtcdc")), _
                                       NTSCStr(drwRis.Item("bu_coddica")), _
                                       strCodTipConsDest.Trim) Then Return False
            Next

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dttTotBudget.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Stamps bu_dtoracalrc with the current time on destination budget rows in the same group,
    ''' year code, revision and month range whose scheme line has pb_tipoconsu R. No amounts change.
    ''' Unlike AggCaBudget, rows are chosen by the scheme line rather than by bu_tipovoc.
    ''' </summary>
    Public Overridable Function AggCaBudgetDataElabCons(ByVal strDitta As String, ByVal nCodgrua As Integer, _
                                                        ByVal nEscompg As Integer, ByVal nRev As Integer, _
                                                        ByVal strDataDa As String, ByVal strDataA As String, _
                                                        ByVal strTiporkDest As String, ByVal strTipcena As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "UPDATE cabudget SET bu_dtoracalrc = " & CDataOraSQL(Date.Now) & _
                     " FROM cabudget INNER JOIN tabtcdc ON cabudget.bu_codtcdc = tabtcdc.tb_codtcdc " & _
                     " INNER JOIN tabanaz ON cabudget.codditt = tabanaz.codditt AND cabudget.bu_codgrua = tabanaz.tb_azcodgrua " & _
                     " INNER JOIN caschebud ON cabudget.bu_riga = caschebud.pb_riga " & _
                     " AND cabudget.bu_rev = caschebud.pb_rev AND cabudget.bu_escompg = caschebud.pb_escompg " & _
                     " AND cabudget.bu_codtcdc = caschebud.pb_codtcdc AND cabudget.bu_coddica = caschebud.pb_coddica " & _
                     " AND cabudget.bu_tipork = caschebud.pb_tipork AND cabudget.bu_codgrua = caschebud.pb_codgrua " & _
                     " WHERE cabudget.bu_codgrua = " & nCodgrua.ToString & _
                     " AND cabudget.bu_escompg = " & nEscompg.ToString & _
                     " AND cabudget.bu_rev = " & nRev.ToString & _
                     " AND cabudget.bu_tipork = " & CStrSQL(strTiporkDest) & _
                     " AND caschebud.pb_tipoconsu = 'R'"

            ' As in AggCaBudget, only centre destinations are narrowed by cost-centre type.
            If strTiporkDest = "E" Then strSQL &= " AND tabtcdc.tb_ttipcena = " & CStrSQL(strTipcena)

            If strDitta <> "" Then strSQL &= " AND cabudget.codditt = " & CStrSQL(strDitta)

            strSQL &= " AND (bu_anno * 100) + bu_mese BETWEEN " & (NTSCDate(strDataDa).Year * 100 + NTSCDate(strDataDa).Month).ToString & " AND " & (NTSCDate(strDataA).Year * 100 + NTSCDate(strDataA).Month).ToString

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

End Class
