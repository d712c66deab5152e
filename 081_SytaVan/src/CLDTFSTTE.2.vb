' Reads bank movements from the journal table prinot and adds them, period by period, into the
' ttsttfte rows of one run, identified by company and instid, for a range of banks. The Prinot
' method runs one movement query over prinot, tabbanc and anagra. It then adds rows for banks that
' have a balance but no movements. In drill-down mode it returns those rows in dttDrilld.
' Otherwise it issues UPDATEs that add each bank's balance to all twelve amount columns and each
' movement to its own period column and every later one. The two ScadenSBF overloads only check
' for a custom implementation and pass their arguments on to a longer overload.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDTFSTTE
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns True when ttsttfte was updated or, in drill-down mode, when dttDrilld was filled.
    ''' Returns False if the grouping step fails or an exception is caught, because the exception is
    ''' only logged. When nCodvalu is -1, amounts come from pn_importo; otherwise they come from
    ''' pn_impval, filtered on that currency code. A strIntegr of "E" applies no pn_integr filter.
    ''' arPeriodi is read from index 1 upward, one entry per period a movement moves past.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_GetImportiPrinot(ByVal strDitta As String, _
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
                                                                ByVal strCausaliCGAnticipiDaPortafoglioaCC As String, _
                                                                ByVal bPerDrillDown As Boolean, _
                                                                ByRef dttDrilld As DataTable, _
                                                                ByVal strTiposaldo As String, _
                                                                ByRef arPeriodi As ArrayList) As Boolean

        Dim strSQL As String = ""
        Dim strGroupBy As String = ""
        Dim dttScadenze As New DataTable
        Dim dttBanche As New DataTable
        Dim dDtDaStamp As Date
        Dim nPeriodoCorr As Integer
        Dim dttCursDrilld As New DataTable
        Dim oCLEGROUPBY As CLEGROUPBY = Nothing
        Dim nProgs As Integer
        Dim strCondpart As String = ""
        ' Bank of the previous drill-down row, so that each bank gets one opening-balance row.
        Dim nPrevCodban As Integer = 0

        ' dDtDaStamp is the upper date of the current period; it starts at the report start date,
        ' which closes period 1.
        dDtDaStamp = NTSCDate(strDataDa)
        nPeriodoCorr = 1

        ' Default result, left in place by the Catch branch.
        RiempiTTSTTFTE_GetImportiPrinot = False

        Try

            ' Arguments are packed in declaration order; indexes 17 and 19 hold the ByRef
            ' dttDrilld and arPeriodi, which are read back below.
            Dim ArgValues As New System.Collections.ArrayList(New Object() {strDitta, _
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
                                                                            strCausaliCGAnticipiDaPortafoglioaCC, _
                                                                            bPerDrillDown, _
                                                                            dttDrilld, _
                                                                            strTiposaldo, _
                                                                            arPeriodi})
            Dim ret As Object = Nothing

            ' When a custom class handles the call, its ByRef results and return value are used
            ' and none of the built-in work runs.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, ArgValues, ret) Then
                dttDrilld = ArgValues(17)
                arPeriodi = ArgValues(19)
                Return ret
            End If

            ' strGroupBy is a SQL expression over pn_dtvaluta built from the start date and
            ' nGGragg. It is reused in SELECT, GROUP BY and ORDER BY so that all three agree.
            strGroupBy = QueryDate(arPeriodi, "pn_dtvaluta", dDtDaStamp, "", nGGragg, False)

            ' In summary mode amounts are summed, and the bank balance (tb_saldovalulch minus
            ' tb_saldoanticipaz) is taken once per group through MAX. In drill-down mode the IIf
            ' yields an empty function name, e.g. isnull((pn_importo), 0). Each journal line then
            ' comes back as its own row, with the bank balance repeated on every line.
            strSQL = "SELECT " _
                        & "isnull(" & IIf(bPerDrillDown = False, "SUM", "").ToString & "(" & IIf(nCodvalu = -1, "pn_importo", "pn_impval").ToString & "), 0) as xx_importo, " _
                        & "" & IIf(bPerDrillDown = False, "MAX", "").ToString & "(tb_saldovalulch) - " & IIf(bPerDrillDown = False, "MAX", "").ToString & "(tb_saldoanticipaz) as xx_saldo, " _
                        & " tb_codbanc, " & strGroupBy & " as pn_dtvaluta "

            If bPerDrillDown = True Then
                ' Detail columns for drill-down. Their order matters, because opening-balance rows
                ' are later added to the copy by position.
                strSQL = strSQL & ", pn_conto as xx_conto, an_descr1 as xx_desconto, pn_datreg as xx_datregcg, pn_numreg as xx_numregcg, " & _
                        "'P' as xx_tipo, pn_causale as xx_causale, pn_descauc as xx_descr, pn_datreg as xx_datscad "
            End If

            ' Only movements valued after the bank's last closing date (tb_dtulchiu) and up to the
            ' end date are read. Zero amounts are excluded, as are banks with a zero ABI or CAB
            ' code or with a relationship type other than B or Z.
            strSQL = strSQL & " FROM prinot " _
            & "INNER JOIN tabbanc ON prinot.codditt = tabbanc.codditt AND prinot.pn_conto = tabbanc.tb_conbanc " _
            & " INNER JOIN anagra ON prinot.codditt = anagra.codditt AND prinot.pn_conto = anagra.an_conto" _
            & " WHERE prinot.codditt = " & CStrSQL(strDitta) _
            & " AND pn_dtvaluta > tb_dtulchiu" _
            & " AND pn_dtvaluta <= " & CDataSQL(strDataA) _
            & " AND tb_codbanc BETWEEN " & nBancaDa.ToString & _
                    " AND " & nBancaA.ToString & _
                " AND " & IIf(nCodvalu = -1, "pn_importo", "pn_impval").ToString & " <> 0" _
            & " AND tb_abi <> 0 AND tb_cab <> 0" _
            & " AND (tb_tiprap = " & "'B'" & " OR tb_tiprap = 'Z')"

            ' A specific currency also restricts lines to that currency code.
            If nCodvalu <> -1 Then
                strSQL = strSQL & " AND pn_codvalu = " & nCodvalu.ToString
            End If

            If strIntegr <> "E" Then
                strSQL = strSQL & " AND pn_integr = " & CStrSQL(strIntegr)
            End If

            ' Drill-down keeps single lines, so no GROUP BY is added.
            If bPerDrillDown = False Then
                strSQL = strSQL & " GROUP BY tb_codbanc, " & strGroupBy
            End If

            ' Rows are ordered by the period expression, but the update pass below sorts again by
            ' pn_dtvaluta anyway.
            strSQL = strSQL & " ORDER BY " & strGroupBy
            dttScadenze = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Banks in range with a nonzero balance, closed on or before the start date. They are
            ' used to report banks that have a balance but no movements.
            strSQL = "SELECT tb_codbanc, tb_desbanc, " _
                & "(tb_saldovalulch - tb_saldoanticipaz) as xx_saldo " _
                & " FROM tabbanc" _
                & " WHERE tabbanc.codditt = " & CStrSQL(strDitta) _
                & " AND tb_codbanc BETWEEN " & nBancaDa.ToString & _
                    " AND " & nBancaA.ToString _
                & " AND tb_abi <> 0 AND tb_cab <> 0" _
                & " AND tb_dtulchiu <= " & CDataSQL(strDataDa) _
                & " AND (tb_saldovalulch - tb_saldoanticipaz) <> 0" _
                & " AND (tb_tiprap = " & "'B'" & " OR tb_tiprap = 'Z') "

            dttBanche = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            For Each oRowBanche As DataRow In dttBanche.Rows
                ' The match is on tb_codbanc alone, so a single movement row for a bank is enough
                ' to skip it.
                If dttScadenze.Select("tb_codbanc = " & oRowBanche.Item("tb_codbanc").ToString).Length = 0 Then
                    ' Placeholder row: amount 0, dated at the start date, carrying the bank
                    ' balance from tabbanc.
                    dttScadenze.Rows.Add(dttScadenze.NewRow)
                    With dttScadenze.Rows(dttScadenze.Rows.Count - 1)
                        .Item("xx_importo") = 0
                        .Item("xx_saldo") = NTSCDec(oRowBanche.Item("xx_saldo"))
                        .Item("tb_codbanc") = oRowBanche.Item("tb_codbanc")
                        .Item("pn_dtvaluta") = NTSCDate(strDataDa)
                        If bPerDrillDown = True Then
                            .Item("xx_desconto") = NTSCStr(oRowBanche.Item("tb_desbanc"))
                            .Item("xx_tipo") = "P"
                        End If
                    End With
                End If
            Next

            dttScadenze.AcceptChanges()
            dttBanche.Clear()

            ' Drill-down branch: fills dttDrilld and returns without touching ttsttfte.
            If bPerDrillDown = True Then
                ' The date column is renamed before copying, so the copy carries it as xx_datreg.
                dttScadenze.Columns("pn_dtvaluta").ColumnName = "xx_datreg"
                dttDrilld = dttScadenze.Copy()
                nPrevCodban = 0
                ' Sorting by bank lets the previous-bank check add exactly one opening row per
                ' bank with a nonzero balance.
                For Each oRowScad As DataRow In dttScadenze.Select("", "tb_codbanc")
                    If NTSCDec(oRowScad.Item("xx_saldo")) <> 0 And nPrevCodban <> NTSCInt(oRowScad.Item("tb_codbanc")) Then
                        nPrevCodban = NTSCInt(oRowScad.Item("tb_codbanc"))
                        ' Values go to columns by position. Amount and balance both receive the
                        ' bank balance. The start date goes into xx_datreg and xx_datregcg. The
                        ' row gets registration number 0, type "A", causale "0" and a translated
                        ' description.
                        dttDrilld.Rows.Add(New Object() {NTSCDec(oRowScad.Item("xx_saldo")), _
                                                         NTSCDec(oRowScad.Item("xx_saldo")), _
                                                         NTSCInt(oRowScad.Item("tb_codbanc")), _
                                                         NTSCDate(dDtDaStamp), _
                                                         NTSCInt(oRowScad.Item("xx_conto")), _
                                                         NTSCStr(oRowScad.Item("xx_desconto")), _
                                                         NTSCDate(dDtDaStamp), 0, "A", "0", oApp.Tr(Me, 129635027820566406, "Ripresa saldi da tabella banche")})
                    End If
                Next

                dttScadenze.Clear()
                ' Deletes zero-amount rows, which removes the placeholders for banks without
                ' movements; their balance remains only in the opening row added above.
                For Each oRowTrasf As DataRow In dttDrilld.Rows
                    If NTSCDec(oRowTrasf.Item("xx_importo")) = 0 Then oRowTrasf.Delete()
                Next
                dttDrilld.AcceptChanges()
                Return True

            End If

            oCLEGROUPBY = New CLEGROUPBY
            dttCursDrilld.Clear()

            ' NTSGroupBy fills dttCursDrilld from dttScadenze, with the xx_saldo <> 0 filter and
            ' tb_codbanc as key. Its rows supply one balance per bank below. A failure returns
            ' False before any UPDATE runs.
            If oCLEGROUPBY.NTSGroupBy(dttScadenze, dttCursDrilld, "xx_saldo, tb_codbanc", "xx_saldo <> 0", "tb_codbanc") = False Then
                Return False
            End If

            ' Opening balance pass: each bank's balance is added to all twelve columns, as it
            ' applies from the first period onward.
            For Each oRowBanche As DataRow In dttCursDrilld.Rows
                strSQL = "UPDATE ttsttfte SET "

                For nProgs = 1 To 12
                    strSQL = strSQL & " tt_imp" & nProgs.ToString & " = tt_imp" & nProgs.ToString & " + " & _
                        CDblSQL(NTSCDec(oRowBanche.Item("xx_saldo"))) & ", "
                Next

                ' Drops the trailing ", " left by the loop.
                strSQL = strSQL.Substring(0, strSQL.Length - 2)
                ' instid and tt_codbanc select the rows of this run for that bank; if none match,
                ' the UPDATE changes nothing.
                strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIttsttfte & " AND tt_codbanc = " & _
                    oRowBanche.Item("tb_codbanc").ToString

                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Next

            ' Movement pass. Rows are walked in ascending date order because dDtDaStamp and
            ' nPeriodoCorr only move forward.
            nPeriodoCorr = 1
            For Each oRowScad As DataRow In dttScadenze.Select("", "pn_dtvaluta ASC")
                ' Moves to later periods until the row's date is on or before the current
                ' boundary. For example, a row after the start date but not after arPeriodi(1)
                ' sets nPeriodoCorr to 2. A row after arPeriodi(1) but not after arPeriodi(2)
                ' reaches 3.
                While NTSCDate(oRowScad.Item("pn_dtvaluta")) > dDtDaStamp
                    dDtDaStamp = NTSCDate(arPeriodi(nPeriodoCorr))
                    nPeriodoCorr = nPeriodoCorr + 1
                End While

                Dim sbUpdate As New System.Text.StringBuilder

                ' The amount goes into the current period's column and every later one, keeping
                ' each tt_impN a running total. For example, period 3 updates tt_imp3 through
                ' tt_imp12.
                For nProgs = nPeriodoCorr To 12
                    sbUpdate.Append(" tt_imp" & nProgs.ToString & " = tt_imp" & nProgs.ToString & " + " & _
                        CDblSQL(NTSCDec(oRowScad.Item("xx_importo"))) & ", ")
                Next
                ' Once nPeriodoCorr exceeds 12 the loop appends nothing, and the row is skipped
                ' instead of sending an empty SET.
                If sbUpdate.Length > 0 Then
                    sbUpdate.Remove(sbUpdate.Length - 2, 2)
                Else
                    Continue For
                End If

                strSQL = "UPDATE ttsttfte SET "
                strSQL = strSQL & sbUpdate.ToString & " WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIttsttfte & " AND tt_codbanc = " & _
                    oRowScad.Item("tb_codbanc").ToString
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Next
            dttScadenze.Clear()

            Return True
        Catch ex As Exception
            ' GestError logs the exception with the last SQL text. Nothing is rethrown, so the
            ' result stays False.
            Dim strErrore As String = GestError(ex, Me, strSQL, oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' Runs on every exit path, including the early drill-down return and the grouping
            ' failure.
            dttScadenze.Clear()

        End Try

    End Function

    ''' <summary>
    ''' Short overload: passes on an empty error string, bPerFidi False and a trailing Nothing. Any
    ''' error text set further down therefore cannot reach this caller. Exceptions are logged by
    ''' GestError and rethrown wrapped in NTSException.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_GetImportiScadenSBF(ByVal strDitta As String, _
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
                                                                   ByVal bPerDrillDown As Boolean, _
                                                                   ByRef dttDrilld As DataTable, _
                                                                   ByVal strTiposaldo As String) As Boolean

        Try

            Return RiempiTTSTTFTE_GetImportiScadenSBF(strDitta, lIIttsttfte, nBancaDa, nBancaA, strDataDa, strDataA, nGGragg, dPercinso, bRatingNull, bRating1, bRating2, bRating3, bRating4, strIntegr, _
                                                        nCodvalu, bPerDrillDown, dttDrilld, strTiposaldo, "", False, Nothing)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function


    ''' <summary>
    ''' Overload taking error text and the bPerFidi flag. After the custom-class check it forwards
    ''' everything, with one more trailing argument passed as Nothing.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_GetImportiScadenSBF(ByVal strDitta As String, _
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
                                                                   ByVal bPerDrillDown As Boolean, _
                                                                   ByRef dttDrilld As DataTable, _
                                                                   ByVal strTiposaldo As String, _
                                                                   ByRef strError As String, _
                                                                   ByVal bPerFidi As Boolean) As Boolean

        Try

            Dim ArgValues As New System.Collections.ArrayList(New Object() {strDitta, _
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
                                                                            bPerFidi})
            Dim ret As Object = Nothing

            ' Indexes 16 and 18 hold the ByRef dttDrilld and strError, copied back from the custom
            ' implementation.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, ArgValues, ret) Then
                dttDrilld = ArgValues(16)
                strError = NTSCStr(ArgValues(18))
                Return ret
            End If

            Return RiempiTTSTTFTE_GetImportiScadenSBF(strDitta, lIIttsttfte, nBancaDa, nBancaA, strDataDa, strDataA, nGGragg, dPercinso, bRatingNull, bRating1, bRating2, bRating3, bRating4, strIntegr, _
                                                        nCodvalu, bPerDrillDown, dttDrilld, strTiposaldo, strError, bPerFidi, Nothing)

        Catch ex As Exception
            ' Unlike the Prinot method, failures here reach the caller as NTSException after being
            ' logged.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

End Class
