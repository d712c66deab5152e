' Builds the expected cash-flow figures kept in ttsttfte for one company and instance. Open due
' items from scadenec, joined to anagra, are filtered by voce range, date window, rating and
' integr flag. They are then either returned as detail rows for drill-down, or summed per voce and
' period and added into the monthly columns tt_imp1 to tt_imp12 of the origin 'X' rows. Bucketing
' walks the sorted rows once, carrying the current column index and its boundary date from row to
' row. Later steps delete all-zero 'A' rows, then derive the 'B', 'C', 'BZ', 'D' and 'F' rows in a
' fixed order, each step reading what the previous one wrote.
Option Strict Off

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data
Imports System.Data.Common

Partial Public Class CLDTFSTTE
    Inherits CLD__BASE

    ''' <summary>
    ''' Selects the due items and, in drill-down mode, hands back their detail rows in dttDrilld.
    ''' Otherwise it posts the per-voce, per-period totals into ttsttfte through
    ''' RiempiTTSTTFTE_UpdateTTSTTFTE with origin "X".
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_Cashflow_Datipresunti(strDitta As String, lIIttsttfte As Integer, strVoceDa As String, strVoceA As String, strDataDa As String, strDataA As String, nGGragg As Integer, dPercinso As Decimal, bRatingNull As Boolean, bRating1 As Boolean, bRating2 As Boolean, bRating3 As Boolean, bRating4 As Boolean, strIntegr As String, bPerDrillDown As Boolean, ByRef dttDrilld As DataTable, ByRef arPeriodi As ArrayList) As Boolean
        Dim strSQL As String = ""
        Dim dtDtini As DateTime
        Dim dtViewDtini As New DataTable
        Dim strRaggrDate As String = ""
        dtDtini = CLN__STD.NTSCDate(strDataDa)

        Try
            Dim oOut As Object = Nothing
            Dim oIn As New ArrayList(New Object() {strDitta, lIIttsttfte, strVoceDa, strVoceA, strDataDa, strDataA, nGGragg, dPercinso, bRatingNull, bRating1, bRating2, bRating3, bRating4, strIntegr, bPerDrillDown, dttDrilld, arPeriodi})
            ' When the custom hook reports that it handled the call, its result is returned. The
            ' ByRef outputs are read back from oIn slots 15 and 16, which match the positions of
            ' dttDrilld and arPeriodi in the array above.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oIn, oOut) Then
                dttDrilld = CType(oIn(15), DataTable)
                arPeriodi = CType(oIn(16), ArrayList)
                Return CBool(oOut)
            End If

            dtDtini = CLN__STD.NTSCDate(strDataDa)
            ' The period expression is built over the expected payment date, falling back to the
            ' due date when sc_dtprevip is null. The same expression is used in the select list,
            ' the GROUP BY and the ORDER BY, so all three must stay identical.
            strRaggrDate = QueryDate(arPeriodi, "isnull(sc_dtprevip, sc_datsca)", dtDtini, "", nGGragg, False)

            ' In drill-down mode the SUM prefix is empty, so "(sc_importo)" is just the plain
            ' per-row amount.
            strSQL = "SELECT an_codvfde, " + IIf(Not bPerDrillDown, "SUM", "").ToString + "(sc_importo) as xx_importo, " + strRaggrDate + " AS xx_datreg"
            If bPerDrillDown Then strSQL = strSQL & ",'X' as xx_tipo, an_conto as xx_conto, an_descr1 as xx_desconto, sc_datsca as xx_datregcg,  sc_progr as xx_numregcg, sc_causale as xx_causale, sc_descr as xx_descr, isnull(sc_dtprevip, sc_datsca) as xx_datscad  "

            ' An item counts if it is still open, or was settled on or after the start date and so
            ' was still open then. Its effective date must lie inside the window, and empty voce
            ' codes and zero amounts are dropped.
            strSQL = strSQL & " FROM scadenec INNER JOIN anagra ON scadenec.codditt = anagra.codditt AND scadenec.sc_conto = anagra.an_conto " & _
                     " WHERE scadenec.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND (sc_flsaldato = 'N' OR sc_dtsaldato >= " & CLN__STD.CDataSQL(strDataDa) & ") AND isnull(sc_dtprevip, sc_datsca) >= " & CLN__STD.CDataSQL(strDataDa) & " AND isnull(sc_dtprevip, sc_datsca) <= " & CLN__STD.CDataSQL(strDataA) & _
                     " AND an_codvfde BETWEEN " & CLN__STD.CStrSQL(strVoceDa) & " AND " & CLN__STD.CStrSQL(strVoceA) & " AND an_codvfde <> ''  AND sc_importo <> 0"
            ' Each cleared rating flag excludes that single rating code. With all five flags set,
            ' no rating condition is added.
            If Not bRatingNull Then strSQL = strSQL & " AND anagra.an_trating <> ' '"
            If Not bRating1 Then strSQL = strSQL & " AND anagra.an_trating <> '1'"
            If Not bRating2 Then strSQL = strSQL & " AND anagra.an_trating <> '2'"
            If Not bRating3 Then strSQL = strSQL & " AND anagra.an_trating <> '3'"
            If Not bRating4 Then strSQL = strSQL & " AND anagra.an_trating <> '4'"
            ' "E" turns off the integr filter; any other value must match sc_integr exactly.
            If strIntegr <> "E" Then
                strSQL = strSQL & " AND sc_integr = " & CLN__STD.CStrSQL(strIntegr)
            End If

            ' Rows are grouped only when summing. Ordering by period keeps drill-down rows
            ' chronological.
            If Not (bPerDrillDown) Then strSQL = strSQL & " GROUP BY an_codvfde, " + strRaggrDate
            strSQL = strSQL & " ORDER BY " + strRaggrDate
            dtViewDtini = OpenRecordset(strSQL)

            If Not bPerDrillDown Then
                If Not RiempiTTSTTFTE_UpdateTTSTTFTE(strDitta, lIIttsttfte, dtDtini, nGGragg, dtViewDtini, "X", arPeriodi) Then Return False
            Else
                ' The copy gives the caller its own table, which the Clear calls below on
                ' dtViewDtini do not empty.
                dttDrilld = dtViewDtini.Copy()
            End If
            dtViewDtini.Clear()

            Return True
        Catch objEx As Exception
            Throw New NTSException(CLN__STD.GestError(objEx, Me, strSQL, oApp.InfoError))
        Finally
            dtViewDtini.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Passes Nothing for arPeriodi. It therefore fits only data whose rows all fall on or before
    ''' dtDtini, because any later period boundary is read from arPeriodi.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_UpdateTTSTTFTE(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByVal dtDtini As Date, ByVal nGGragg As Integer, ByRef dttTmp As DataTable, ByVal strOrigine As String) As Boolean
        Try
            Return RiempiTTSTTFTE_UpdateTTSTTFTE(strDitta, lIIttsttfte, dtDtini, nGGragg, dttTmp, strOrigine, Nothing)
        Catch objEx As Exception
            Throw New NTSException(CLN__STD.GestError(objEx, Me, , oApp.InfoError))
        End Try
    End Function
    Public Overridable Function RiempiTTSTTFTE_UpdateTTSTTFTE(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByVal dtDtini As Date, ByVal nGGragg As Integer, ByRef dttTmp As DataTable, ByVal strOrigine As String, ByRef arPeriodi As ArrayList) As Boolean
        Dim strDescrizione As String = ""
        Dim i As Integer = 0

        Try
            Dim oOut As Object = Nothing
            Dim oIn As New ArrayList(New Object() {strDitta, lIIttsttfte, dtDtini, nGGragg, dttTmp, strOrigine, arPeriodi})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oIn, oOut) Then
                dttTmp = CType(oIn(4), DataTable)
                arPeriodi = CType(oIn(6), ArrayList)
                Return CBool(oOut)
            End If

            Dim arrFilter() As DataRow
            Dim arrTmp As DataRow
            Dim k As Integer


            ' The column index i and the boundary dtDtini go ByRef into the per-row method. Both
            ' therefore only move forward across rows, which is why the rows are sorted by date
            ' first.
            i = 1
            ' An empty filter selects every row, returned in ascending xx_datreg order.
            arrFilter = dttTmp.Select("", "xx_datreg ASC")
            For k = 0 To arrFilter.Length - 1
                arrTmp = arrFilter(k)

                ' A False result means the row lay beyond the twelfth column. The loop stops, so
                ' the remaining, later rows are not posted.
                If Not RiempiTTSTTFTE_UpdateTTSTTFTE_PerGruppoScadenec(strDitta, lIIttsttfte, dtDtini, nGGragg, arrTmp, strOrigine, i, arPeriodi) Then
                    Exit For
                End If
            Next
            Return True
        Catch objEx As Exception
            Throw New NTSException(CLN__STD.GestError(objEx, Me, strDescrizione, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Same as the overload below, with arPeriodi passed as Nothing.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_UpdateTTSTTFTE_PerGruppoScadenec(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByRef dtDtini As DateTime, ByVal nGGragg As Integer, ByVal dtrT As DataRow, ByVal strOrigine As String, ByRef i As Integer) As Boolean
        Try
            Return RiempiTTSTTFTE_UpdateTTSTTFTE_PerGruppoScadenec(strDitta, lIIttsttfte, dtDtini, nGGragg, dtrT, strOrigine, i, Nothing)
        Catch objEx As Exception
            Throw New NTSException(CLN__STD.GestError(objEx, Me, , oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Adds one grouped row's amount into the monthly column whose boundary date covers it. If the
    ''' row lies past the current boundary, it moves to the next column and tries the same row
    ''' again.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_UpdateTTSTTFTE_PerGruppoScadenec(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByRef dtDtini As DateTime, ByVal nGGragg As Integer, ByVal dtrT As DataRow, ByVal strOrigine As String, ByRef i As Integer, ByRef arPeriodi As ArrayList) As Boolean
        Dim strSQL As String = ""
        Try
            Dim oOut As Object = Nothing
            Dim oIn As New ArrayList(New Object() {strDitta, lIIttsttfte, dtDtini, nGGragg, dtrT, strOrigine, i, arPeriodi})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oIn, oOut) Then
                dtDtini = CDate(oIn(2))
                i = CLN__STD.NTSCInt(oIn(6))
                arPeriodi = CType(oIn(7), ArrayList)
                Return CBool(oOut)
            End If

            ' Rows dated on or before the current boundary belong to column i.
            If CLN__STD.NTSCDate(dtrT("xx_datreg")) <= dtDtini Then


                strSQL = "UPDATE ttsttfte SET "
                ' The amount is added to the stored value rather than replacing it, so each row
                ' posts once. For example, with i = 3 this produces "tt_imp3 = tt_imp3 + amount".
                strSQL = strSQL & " tt_imp" & i.ToString & " = tt_imp" & i.ToString & " + " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrT("xx_importo")))
                strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIIttsttfte & " AND tt_codvfde = " & CLN__STD.CStrSQL(dtrT("an_codvfde").ToString)
                strSQL = strSQL & " AND tt_origine = " & CLN__STD.CStrSQL(strOrigine)
                Execute(strSQL)
            Else
                ' Only twelve monthly columns exist, so a thirteenth period cannot be stored.
                i = i + 1
                If i > 12 Then
                    Return False
                End If

                ' arPeriodi is zero-based, so column i's boundary sits at index i - 1. For
                ' example, moving to column 2 reads arPeriodi(1).
                dtDtini = CLN__STD.NTSCDate(arPeriodi(i - 1))
                ' Re-testing the same row lets it skip several empty periods in a row until one
                ' boundary covers its date.
                RiempiTTSTTFTE_UpdateTTSTTFTE_PerGruppoScadenec(strDitta, lIIttsttfte, dtDtini, nGGragg, dtrT, strOrigine, i, arPeriodi)
            End If


            Return True
        Catch objEx As Exception
            Throw New NTSException(CLN__STD.GestError(objEx, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Removes detail rows of type 'A' whose twelve monthly amounts are all zero, leaving every
    ''' other row type untouched.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_CashflowCancellaRigheZero(ByVal strDitta As String, ByVal lIIttsttfte As Integer) As Boolean

        Dim strSQL As String = ""
        Try

            strSQL = "DELETE FROM ttsttfte " & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIIttsttfte.ToString & " AND tt_tiposaldo = 'A'" & _
                     " AND tt_imp1 = 0 AND tt_imp2 = 0 AND tt_imp3 = 0 AND tt_imp4 = 0 " & _
                     " AND tt_imp5 = 0 AND tt_imp6 = 0 AND tt_imp7 = 0 AND tt_imp8 = 0 " & _
                     " AND tt_imp9 = 0 AND tt_imp10 = 0 AND tt_imp11 = 0 AND tt_imp12 = 0 "
            Execute(strSQL)
            Return True
        Catch objEx As Exception
            Throw New NTSException(CLN__STD.GestError(objEx, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Derives the summary rows from the 'A' rows in four dependent steps. 'B' must be filled
    ''' before 'C', 'BZ' and 'D' read it, and 'D' before 'F' reads it.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_CashflowCalcolaColonneCalcolate(ByVal strDitta As String, ByVal lIIttsttfte As Integer) As Boolean
        Dim dttTmp As New DataTable
        Dim dtrTmp As DataRow
        Dim i As Integer
        Dim strSQL As String = ""
        Dim dblTot As Decimal = 0
        Try
            ' Step one totals the 'A' rows per tt_codvfgr and writes each group's twelve sums onto
            ' that group's 'B' rows.
            strSQL = "SELECT tt_codvfgr "
            For i = 1 To 12
                strSQL = strSQL & ", sum(tt_imp" & i.ToString & ") as tt_imp" & i.ToString
            Next
            strSQL = strSQL & " FROM ttsttfte " & _
                 " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIIttsttfte.ToString & " AND tt_tiposaldo = 'A'" & _
                 " GROUP BY tt_codvfgr"
            dttTmp = OpenRecordset(strSQL)

            For Each dtrTmp In dttTmp.Rows
                strSQL = "UPDATE ttsttfte SET "
                For i = 1 To 12
                    strSQL = strSQL & "tt_imp" & i.ToString & " = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrTmp("tt_imp" & i.ToString))) & ", "
                Next
                ' Drops the trailing ", " left by the loop.
                strSQL = strSQL.Substring(0, strSQL.Length - 2)
                strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIIttsttfte.ToString & " AND tt_tiposaldo = 'B'" & _
                         " AND tt_codvfgr = " & CLN__STD.CStrSQL(dtrTmp("tt_codvfgr"))
                Execute(strSQL)
            Next

            ' An aggregate with no GROUP BY returns exactly one row, so the loop below runs once.
            ' The leading 0 only fills the select list.
            strSQL = "SELECT 0"
            For i = 1 To 12
                strSQL = strSQL & ", sum(tt_imp" & i.ToString & ") as tt_imp" & i.ToString
            Next
            strSQL = strSQL & " FROM ttsttfte " & _
                 " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIIttsttfte.ToString & " AND tt_tiposaldo = 'B'" & _
                 " AND tt_tipork = 0"
            dttTmp = OpenRecordset(strSQL)

            For Each dtrTmp In dttTmp.Rows
                dblTot = 0
                strSQL = "UPDATE ttsttfte SET "
                For i = 1 To 12
                    ' 'C' gets a running total of the 'B' rows with tt_tipork = 0. For example,
                    ' monthly sums 10, 20 and 5 become 10, 30 and 35.
                    strSQL = strSQL & "tt_imp" & i.ToString & " = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrTmp("tt_imp" & i.ToString)) + dblTot) & ", "
                    dblTot = dblTot + CLN__STD.NTSCDec(dtrTmp("tt_imp" & i.ToString))
                Next
                strSQL = strSQL.Substring(0, strSQL.Length - 2)
                strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIIttsttfte.ToString & " AND tt_tiposaldo = 'C'"
                Execute(strSQL)

                ' 'BZ' gets the same sums without accumulation.
                strSQL = "UPDATE ttsttfte SET "
                For i = 1 To 12
                    strSQL = strSQL & "tt_imp" & i.ToString & " = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrTmp("tt_imp" & i.ToString))) & ", "
                Next
                strSQL = strSQL.Substring(0, strSQL.Length - 2)
                strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIIttsttfte.ToString & " AND tt_tiposaldo = 'BZ'"
                Execute(strSQL)
            Next

            ' Step three sums every 'B' row whatever its tt_tipork. Because dblTot is never
            ' incremented here, 'D' receives plain monthly sums.
            dblTot = 0
            strSQL = "SELECT 0"
            For i = 1 To 12
                strSQL = strSQL & ", sum(tt_imp" & i.ToString & ") as tt_imp" & i.ToString
            Next
            strSQL = strSQL & " FROM ttsttfte " & _
                 " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIIttsttfte.ToString & " AND tt_tiposaldo = 'B'"
            dttTmp = OpenRecordset(strSQL)

            For Each dtrTmp In dttTmp.Rows
                strSQL = "UPDATE ttsttfte SET "
                For i = 1 To 12
                    strSQL = strSQL & "tt_imp" & i.ToString & " = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrTmp("tt_imp" & i.ToString)) + dblTot) & ", "
                Next
                strSQL = strSQL.Substring(0, strSQL.Length - 2)
                strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIIttsttfte.ToString & " AND tt_tiposaldo = 'D'"
                Execute(strSQL)
            Next

            ' Step four reads the largest tt_fido and the monthly sums over both the 'D' and 'F'
            ' rows.
            strSQL = "SELECT max(tt_fido) as xx_ripresa"
            For i = 1 To 12
                strSQL = strSQL & ", sum(tt_imp" & i.ToString & ") as tt_imp" & i.ToString
            Next
            strSQL = strSQL & " FROM ttsttfte " & _
                 " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIIttsttfte.ToString & " AND (tt_tiposaldo = 'D' OR tt_tiposaldo = 'F')"
            dttTmp = OpenRecordset(strSQL)

            For Each dtrTmp In dttTmp.Rows
                ' The running balance starts from that tt_fido value. For example, an opening of
                ' 100 with monthly sums 10 and -30 writes 110 and then 80 into 'F'.
                dblTot = CLN__STD.NTSCDec(dtrTmp("xx_ripresa"))
                strSQL = "UPDATE ttsttfte SET "
                For i = 1 To 12
                    strSQL = strSQL & "tt_imp" & i.ToString & " = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrTmp("tt_imp" & i.ToString)) + dblTot) & ", "
                    dblTot = dblTot + CLN__STD.NTSCDec(dtrTmp("tt_imp" & i.ToString))
                Next
                strSQL = strSQL.Substring(0, strSQL.Length - 2)
                strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIIttsttfte.ToString & " AND tt_tiposaldo = 'F'"
                Execute(strSQL)
            Next


            Return True
        Catch objEx As Exception
            Throw New NTSException(CLN__STD.GestError(objEx, Me, strSQL, oApp.InfoError))
        Finally
            ' Empties the last recordset loaded, whether the steps succeeded or threw.
            dttTmp.Clear()
        End Try
    End Function

End Class
