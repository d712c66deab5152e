' Sums the open rows of scaden or scadenec for each bank ABI/CAB pair and date period and adds the
' totals into the ttsttfte table, or returns the matching rows for drill-down. The main function
' first offers its arguments to the custom-function hook. It then reads company and parameter
' settings and builds one SQL statement from the filters. After running it, the function either
' issues one UPDATE per grouped row or appends the rows to the caller's table. The NoVeicolati
' overloads only pass through the hook and forward to a longer overload, turning errors into
' NTSException.
Imports SytaVan.CLN__STD

Partial Public Class CLDTFSTTE
	Inherits CLD__BASE

    ''' <summary>
    ''' Returns True on success. In drill-down mode dttDrilld must already be an instance, because
    ''' its Rows are read. arPeriodi is read from index 1 onward as successive period limit dates.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_GetImportiScadenPrevisti(ByVal strDitta As String, _
                                             ByVal lIIttsttfte As Integer, _
                                             ByVal nBancaDa As Integer, _
                                             ByVal nBancaA As Integer, _
                                             ByVal strDataDa As String, _
                                             ByVal strDataA As String, _
                                             ByVal nGGragg As Integer, _
                                             ByVal dPercinso As Decimal, _
                                             ByVal bRatingNull As Boolean, _
                                             ByVal bRating1 As Boolean, _
                                             ByVal bRating2 As Boolean, _
                                             ByVal bRating3 As Boolean, _
                                             ByVal bRating4 As Boolean, _
                                             ByVal strIntegr As String, _
                                             ByVal nCodvalu As Integer, _
                                             ByVal bUsaScadenec As Boolean, _
                                             ByVal bPerDrillDown As Boolean, _
                                             ByRef dttDrilld As DataTable, _
                                             ByVal strTiposaldo As String, _
                                             ByVal nAbi As Integer, _
                                             ByVal nCab As Integer, _
                                             ByVal strTipoScad As String, _
                                             ByRef arPeriodi As ArrayList) As Boolean
        Dim strSql As String = ""
        Dim dttTmp As New DataTable

        Dim drw As DataRow

        ' dDataScad starts at strDataDa and is the upper limit of the current period while the
        ' rows are distributed into periods.
        Dim dDataScad As Date = CLN__STD.NTSCDate(strDataDa)
        Dim nIndexPer, nIndxPerUpd As Integer

        nIndexPer = 1

        Dim strCampoDataScad As String = "scaden"
        Dim strQueryDate As String = ""

        Dim bNoGestEfCc As Boolean = False
        Dim nContoEff As Integer = 0
        Dim nControCLBB As Integer = 0
        Dim nCauemef As Integer = 0

        Try
            ' The byref arguments sit at index 17 (dttDrilld) and 22 (arPeriodi). When a custom
            ' function handles the call, these are copied back and its result is returned, so the
            ' standard code below never runs.
            Dim arrCustomFun As New ArrayList(New Object() {strDitta, lIIttsttfte, nBancaDa, nBancaA, strDataDa, strDataA, nGGragg, _
            dPercinso, bRatingNull, bRating1, bRating2, bRating3, bRating4, strIntegr, _
            nCodvalu, bUsaScadenec, bPerDrillDown, dttDrilld, strTiposaldo, nAbi, nCab, strTipoScad, arPeriodi})
            Dim objRet As Object = Nothing

            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), arrCustomFun, objRet) Then
                dttDrilld = arrCustomFun(17)
                arPeriodi = arrCustomFun(22)
                Return objRet
            End If

            ' Forcing strTipoScad to "T" skips the tabnaut join and filters, which name scaden
            ' literally and would not match a query on scadenec.
            If bUsaScadenec Then
                strCampoDataScad = "scadenec"
                strTipoScad = "T"
            End If

            ' The same period expression is used as the selected key, the GROUP BY term and the
            ' ORDER BY term, so all three must stay identical.
            strQueryDate = QueryDate(arPeriodi, "isnull(sc_dtprevip, sc_datsca)", dDataScad, "", nGGragg, False)

            ' Rows(0) is read without a check, so the company row must exist. Any value of
            ' ac_gestefcc other than "S" turns on the effects-account exclusions further down.
            ValCodiceDb(strDitta, strDitta, "ANADITAC", "S", "", dttTmp, "", "", "")

            If CLN__STD.NTSCStr(dttTmp.Rows(0)("ac_gestefcc")) <> "S" Then
                bNoGestEfCc = True
            End If

            'Verifica /valorizza il conto effetti
            ValCodiceDb("1", strDitta, "TABPECG", "S", "", dttTmp, "", "", "")

            ' nContoEff is the account excluded from scaden rows, and it is matched in the NOT
            ' EXISTS subquery below.
            nContoEff = TrovaContoDaContrEConto(strDitta, _
                                CLN__STD.NTSCInt(dttTmp.Rows(0)("tb_contreff")), _
                                CLN__STD.NTSCInt(dttTmp.Rows(0)("tb_coneff")))

            nControCLBB = TrovaContoDaContrEConto(strDitta, _
                                CLN__STD.NTSCInt(dttTmp.Rows(0)("tb_conclabpd")), _
                                CLN__STD.NTSCInt(dttTmp.Rows(0)("tb_conclrb")))

            ' nCauemef is the journal causal matched in that same subquery.
            nCauemef = CLN__STD.NTSCInt(dttTmp.Rows(0)("tb_cauemef"))

            dttTmp.Clear()
          

            ' Without drill-down the amount is wrapped in SUM so that it aggregates per group.
            ' With drill-down the parentheses remain but enclose a plain per-row expression.
            ' nCodvalu = -1 reads sc_importo, and any other value reads sc_impval.
            strSql = "SELECT " & _
                        IIf(bPerDrillDown = False, "SUM", "").ToString & _
                        "(" & _
                        IIf(nCodvalu = -1, "sc_importo", "sc_impval").ToString

            ' Reduces the amount by dPercinso percent, but only for rows with sc_tippaga up to 2
            ' and sc_darave not 'A'. Example: 1000 with dPercinso 5 gives 1000 - 1000 / 100 * 5 =
            ' 950. Other rows keep their full amount.
            If dPercinso <> 0 Then
                strSql &= " - CASE WHEN sc_tippaga > 2 OR sc_darave = 'A' THEN 0 ELSE " & _
                                IIf(nCodvalu = -1, "sc_importo", "sc_impval").ToString & _
                                " / 100 * " & CDblSQL(dPercinso) & " END "
            End If

            If bPerDrillDown = False Then
                strSql &= ") as xx_importo,  tb_abi, tb_cab, " & strQueryDate & " AS xx_scad "
            Else
                ' Shapes the drill-down rows with fixed column names so they can be merged into
                ' dttDrilld. tb_codbanc is always nBancaDa, and the registration columns come from
                ' the due date and progressive for scadenec, or from the registration date and
                ' number for scaden.
                strSql &= ") as xx_importo, 0 as xx_saldo, " & _
                    nBancaDa.ToString & " as tb_codbanc, " & _
                    strQueryDate & " AS xx_datreg, sc_conto as xx_conto, an_descr1 as xx_desconto, " & _
                    IIf(bUsaScadenec, "sc_datsca", "sc_datreg").ToString & " as xx_datregcg, " & _
                    IIf(bUsaScadenec, "sc_progr", "sc_numreg").ToString & " as xx_numregcg, " & _
                    IIf(bUsaScadenec, "'X'", "'S'").ToString & " as xx_tipo,  0 as xx_causale, " & _
                    IIf(bUsaScadenec, "sc_descr", "tb_descauc").ToString & " as xx_descr, isnull(sc_dtprevip, sc_datsca) as xx_datscad "
            End If

            ' The inner joins drop rows with no matching bank or anagra record, while the LEFT
            ' JOIN keeps rows that have no causal.
            strSql &= " FROM " & strCampoDataScad & _
                        " INNER JOIN tabbanc ON " & strCampoDataScad & ".codditt = tabbanc.codditt AND " & strCampoDataScad & ".sc_codbanc = tabbanc.tb_codbanc " & _
                        " INNER JOIN anagra ON " & strCampoDataScad & ".codditt = anagra.codditt AND " & strCampoDataScad & ".sc_conto = anagra.an_conto " & _
                        " LEFT JOIN tabcauc ON " & strCampoDataScad & ".sc_causale = tabcauc.tb_codcauc"

            If strTipoScad <> "T" Then
                strSql &= " LEFT JOIN tabnaut ON scaden.sc_codnaut = tabnaut.tb_codnaut "
            End If

            ' Keeps rows that are unsettled, due by strDataA, in the bank range, with a non-zero
            ' amount, and whose bank has non-zero ABI, CAB and bank account.
            strSql &= " WHERE " & strCampoDataScad & ".codditt = " & CStrSQL(strDitta) & _
                        " AND sc_flsaldato = 'N'" & _
                        " AND sc_datsca <= " & CDataSQL(strDataA) & _
                        " AND sc_codbanc BETWEEN " & _
                        nBancaDa.ToString & " AND " & nBancaA.ToString & _
                        " AND " & IIf(nCodvalu = -1, "sc_importo", "sc_impval").ToString & _
                        " <> 0 AND tb_abi <> 0 AND tb_cab <> 0 AND tb_conbanc <> 0"

            ' "S" keeps rows with tb_flpagab 'S' or no sc_codnaut. "N" keeps only tb_flpagab 'N'.
            ' "T" adds no filter.
            If strTipoScad = "S" Then
                strSql = strSql & " AND (tabnaut.tb_flpagab = 'S' OR scaden.sc_codnaut = 0) "
            End If

            If strTipoScad = "N" Then
                strSql = strSql & " AND (tabnaut.tb_flpagab = 'N') "
            End If

            If bUsaScadenec Then
                'nothing
            Else
                ' Applies only to scaden. It excludes rows posted on the effects account.
                If bNoGestEfCc Then
                    strSql = strSql & " AND sc_conto <> " & nContoEff


                    ' Also excludes rows whose registration has a journal line with causal
                    ' nCauemef on the effects account, where that line still has an unsettled row
                    ' in scaden.
                    strSql = strSql & " AND NOT EXISTS (" & _
                        "SELECT *  FROM prinot INNER JOIN scaden AS s1 " & _
                        "ON prinot.codditt = s1.codditt AND prinot.pn_datreg = s1.sc_datreg " & _
                        " AND prinot.pn_numreg = s1.sc_numreg AND prinot.pn_conto = s1.sc_conto " & _
                        " WHERE prinot.codditt = scaden.codditt AND prinot.pn_datreg = scaden.sc_datreg " & _
                        " AND prinot.pn_numreg = scaden.sc_numreg " & _
                        " AND prinot.pn_causale = " & nCauemef & _
                        " AND prinot.pn_conto = " & nContoEff & _
                        " AND s1.sc_flsaldato = 'N')"
                End If
            End If

            ' Each rating flag that is False removes rows with that anagra.an_trating value
            ' (blank, then '1' to '4'). With all five flags False, only other rating values
            ' remain.
            If CBool(bRatingNull) = False Then
                strSql &= " AND anagra.an_trating <> ' '"
            End If

            If CBool(bRating1) = False Then
                strSql &= " AND anagra.an_trating <> '1'"
            End If

            If CBool(bRating2) = False Then
                strSql &= " AND anagra.an_trating <> '2'"
            End If

            If CBool(bRating3) = False Then
                strSql &= " AND anagra.an_trating <> '3'"
            End If

            If CBool(bRating4) = False Then
                strSql &= " AND anagra.an_trating <> '4'"
            End If

            ' -1 means no currency filter. Any other value restricts the rows to that sc_codvalu.
            If nCodvalu <> -1 Then
                strSql &= " AND sc_codvalu = " & nCodvalu.ToString
            End If

            ' "E" means no filter on sc_integr.
            If strIntegr <> "E" Then
                strSql &= " AND sc_integr = " & CStrSQL(strIntegr)
            End If

            If bPerDrillDown = False Then
                strSql &= " GROUP BY " & _
                    "tb_abi, tb_cab, " & strQueryDate
            Else
                ' In drill-down mode the rows are restricted to the single ABI/CAB pair passed in.
                strSql &= " AND tb_abi = " & nAbi & _
                            " AND tb_cab = " & nCab
            End If

            strSql &= " ORDER BY " & strQueryDate

            ' OpenRecordset returns a new table, replacing the one used for the settings.
            dttTmp = OpenRecordset(strSql)

            If bPerDrillDown = False Then
                nIndexPer = 1
                ' Rows must be processed in ascending date order, because dDataScad and nIndexPer
                ' only ever move forward.
                For Each drw In dttTmp.Select("", "xx_scad ASC")
                    ' Seleziono il periodo corrente
                    Do
                        ' Advances to the first period whose limit is on or after the row date.
                        ' Example: a date after strDataDa but not after arPeriodi(1) leaves
                        ' dDataScad = arPeriodi(1) and nIndexPer = 2. If the date lies past the
                        ' last element of arPeriodi, Item throws and the Catch handles it.
                        If CLN__STD.NTSCDate(drw("xx_scad")) <= dDataScad Then Exit Do
                        dDataScad = CLN__STD.NTSCDate(arPeriodi.Item(nIndexPer))
                        nIndexPer += 1
                    Loop

                    ' cerco di accumunare gli importi sullo stessa data
                    Dim sUpdate As New Text.StringBuilder

                    ' The amount goes into its own period column and every later one up to
                    ' tt_imp12, so the columns hold running totals. Example: 100 in period 3 is
                    ' added to tt_imp3 through tt_imp12. When nIndexPer is past 12, no clause is
                    ' built and no UPDATE runs.
                    For nIndxPerUpd = nIndexPer To 12
                        sUpdate.Append(" tt_imp" & nIndxPerUpd.ToString & " = tt_imp" & nIndxPerUpd.ToString & " + " & CDblSQL(CLN__STD.NTSCDec(drw("xx_importo"))) & ", ")
                    Next

                    If sUpdate.Length > 0 Then
                        ' Drops the trailing ", " left after the last assignment.
                        sUpdate.Remove(sUpdate.Length - 2, 2)

                        strSql = "UPDATE ttsttfte SET "
                        strSql &= sUpdate.ToString
                        ' Updates only the ttsttfte rows of this instance and ABI/CAB pair. Pairs
                        ' with no matching row change nothing.
                        strSql &= " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND instid = " & lIIttsttfte & _
                                    " AND tt_abi = " & drw("tb_abi").ToString & _
                                    " AND tt_cab = " & drw("tb_cab").ToString
                        ' The target rows are always those with tiposaldo 'B', whatever
                        ' strTiposaldo holds.
                        strSql &= " AND tt_tiposaldo = " & "'B'"
                        Execute(strSql)
                    End If
                Next
            Else
                ' An empty table is replaced by a copy that carries the query's columns. Otherwise
                ' the rows are appended, and ImportRow fills only the columns whose names match.
                If dttDrilld.Rows.Count = 0 Then
                    dttDrilld = dttTmp.Copy
                Else
                    For Each drw In dttTmp.Rows
                        dttDrilld.ImportRow(drw)
                    Next
                End If
            End If

            Return True
        Catch ex As Exception
            ' No Return follows, so if GestError returns, the function ends with the default
            ' False.
            Dim strError As String = GestError(ex, Me, strSql, oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Clearing dttTmp does not touch dttDrilld, which holds its own copied or imported
            ' rows.
            dttTmp.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Forwards with due-item type "T". Any error is logged and rethrown as NTSException rather
    ''' than returned as False.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_GetImportiScadenNoVeicolati(ByVal strDitta As String, _
                                             ByVal lIIttsttfte As Integer, _
                                             ByVal strDataDa As String, _
                                             ByVal strDataA As String, _
                                             ByVal nGGragg As Integer, _
                                             ByVal dPercinso As Decimal, _
                                             ByVal bRatingNull As Boolean, _
                                             ByVal bRating1 As Boolean, _
                                             ByVal bRating2 As Boolean, _
                                             ByVal bRating3 As Boolean, _
                                             ByVal bRating4 As Boolean, _
                                             ByVal strIntegr As String, _
                                             ByVal nCodvalu As Integer, _
                                             ByVal bUsaScadenec As Boolean, _
                                             ByVal bPerDrillDown As Boolean, _
                                             ByRef dttDrilld As DataTable, _
                                             ByVal strTiposaldo As String) As Boolean
Try
            ' Passes Nothing as the extra final argument to the longer overload.
            Return RiempiTTSTTFTE_GetImportiScadenNoVeicolati(strDitta, lIIttsttfte, strDataDa, strDataA, _
                                                       nGGragg, dPercinso, bRatingNull, bRating1, _
                                                       bRating2, bRating3, bRating4, strIntegr, nCodvalu, bUsaScadenec, _
                                                       bPerDrillDown, dttDrilld, strTiposaldo, "T", Nothing)
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, "", False)
            Throw New NTSException(strError)
        End Try
    End Function
    ''' <summary>
    ''' Same as the shorter overload, but with the type filter ("S", "N" or "T") chosen by the
    ''' caller.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_GetImportiScadenNoVeicolati(ByVal strDitta As String, _
                                           ByVal lIIttsttfte As Integer, _
                                           ByVal strDataDa As String, _
                                           ByVal strDataA As String, _
                                           ByVal nGGragg As Integer, _
                                           ByVal dPercinso As Decimal, _
                                           ByVal bRatingNull As Boolean, _
                                           ByVal bRating1 As Boolean, _
                                           ByVal bRating2 As Boolean, _
                                           ByVal bRating3 As Boolean, _
                                           ByVal bRating4 As Boolean, _
                                           ByVal strIntegr As String, _
                                           ByVal nCodvalu As Integer, _
                                           ByVal bUsaScadenec As Boolean, _
                                           ByVal bPerDrillDown As Boolean, _
                                           ByRef dttDrilld As DataTable, _
                                           ByVal strTiposaldo As String, _
                                           ByVal strTipoScad As String) As Boolean
Try
            Dim arrCustomFun As New ArrayList(New Object() {strDitta, lIIttsttfte, strDataDa, strDataA, _
            nGGragg, dPercinso, bRatingNull, bRating1, _
            bRating2, bRating3, bRating4, strIntegr, nCodvalu, bUsaScadenec, _
            bPerDrillDown, dttDrilld, strTiposaldo, strTipoScad})

            Dim objRet As Object = Nothing

            ' dttDrilld sits at index 15 of the argument list and is copied back when a custom
            ' function handles the call.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), arrCustomFun, objRet) Then
                dttDrilld = arrCustomFun(15)
                Return objRet
            End If

            Return RiempiTTSTTFTE_GetImportiScadenNoVeicolati(strDitta, lIIttsttfte, strDataDa, strDataA, _
                                                       nGGragg, dPercinso, bRatingNull, bRating1, _
                                                       bRating2, bRating3, bRating4, strIntegr, nCodvalu, bUsaScadenec, _
                                                       bPerDrillDown, dttDrilld, strTiposaldo, strTipoScad, Nothing)
        Catch ex As Exception
            ' Unlike the main function, errors here are logged without the SQL text and rethrown
            ' instead of being turned into False.
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, "", False)
            Throw New NTSException(strError)
        End Try
    End Function

End Class
