' Fills the monthly amount columns tt_imp1 to tt_imp12 of the ttsttfte rows for each bank, using
' scaden records that are settled, placed in a distinta and tied to banks of type 'C'. It can also
' copy the detail into a drill-down table. The main method makes two passes over those records:
' amounts are added from their distinta date and subtracted from their due date. Each amount is
' carried into its period and every later one, so the columns hold running balances. On the
' due-date pass, maturing amounts are then moved to the 'Z' and 'B' banks that share the source
' bank's ABI/CAB. Two Anticipi overloads first offer the call to a custom override and otherwise
' delegate to another overload.
Imports SytaVan.CLN__STD
Imports System.Data.Common
Imports System.Text

Partial Public Class CLDTFSTTE
    Inherits CLD__BASE

    ''' <summary>
    ''' Only issues UPDATEs, so the ttsttfte rows with tiposaldo 'A' for this instid and each bank
    ''' must already exist. arPeriodi is read from index 1 upward as period end dates, with
    ''' strDataDa as the start. Returns True on completion; returns False if TABBANC cannot be read
    ''' or an exception is logged.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_GetImportiScadenSBF(ByVal strDitta As String, ByVal lIIttsttfte As Integer,
        ByVal nBancaDa As Integer, ByVal nBancaA As Integer, ByVal strDataDa As String,
        ByVal strDataA As String, ByVal nGGragg As Integer, ByVal dPercinso As Decimal,
        ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, ByVal bRating2 As Boolean,
        ByVal bRating3 As Boolean, ByVal bRating4 As Boolean, ByVal strIntegr As String,
        ByVal nCodvalu As Integer, ByVal bPerDrillDown As Boolean,
        ByRef dttDrilld As DataTable, ByVal strTiposaldo As String, ByRef strError As String,
        ByVal bPerFidi As Boolean, ByRef arPeriodi As ArrayList) As Boolean
        Dim strSQL As String = ""
        Dim dttScad As New DataTable
        ' Upper boundary of the current period; it is reset to strDataDa before each pass and
        ' moved forward through arPeriodi as dates grow.
        Dim dtData As DateTime = NTSCDate(strDataDa)
        Dim nPeriodo As Integer = 1
        Dim strCampoData As String = ""
        Dim nCiclo As Integer = 0
        Dim strSegno As String = ""
        Dim dsBanc As New DataSet
        Dim nConAnticip As Integer = 0
        Dim nCodbancB As Integer = 0
        Dim nCodbancZ As Integer = 0
        Dim dImpAnt As Decimal = 0
        Dim dttTmp As New DataTable
        Dim nPasso As Integer = 0
        Dim nAbi As Integer = 0
        Dim nCab As Integer = 0
        Dim dtrBanc As DataRow()
        Try
            Dim oCustInput As ArrayList
            Dim oCustRet As Object

            oCustRet = Nothing
            ' The positions in this array must match the indexes read back below: 16 is dttDrilld,
            ' 18 is strError and 20 is arPeriodi.
            oCustInput = New ArrayList(New Object() {strDitta, _
            lIIttsttfte, _
            nBancaDa, _
            nBancaA, _
            strDataDa, _
            strDataA, _
            nGGragg, _
            dPercinso, _
            bRatingNull, _
            bRating1, _
            bRating2, _
            bRating3, _
            bRating4, _
            strIntegr, _
            nCodvalu, _
            bPerDrillDown, _
            dttDrilld, _
            strTiposaldo, _
            strError, _
            bPerFidi, _
            arPeriodi})
            ' When a custom implementation handles the call, its ByRef results are copied back
            ' from the input array and its return value replaces this method's work.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oCustInput, oCustRet) Then
                dttDrilld = CType(oCustInput(16), DataTable)
                strError = NTSCStr(oCustInput(18))
                arPeriodi = CType(oCustInput(20), ArrayList)
                Return CBool(oCustRet)
            End If

            ' Bank master rows are loaded once and searched in memory by the maturing-effects
            ' section of the second pass.
            If Not LeggiTabellaSemplice(strDitta, "TABBANC", dsBanc) Then Return False

            ' Pass 0 places each amount at its distinta date with a plus sign. Pass 1 places the
            ' same records at their due date with a minus sign, so an effect counts only between
            ' presentation and maturity.
            For nCiclo = 0 To 1
                dtData = NTSCDate(strDataDa)
                If nCiclo = 0 Then
                    ' The grouping and sort key is the SQL expression QueryDate builds over the
                    ' chosen date column from arPeriodi and nGGragg.
                    strCampoData = QueryDate(arPeriodi, "sc_dtdist", dtData, "", nGGragg, False)
                    strSegno = " + "
                Else
                    strCampoData = QueryDate(arPeriodi, "sc_datsca", dtData, "", nGGragg, False)
                    strSegno = " - "
                End If

                ' Without drill-down, amounts are summed per bank and date key. With drill-down,
                ' each record comes back as its own row. sc_importo is used when nCodvalu is -1,
                ' otherwise sc_impval.
                strSQL = "SELECT " & IIf(Not bPerDrillDown, "SUM", "").ToString & "(" & _
                         IIf(nCodvalu = -1, "sc_importo", "sc_impval").ToString & _
                         ") as xx_importo, 0 as xx_saldo,  sc_codbanc, " & strCampoData & " AS xx_scad "
                If bPerDrillDown Then
                    strSQL = strSQL & ", sc_conto as xx_conto, an_descr1 as xx_desconto, sc_datreg as xx_datregcg, sc_numreg as xx_numregcg, 'S' as xx_tipo, 0 as xx_causale, " & _
                             CStrSQL(IIf(nCiclo = 0, oApp.Tr(Me, 129635043873828125, "Presentaz. distinta"), oApp.Tr(Me, 129635044042304687, "Maturazione effetto")).ToString) & _
                             " as xx_descr, isnull(sc_dtprevip, sc_datsca) as xx_datscad "
                End If
                strSQL = strSQL & " FROM scaden INNER JOIN tabbanc ON scaden.codditt = tabbanc.codditt AND scaden.sc_codbanc = tabbanc.tb_codbanc " & _
                         " INNER JOIN anagra ON scaden.codditt = anagra.codditt AND scaden.sc_conto = anagra.an_conto " & _
                         " WHERE scaden.codditt = " & CStrSQL(strDitta) & _
                         " AND sc_flsaldato = 'S' AND sc_fldis = 'S' AND sc_dtdist <> '' AND an_tipo = 'S' AND sc_controp <> 0" & _
                         " AND sc_codbanc BETWEEN " & nBancaDa.ToString & " AND " & nBancaA.ToString & _
                         " AND " & IIf(nCodvalu = -1, "sc_importo", "sc_impval").ToString & " <> 0" & _
                         " AND tb_abi <> 0 AND tb_cab <> 0 AND tb_conbanc <> 0 AND tb_tiprap = 'C'"
                If nCodvalu <> -1 Then strSQL = strSQL & " AND sc_codvalu = " & nCodvalu.ToString
                ' The value "E" means no filter on sc_integr.
                If strIntegr <> "E" Then strSQL = strSQL & " AND sc_integr = " & CStrSQL(strIntegr)
                If Not bPerDrillDown Then
                    strSQL = strSQL & " GROUP BY sc_codbanc, " & strCampoData
                Else
                    ' Only the drill-down query is limited to dates up to strDataA; the grouped
                    ' query has no upper date bound.
                    strSQL = strSQL & " AND " & IIf(nCiclo = 0, "sc_dtdist", "sc_datsca").ToString & " <= " & CDataSQL(strDataA)
                End If
                strSQL = strSQL & " ORDER BY " & strCampoData
                dttScad = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                If bPerDrillDown Then
                    ' Renaming to the drill-down table's column names lets ImportRow, which
                    ' matches columns by name, fill xx_datreg and tb_codbanc. The names are
                    ' restored afterwards because later Select calls and updates use xx_scad and
                    ' sc_codbanc.
                    dttScad.Columns("xx_scad").ColumnName = "xx_datreg"
                    dttScad.Columns("sc_codbanc").ColumnName = "tb_codbanc"
                    For Each dtrT As DataRow In dttScad.Rows
                        dttDrilld.ImportRow(dtrT)
                        If strSegno = " - " Then
                            ' Due-date rows go into the drill-down as negatives, matching the
                            ' subtraction applied to the balances.
                            dttDrilld.Rows(dttDrilld.Rows.Count - 1)!xx_importo = NTSCDec(dttDrilld.Rows(dttDrilld.Rows.Count - 1)!xx_importo) * -1
                        End If
                    Next
                    dttScad.Columns("xx_datreg").ColumnName = "xx_scad"
                    dttScad.Columns("tb_codbanc").ColumnName = "sc_codbanc"
                End If

                nPeriodo = 1
                ' Rows are walked in ascending date order, so the period index only moves forward.
                ' Example: strDataDa 01/01 and arPeriodi(1) 31/01. A row dated 15/01 moves dtData
                ' to 31/01 and nPeriodo to 2, while a row on or before 01/01 stays in period 1.
                For Each dtrScad As DataRow In dttScad.Select("", "xx_scad ASC")
                    Do While NTSCDate(dtrScad!xx_scad) > dtData
                        dtData = NTSCDate(arPeriodi(nPeriodo))
                        nPeriodo += 1
                    Loop

                    Dim sbSet As New StringBuilder
                    ' Applying the amount to this period and every later column keeps the columns
                    ' cumulative. If nPeriodo is past 12, nothing is appended and the update below
                    ' is skipped.
                    For nMese As Integer = nPeriodo To 12
                        sbSet.Append(" tt_imp" & nMese.ToString & " = tt_imp" & nMese.ToString & strSegno & CDblSQL(NTSCDec(dtrScad!xx_importo)) & ", ")
                    Next
                    If sbSet.Length > 0 Then
                        ' Drops the trailing ", " left by the last SET clause.
                        sbSet.Remove(sbSet.Length - 2, 2)
                        strSQL = "UPDATE ttsttfte SET "
                        strSQL += sbSet.ToString
                        strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta) & _
                                 " AND instid = " & lIIttsttfte & _
                                 " AND tt_codbanc = " & dtrScad!sc_codbanc.ToString & _
                                 " AND tt_tiposaldo = 'A'"
                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                    End If
                Next

                ' Only on the due-date pass, and not when bPerFidi is set, are maturing amounts
                ' credited to the linked advance ('Z') and current-account ('B') banks.
                If nCiclo = 1 And Not bPerFidi Then
                    dtData = NTSCDate(strDataDa)
                    nPeriodo = 1
                    ' Rows on or before strDataDa are excluded. Rows are sorted ascending, so once
                    ' a row falls past period 12 every later row does too and the loop exits.
                    For Each dtrAnt As DataRow In dttScad.Select("xx_scad > " & CDataSQL(strDataDa), "xx_scad ASC")
                        Do While NTSCDate(dtrAnt!xx_scad) > dtData
                            dtData = NTSCDate(arPeriodi(nPeriodo))
                            nPeriodo += 1
                        Loop
                        If nPeriodo > 12 Then Exit For

                        nCodbancB = 0
                        nCodbancZ = 0
                        nConAnticip = 0
                        nAbi = 0
                        nCab = 0
                        ' Reads the source bank's advance account and ABI/CAB. The first matching
                        ' row is used.
                        dtrBanc = dsBanc.Tables("TABBANC").Select("tb_codbanc = " & dtrAnt!sc_codbanc.ToString)
                        nConAnticip = NTSCInt(dtrBanc(0)!tb_conanticip)
                        nAbi = NTSCInt(dtrBanc(0)!tb_abi)
                        nCab = NTSCInt(dtrBanc(0)!tb_cab)

                        ' The 'B' bank is the lowest-coded bank of that type with the same
                        ' ABI/CAB.
                        dtrBanc = dsBanc.Tables("TABBANC").Select(" tb_abi = " & nAbi.ToString & " AND tb_cab = " & nCab.ToString & " AND tb_tiprap = 'B'", "tb_codbanc")
                        If dtrBanc.Length > 0 Then nCodbancB = NTSCInt(dtrBanc(0)!tb_codbanc)

                        If nConAnticip <> 0 Then
                            ' A 'Z' bank is looked up only when the source bank has an advance
                            ' account. It must carry that account as tb_conbanc and share the
                            ' ABI/CAB.
                            dtrBanc = dsBanc.Tables("TABBANC").Select("tb_conbanc = " & nConAnticip.ToString & " AND tb_abi = " & nAbi.ToString & " AND tb_cab = " & nCab.ToString & " AND tb_tiprap = 'Z'", "tb_codbanc")
                            If dtrBanc.Length > 0 Then nCodbancZ = NTSCInt(dtrBanc(0)!tb_codbanc)
                        End If

                        ' With neither linked bank, the warning is appended and this
                        ' maturing row is left unassigned.
                        If nCodbancB = 0 And nCodbancZ = 0 Then
                            strError = strError & oApp.Tr(Me, 129721403568533254, "ATTENZIONE: per il cod. banca |" & dtrAnt!sc_codbanc.ToString & _
                                       "| non è stato trovato nessun conto 'banca C/ANT. SBF', oppure  non è stato trovato nessun sottoconto Banca C/C collegato all'abi/cab' |" & _
                                       nAbi.ToString & "/" & nCab.ToString & "|': non sarà possibile assegnare a tale banca gli effetti in maturazione") & vbCrLf
                            Continue For
                        End If

                        ' dImpAnt is the 'Z' bank's current balance for the row's period only. It
                        ' stays 0 when there is no 'Z' bank or no ttsttfte row for it.
                        dImpAnt = 0
                        If nCodbancZ <> 0 Then
                            strSQL = " SELECT * FROM ttsttfte " & _
                                     " WHERE codditt = " & CStrSQL(strDitta) & _
                                     " AND instid = " & lIIttsttfte.ToString & _
                                     " AND tt_codbanc = " & nCodbancZ.ToString & _
                                     " AND tt_tiposaldo = 'A'"
                            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                            If dttTmp.Rows.Count > 0 Then
                                dImpAnt = NTSCDec(dttTmp.Rows(0)("tt_imp" & nPeriodo.ToString))
                                dttTmp.Clear()
                            End If
                        End If

                        ' Pass 0 pays down the 'Z' balance and pass 1 credits the 'B' bank; with
                        ' dImpAnt at 0 only pass 1 runs. Example: dImpAnt -300 and amount 500 set
                        ' 'Z' to 0, and the 200 remainder goes to 'B'. With an amount of 200, 'Z'
                        ' becomes -100 and pass 1 is skipped.
                        For nPasso = 0 To 1
                            If dImpAnt = 0 Then nPasso = 1
                            Dim sbSetAnt As New StringBuilder
                            For nMese As Integer = nPeriodo To 12
                                If nPasso = 0 Then
                                    ' Each month column of 'Z' is raised by the amount but capped
                                    ' at zero, checked column by column.
                                    sbSetAnt.Append(" tt_imp" & nMese.ToString & " = CASE WHEN tt_imp" & nMese.ToString & " + " & CDblSQL(NTSCDec(dtrAnt!xx_importo)) & _
                                                    " > 0 THEN 0 ELSE tt_imp" & nMese.ToString & " + " & CDblSQL(NTSCDec(dtrAnt!xx_importo)) & " END, ")
                                Else
                                    sbSetAnt.Append(" tt_imp" & nMese.ToString & " = tt_imp" & nMese.ToString & " + " & CDblSQL(NTSCDec(dtrAnt!xx_importo)) & ", ")
                                End If
                            Next
                            If sbSetAnt.Length > 0 Then
                                sbSetAnt.Remove(sbSetAnt.Length - 2, 2)
                                strSQL = "UPDATE ttsttfte SET "
                                strSQL += sbSetAnt.ToString
                                strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta) & _
                                         " AND instid = " & lIIttsttfte
                                If nPasso = 0 Then
                                    strSQL = strSQL & " AND tt_codbanc = " & nCodbancZ.ToString & " AND tt_tiposaldo = 'A'"
                                Else
                                    ' Pass 1 receives the full amount, or only the remainder left
                                    ' after pass 0 paid down 'Z'.
                                    strSQL = strSQL & " AND ((tt_codbanc = " & nCodbancB.ToString & " AND tt_tiposaldo = 'A'))"
                                End If

                                If bPerDrillDown Then
                                    dttScad.Columns("xx_scad").ColumnName = "xx_datreg"
                                    dttScad.Columns("sc_codbanc").ColumnName = "tb_codbanc"
                                    dttDrilld.ImportRow(dtrAnt)
                                    If nPasso = 0 Then
                                        ' In drill-down the 'Z' line shows only the part that paid
                                        ' down the balance (-dImpAnt) when the amount exceeds it;
                                        ' otherwise it shows the whole amount.
                                        If dImpAnt + NTSCDec(dtrAnt!xx_importo) > 0 Then
                                            dttDrilld.Rows(dttDrilld.Rows.Count - 1)!xx_importo = dImpAnt * -1
                                        Else
                                            dttDrilld.Rows(dttDrilld.Rows.Count - 1)!xx_importo = NTSCDec(dttDrilld.Rows(dttDrilld.Rows.Count - 1)!xx_importo)
                                        End If
                                        dttDrilld.Rows(dttDrilld.Rows.Count - 1)!tb_codbanc = nCodbancZ
                                    Else
                                        dttDrilld.Rows(dttDrilld.Rows.Count - 1)!xx_importo = NTSCDec(dttDrilld.Rows(dttDrilld.Rows.Count - 1)!xx_importo)
                                        dttDrilld.Rows(dttDrilld.Rows.Count - 1)!tb_codbanc = nCodbancB
                                    End If
                                    dttScad.Columns("xx_datreg").ColumnName = "xx_scad"
                                    dttScad.Columns("tb_codbanc").ColumnName = "sc_codbanc"
                                End If

                                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                                ' Rewriting the row's amount to the remainder feeds pass 1.
                                ' Forcing nPasso to 1 ends the loop when 'Z' absorbed everything.
                                If nPasso = 0 Then
                                    If dImpAnt + NTSCDec(dtrAnt!xx_importo) > 0 Then
                                        dtrAnt!xx_importo = NTSCDec(dtrAnt!xx_importo) + dImpAnt
                                    Else
                                        nPasso = 1
                                    End If
                                End If
                            End If
                        Next
                    Next
                End If
            Next

            ' Reached only after both passes finish without an exception.
            Return True

        Catch ex As Exception
            ' The error is logged through GestError, and the function then falls through to return
            ' False instead of rethrowing.
            Dim strErr As String = GestError(ex, Me, strSQL, oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every exit path and empties the working tables, including the bank master
            ' dataset.
            dttScad.Clear()
            dttTmp.Clear()
            dsBanc.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Overload without an error-text parameter. Any warning text the delegate writes back goes
    ''' into a temporary and is not returned to this caller.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_GetImportiScadenAnticipi(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByVal nBancaDa As Integer, ByVal nBancaA As Integer, ByVal strDataDa As String, ByVal strDataA As String, ByVal nGGragg As Integer, _
                                          ByVal dPercinso As Decimal, ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, ByVal bRating4 As Boolean, ByVal strIntegr As String, ByVal nCodvalu As Integer, ByVal bPerDrillDown As Boolean, _
                                           ByRef dttDrilld As DataTable, ByVal strTiposaldo As String) As Boolean
        Try
            ' Passes an empty error string and Nothing as the trailing argument.
            Return RiempiTTSTTFTE_GetImportiScadenAnticipi(strDitta, lIIttsttfte, nBancaDa, nBancaA, strDataDa, strDataA, nGGragg, dPercinso, _
                                       bRatingNull, bRating1, bRating2, bRating3, bRating4, strIntegr, nCodvalu, bPerDrillDown, dttDrilld, strTiposaldo, "", Nothing)

        Catch ex As Exception
            ' Unlike the SBF method, failures here are rethrown as NTSException after GestError
            ' processing.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
        End Try
    End Function


    ''' <summary>
    ''' Overload that returns warnings through strError. It gives a custom override the first
    ''' chance, then delegates with Nothing as the trailing argument.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_GetImportiScadenAnticipi(ByVal strDitta As String, ByVal lIIttsttfte As Integer,
        ByVal nBancaDa As Integer, ByVal nBancaA As Integer, ByVal strDataDa As String,
        ByVal strDataA As String, ByVal nGGragg As Integer, ByVal dPercinso As Decimal,
        ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, ByVal bRating2 As Boolean,
        ByVal bRating3 As Boolean, ByVal bRating4 As Boolean, ByVal strIntegr As String,
        ByVal nCodvalu As Integer, ByVal bPerDrillDown As Boolean,
        ByRef dttDrilld As DataTable, ByVal strTiposaldo As String, ByRef strError As String) As Boolean
        Try
            Dim oCustInput As ArrayList
            Dim oCustRet As Object

            oCustRet = Nothing
            oCustInput = New ArrayList(New Object() {strDitta, _
            lIIttsttfte, _
            nBancaDa, _
            nBancaA, _
            strDataDa, _
            strDataA, _
            nGGragg, _
            dPercinso, _
            bRatingNull, _
            bRating1, _
            bRating2, _
            bRating3, _
            bRating4, _
            strIntegr, _
            nCodvalu, _
            bPerDrillDown, _
            dttDrilld, _
            strTiposaldo, _
            strError})
            ' The ByRef drill-down table and error text are read back from positions 16 and 18 of
            ' the input array when the custom implementation handles the call.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oCustInput, oCustRet) Then
                dttDrilld = CType(oCustInput(16), DataTable)
                strError = NTSCStr(oCustInput(18))
                Return CBool(oCustRet)
            End If
            Return RiempiTTSTTFTE_GetImportiScadenAnticipi(strDitta, lIIttsttfte, nBancaDa, nBancaA, strDataDa, strDataA, nGGragg, dPercinso, _
                                      bRatingNull, bRating1, bRating2, bRating3, bRating4, strIntegr, nCodvalu, bPerDrillDown, dttDrilld, strTiposaldo, strError, Nothing)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
        End Try
    End Function

End Class
