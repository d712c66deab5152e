' Runs read-only lookups against the database through the inherited OpenRecordset. Each method
' builds a SQL string by concatenation: string arguments go through CLN__STD.CStrSQL and integers
' are inserted as text. The method then either returns a value from the first result row or hands
' the whole DataTable back through a ByRef parameter. The methods share no state of their own
' beyond inherited members such as oApp and CustomClass, and need no particular call order. Every
' failure is passed to CLN__STD.GestError together with the SQL text being run, then rethrown as
' NTSException.
Option Strict Off
Option Explicit On

Partial Public Class CLDVEPNFA
    Inherits CLD__BASE

    ''' <summary>
    ''' Reads tb_numserie from the tabnuma row with tb_numtipo fixed to 'A' that matches strDitta,
    ''' year (tb_numcodl), nRegiva (tb_numval) and strTregiva (tb_numflag). It returns True and
    ''' fills strSerie when a row exists, otherwise False; if several rows match, only the first is
    ''' used.
    ''' </summary>
    Public Overridable Function GetSerieFromTabnuma(ByVal strDitta As String, ByVal strTregiva As String, ByVal nRegiva As Integer, ByVal nAnno As Integer, ByRef strSerie As String) As Boolean
        Dim strSQL As String = ""
        Dim dtb As New DataTable

        Try
            ' Cleared before the query, so strSerie is empty both when no row matches and when the
            ' query throws.
            strSerie = ""
            strSQL = "SELECT tb_numserie FROM tabnuma WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_numtipo = 'A'"
            strSQL = strSQL & " AND tb_numcodl = " & nAnno.ToString & " AND tb_numval = " & nRegiva.ToString & " AND tb_numflag = " & CLN__STD.CStrSQL(strTregiva) & " "
            dtb = OpenRecordset(strSQL)
            If dtb.Rows.Count > 0 Then
                strSerie = CLN__STD.NTSCStr(dtb.Rows(0).Item("tb_numserie"))
                Return True
            Else
                dtb.Clear()
                Return False
            End If
        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            ' The Finally block runs on every exit, but only after the return value has been
            ' taken, so clearing the rows never affects strSerie or the result.
            dtb.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Unlike GetSerieFromTabnuma, tb_numtipo comes from strTipork and the row is found by series
    ''' rather than by register. It returns tb_alfpro from the first match, or "" when nothing
    ''' matches, so a missing row looks the same as an empty stored value.
    ''' </summary>
    Public Overridable Function GetAlfproFromTabnuma(ByVal strDitta As String, ByVal strTipork As String, ByVal strSerie As String, ByVal nAnno As Integer) As String
        Dim strOut As String = ""
        Dim strSQL As String = ""
        Dim dtb As New DataTable

        Try
            ' The series is matched on tb_numserie, the same column GetSerieFromTabnuma returns,
            ' so its output can be fed straight into this lookup.
            strSQL = "SELECT tb_alfpro FROM tabnuma WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_numtipo = " & CLN__STD.CStrSQL(strTipork)
            strSQL = strSQL & " AND tb_numcodl = " & nAnno.ToString & " AND tb_numserie = " & CLN__STD.CStrSQL(strSerie)
            dtb = OpenRecordset(strSQL)
            If dtb.Rows.Count > 0 Then
                strOut = CLN__STD.NTSCStr(dtb.Rows(0).Item("tb_alfpro"))
                Return strOut
            Else
                dtb.Clear()
                strOut = ""
                Return strOut
            End If
        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            dtb.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Joins tabduri to tabatti on company, activity code (tb_ucodatti = tb_codatti) and year,
    ''' filtered by register type, register number and year. It returns True whenever the query
    ''' runs, even with zero rows, so callers must check dttTmp.Rows.Count themselves.
    ''' </summary>
    Public Overridable Function GetTabduriTabatti(ByVal strDitta As String, ByVal strTregiva As String, ByVal nRegiva As Integer, ByVal nAnno As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT *  FROM tabduri INNER JOIN tabatti ON tabduri.codditt = tabatti.codditt AND " & _
                     " tabduri.tb_ucodatti = tabatti.tb_codatti AND tabduri.tb_anno = tabatti.tb_anno " & _
                     " WHERE tabduri.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND tb_utipreg = " & CLN__STD.CStrSQL(strTregiva) & _
                     " and tb_unumreg = " & nRegiva & _
                     " and tabduri.tb_anno = " & nAnno
            dttTmp = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Convenience overload that always passes bGestDatecomp = True. An NTSException raised by the
    ''' full overload is wrapped a second time here, with an empty SQL text.
    ''' </summary>
    Public Overridable Function GetDettaglioControp(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
                                                    ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            Return GetDettaglioControp(strDitta, strTipork, nAnno, strSerie, lNumdoc, dttOut, True)
        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns counterpart totals for one document, one row per mm_controp, period and an_accperi,
    ''' ordered by mm_controp. strTipork chooses the query shape. "D", "P", "£" and "(" match
    ''' movements whose header invoice fields (tm_tiporkfat, tm_annfat, tm_alffat, tm_numfat) equal
    ''' the arguments. "K" uses the same filter but recomputes the values from prices. "1" to "5"
    ''' read testpar/movpar by the document's own key. Any other value reads testmag/movmag by the
    ''' document's own key. The method returns True whenever a query runs.
    ''' </summary>
    Public Overridable Function GetDettaglioControp(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
                                                    ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable, _
                                                    ByVal bGestDatecomp As Boolean) As Boolean
        Dim strSQL As String = ""
        ' Value discount per line, expressed without VAT when the header has tm_scorpo = 'S'.
        ' Example: mm_scontv 122 with tb_aliq 22 gives 100*122/122 = 100. A missing rate counts as
        ' 0, so the discount stays unchanged. Only the "K" query uses this expression; tb_aliq
        ' comes from its tabciva join.
        Dim strSQLValore As String = "CASE WHEN tm_scorpo = 'S' AND mm_scontv <> 0 " & _
                                     " THEN (100 * mm_scontv) / (100 + isnull(tb_aliq, 0)) " & _
                                     " ELSE mm_scontv END"

        Try
            Dim oReturn As Object = Nothing
            ' Arguments are packed in declaration order, so index 5 is dttOut. A custom
            ' implementation can replace that table, and it is read back at index 5 below.
            Dim oParams As System.Collections.ArrayList = New System.Collections.ArrayList(New Object() {strDitta, strTipork, nAnno, strSerie, lNumdoc, dttOut, bGestDatecomp})
            ' When the custom hook reports True, its oReturn and table are returned and none of
            ' the standard queries run.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oParams, oReturn) Then
                dttOut = CType(oParams.Item(5), DataTable)

                Return CBool(oReturn)
            End If

            If strTipork = "D" Or strTipork = "P" Or strTipork = "£" Or strTipork = "(" Then
                ' mm_datini and mm_datfin are grouping keys, so one counterpart yields a separate
                ' row for each distinct period. Lines with mm_stasino = 'X' are left out of every
                ' testmag-based branch.
                strSQL = "SELECT " & _
                         " sum(mm_valore) as VALORE, " & _
                         " sum(mm_valorev) as VALOREV, " & _
                         " mm_controp," & _
                         " mm_datini," & _
                         " mm_datfin," & _
                         " an_accperi " & _
                         " FROM ((testmag INNER JOIN movmag ON testmag.codditt = movmag.codditt AND testmag.tm_numdoc = movmag.mm_numdoc AND " & _
                         " testmag.tm_serie = movmag.mm_serie AND testmag.tm_anno = movmag.mm_anno AND " & _
                         " testmag.tm_tipork = movmag.mm_tipork) " & _
                         " LEFT JOIN tabciva ON movmag.mm_codiva = tabciva.tb_codciva " & _
                         " LEFT JOIN tabcove ON movmag.codditt = tabcove.codditt AND movmag.mm_controp = tabcove.tb_codcove)" & _
                         " LEFT JOIN anagra ON tabcove.codditt = anagra.codditt AND tabcove.tb_concove = anagra.an_conto" & _
                         " WHERE testmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND tm_tiporkfat = " & CLN__STD.CStrSQL(strTipork) & _
                         " AND tm_annfat = " & nAnno & _
                         " AND tm_alffat = " & CLN__STD.CStrSQL(strSerie) & _
                         " AND tm_numfat = " & lNumdoc & _
                         " AND mm_stasino <> 'X'" & _
                         " GROUP BY mm_controp, mm_datini, mm_datfin, an_accperi " & _
                         " ORDER BY mm_controp "
            ElseIf strTipork = "K" Then
                ' VALORE is recomputed rather than taken from mm_valore. The base is price ×
                ' mm_quant (or mm_colli when mm_umprz = 'S') / mm_perqta. Each line discount, then
                ' mm_scontp, is applied as a factor (100 - s)/100, and the value discount is
                ' subtracted. The result is rounded to TrovaNdec(0) decimals, then the header
                ' discounts tm_scont1, tm_scont2 and tm_scopag are applied and it is rounded
                ' again. Example: 10 × 3 / 1 with mm_scont1 10 gives 27; with tm_scont1 5 it
                ' becomes 25.65. VALOREV repeats the formula using mm_prezvalc.
                strSQL = "SELECT " & _
                         " sum(CASE WHEN mm_umprz <> 'S' THEN round(round(mm_prezzo * mm_quant / mm_perqta * (100 - mm_scont1) / 100 * (100 - mm_scont2) / 100 * (100 - mm_scont3) / 100 * (100 - mm_scont4) / 100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100 * (100 - mm_scontp) / 100 - " & strSQLValore & ", " & TrovaNdec(0) & ") * (100 - tm_scont1) / 100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") " & _
                                       " ELSE round(round(mm_prezzo * mm_colli / mm_perqta * (100 - mm_scont1) / 100 * (100 - mm_scont2) / 100 * (100 - mm_scont3) / 100 * (100 - mm_scont4) / 100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100 * (100 - mm_scontp) / 100 - " & strSQLValore & ", " & TrovaNdec(0) & ") * (100 - tm_scont1) / 100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") END) as VALORE, " & _
                         " sum(CASE WHEN mm_umprz <> 'S' THEN round(round(mm_prezvalc * mm_quant / mm_perqta * (100 - mm_scont1) / 100 * (100 - mm_scont2) / 100 * (100 - mm_scont3) / 100 * (100 - mm_scont4) / 100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100 * (100 - mm_scontp) / 100 - " & strSQLValore & ", " & TrovaNdec(0) & ") * (100 - tm_scont1) / 100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") " & _
                                       " ELSE round(round(mm_prezvalc * mm_colli / mm_perqta * (100 - mm_scont1) / 100 * (100 - mm_scont2) / 100 * (100 - mm_scont3) / 100 * (100 - mm_scont4) / 100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100 * (100 - mm_scontp) / 100 - " & strSQLValore & ", " & TrovaNdec(0) & ") * (100 - tm_scont1) / 100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") END) as VALOREV, " & _
                         " mm_controp," & _
                         " mm_datini," & _
                         " mm_datfin," & _
                         " an_accperi " & _
                         " FROM ((testmag INNER JOIN movmag ON testmag.codditt = movmag.codditt AND testmag.tm_numdoc = movmag.mm_numdoc AND " & _
                         " testmag.tm_serie = movmag.mm_serie AND testmag.tm_anno = movmag.mm_anno AND " & _
                         " testmag.tm_tipork = movmag.mm_tipork) " & _
                         " LEFT JOIN tabciva ON movmag.mm_codiva = tabciva.tb_codciva " & _
                         " LEFT JOIN tabcove ON movmag.codditt = tabcove.codditt AND movmag.mm_controp = tabcove.tb_codcove)" & _
                         " LEFT JOIN anagra ON tabcove.codditt = anagra.codditt AND tabcove.tb_concove = anagra.an_conto" & _
                         " WHERE testmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND tm_tiporkfat = " & CLN__STD.CStrSQL(strTipork) & _
                         " AND tm_annfat = " & nAnno & _
                         " AND tm_alffat = " & CLN__STD.CStrSQL(strSerie) & _
                         " AND tm_numfat = " & lNumdoc & _
                         " AND mm_stasino <> 'X'" & _
                         " GROUP BY mm_controp, mm_datini, mm_datfin, an_accperi " & _
                         " ORDER BY mm_controp "
            ElseIf strTipork = "1" Or strTipork = "2" Or strTipork = "3" Or strTipork = "4" Or strTipork = "5" Then
                ' This branch reads testpar/movpar. VALOREV is the constant 0, there is no tabciva
                ' join and no mm_stasino filter, and it is the only branch where bGestDatecomp
                ' changes the query.
                strSQL = "SELECT " & _
                         " sum(mm_valore) as VALORE, " & _
                         " 0 as VALOREV, " & _
                         " mm_controp," & _
                         " an_accperi, "
                ' With bGestDatecomp True, the dates become grouping keys (the IIf below appends
                ' them to GROUP BY). With it False, there is one row per counterpart and
                ' an_accperi, carrying the latest start and latest end separately. Example:
                ' periods Jan–Mar and Feb–Jun on the same counterpart give two rows when True, and
                ' one row Feb–Jun when False.
                If bGestDatecomp Then
                    strSQL = strSQL & " mm_datini as mm_datini, mm_datfin as mm_datfin "
                Else
                    strSQL = strSQL & " max(mm_datini) as mm_datini , max(mm_datfin) as mm_datfin "
                End If
                strSQL = strSQL & " FROM ((testpar INNER JOIN movpar ON testpar.codditt = movpar.codditt AND testpar.tm_numdoc = movpar.mm_numdoc AND " & _
                         " testpar.tm_serie = movpar.mm_serie AND testpar.tm_anno = movpar.mm_anno AND " & _
                         " testpar.tm_tipork = movpar.mm_tipork) " & _
                         " LEFT JOIN tabcove ON movpar.codditt = tabcove.codditt AND movpar.mm_controp = tabcove.tb_codcove)" & _
                         " LEFT JOIN anagra ON tabcove.codditt = anagra.codditt AND tabcove.tb_concove = anagra.an_conto" & _
                         " WHERE testpar.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND tm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                         " AND tm_anno = " & nAnno & _
                         " AND tm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                         " AND tm_numdoc = " & lNumdoc & _
                         " GROUP BY mm_controp, an_accperi " & _
                         IIf(bGestDatecomp, ", mm_datini, mm_datfin", "").ToString & _
                         " ORDER BY mm_controp "
            Else
                ' Default branch: same shape as the first branch, but it matches the document's
                ' own tm_tipork, tm_anno, tm_serie and tm_numdoc instead of the invoice reference
                ' fields.
                strSQL = "SELECT " & _
                         " sum(mm_valore) as VALORE, " & _
                         " sum(mm_valorev) as VALOREV, " & _
                         " mm_controp," & _
                         " mm_datini," & _
                         " mm_datfin," & _
                         " an_accperi " & _
                         " FROM ((testmag INNER JOIN movmag ON testmag.codditt = movmag.codditt AND testmag.tm_numdoc = movmag.mm_numdoc AND " & _
                         " testmag.tm_serie = movmag.mm_serie AND testmag.tm_anno = movmag.mm_anno AND " & _
                         " testmag.tm_tipork = movmag.mm_tipork) " & _
                         " LEFT JOIN tabciva ON movmag.mm_codiva = tabciva.tb_codciva " & _
                         " LEFT JOIN tabcove ON movmag.codditt = tabcove.codditt AND movmag.mm_controp = tabcove.tb_codcove)" & _
                         " LEFT JOIN anagra ON tabcove.codditt = anagra.codditt AND tabcove.tb_concove = anagra.an_conto" & _
                         " WHERE testmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND tm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                         " AND tm_anno = " & nAnno & _
                         " AND tm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                         " AND tm_numdoc = " & lNumdoc & _
                         " AND mm_stasino <> 'X'" & _
                         " GROUP BY mm_controp, mm_datini, mm_datfin, an_accperi " & _
                         " ORDER BY mm_controp "
            End If

            ' Replaces whatever table the caller passed in, whichever branch built the SQL.
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Sums counterpart values across every document in dttTmOrig whose xx_dtttm equals lIdRagg,
    ''' with one row per counterpart, period and an_accperi. dttTmOrig must have the columns
    ''' xx_dtttm, tm_tipork, tm_anno, tm_serie and tm_numdoc. Returns True whenever the query runs.
    ''' </summary>
    Public Overridable Function GetDettaglioContropRagg(ByVal strDitta As String, ByVal lIdRagg As Integer, ByRef dttTmOrig As DataTable, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim strWhereByTm As String = ""

        Try
            ' DataTable.Select filters the in-memory table, not the database; lIdRagg is compared
            ' as a number.
            Dim dtr() As DataRow = dttTmOrig.Select("xx_dtttm = " & lIdRagg.ToString)
            For i As Integer = 0 To dtr.Length - 1
                ' Each selected document adds one key condition followed by " OR ". Example: two
                ' rows give "(keyA) OR (keyB) OR ", and the trailing separator is trimmed on the
                ' next line.
                strWhereByTm = strWhereByTm & " (mm_tipork = " & CLN__STD.CStrSQL(dtr(i).Item("tm_tipork")) & " AND mm_anno = " & CLN__STD.NTSCInt(dtr(i).Item("tm_anno")) & " AND mm_serie = " & CLN__STD.CStrSQL(dtr(i).Item("tm_serie")) & " AND mm_numdoc = " & CLN__STD.NTSCInt(dtr(i).Item("tm_numdoc")) & ") OR "
            Next
            ' Removes the final " OR ", which is exactly four characters; the guard skips this
            ' when no row was selected.
            If strWhereByTm.Length > 0 Then strWhereByTm = strWhereByTm.Substring(0, strWhereByTm.Length - 4)

            strSQL = "SELECT " & _
                         " sum(mm_valore) as VALORE, " & _
                         " sum(mm_valorev) as VALOREV, " & _
                         " mm_controp," & _
                         " mm_datini," & _
                         " mm_datfin," & _
                         " an_accperi " & _
                         " FROM ((testmag INNER JOIN movmag ON testmag.codditt = movmag.codditt AND testmag.tm_numdoc = movmag.mm_numdoc AND " & _
                         " testmag.tm_serie = movmag.mm_serie AND testmag.tm_anno = movmag.mm_anno AND " & _
                         " testmag.tm_tipork = movmag.mm_tipork) " & _
                         " LEFT JOIN tabcove ON movmag.codditt = tabcove.codditt AND movmag.mm_controp = tabcove.tb_codcove)" & _
                         " LEFT JOIN anagra ON tabcove.codditt = anagra.codditt AND tabcove.tb_concove = anagra.an_conto" & _
                         " WHERE testmag.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' When no row in dttTmOrig matched lIdRagg, no document filter is added, so the totals
            ' cover every movmag line of the company.
            If Not strWhereByTm = "" Then strSQL = strSQL & " AND (" & strWhereByTm & ")"
            ' Unlike GetDettaglioControp, this query has no mm_stasino filter and no tabciva join.
            strSQL = strSQL & " GROUP BY mm_controp, mm_datini, mm_datfin, an_accperi " & _
                              " ORDER BY mm_controp "

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns every clibanc row for the company, account, cba_abi and cba_cab, in database order.
    ''' The result is True whenever the query runs, even with no rows.
    ''' </summary>
    Public Overridable Function GetRifribaFromClibanc(ByVal strDitta As String, ByVal lConto As Integer, ByVal lAbi As Integer, ByVal lCab As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM clibanc WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND cba_conto = " & lConto & " AND cba_abi = " & lAbi & " AND cba_cab = " & lCab
            dttOut = OpenRecordset(strSQL)
            Return True
        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' With a nonzero lCoddest, reads dd_note from destdiv for that account and destination; with
    ''' zero, reads an_contatt from anagra. If the destination row is missing, the result is ""
    ''' without falling back to anagra.
    ''' </summary>
    Public Overridable Function DescrizioneScadenza(ByVal strDitta As String, ByVal lCoddest As Integer, ByVal lConto As Integer) As String
        Dim strSQL As String = ""
        Dim dtb As New DataTable

        Try
            If Not lCoddest = 0 Then
                strSQL = "SELECT dd_note FROM destdiv WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND dd_conto = " & lConto & " AND dd_coddest = " & lCoddest
                dtb = OpenRecordset(strSQL)
                If dtb.Rows.Count > 0 Then
                    Return CLN__STD.NTSCStr(dtb.Rows(0).Item("dd_note"))
                End If
            Else
                strSQL = "SELECT an_contatt FROM anagra WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND an_conto = " & lConto
                dtb = OpenRecordset(strSQL)
                If dtb.Rows.Count > 0 Then
                    Return CLN__STD.NTSCStr(dtb.Rows(0).Item("an_contatt"))
                End If
            End If
            ' altrimenti
            Return ""
        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            dtb.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Returns ac_flci from anagca for the account and company. When no row exists the result is a
    ''' single space, not "", so callers must compare against " ".
    ''' </summary>
    Public Overridable Function RitornaAcFlciDitt(ByVal strDitta As String, ByVal lConto As Integer) As String
        Dim strOut As String
        Dim strSQL As String = ""
        Dim dtb As New DataTable

        Try
            ' The default is set before the query, so the not-found path below returns the same
            ' single space.
            strOut = " "
            strSQL = "SELECT ac_flci FROM anagca WHERE ac_conto = " & lConto & " and codditt = " & CLN__STD.CStrSQL(strDitta) & " ORDER BY ac_conto "
            dtb = OpenRecordset(strSQL)
            If dtb.Rows.Count > 0 Then
                strOut = CLN__STD.NTSCStr(dtb.Rows(0).Item("ac_flci"))
                Return strOut
            End If
            strOut = " "
            Return strOut
        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            dtb.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Returns anl_acconto from the single row TOP 1 yields for the general-ledger account. With no
    ''' ORDER BY, the query does not fix which link comes back when several exist. It returns 0 when
    ''' there is none, which cannot be told apart from a stored 0.
    ''' </summary>
    Public Overridable Function GetFirstAnalinkFromContoCG(ByVal strDitta As String, ByVal lContocg As Integer) As Integer
        Dim strSQL As String = ""
        Dim dtb As New DataTable

        Try
            strSQL = "SELECT TOP 1 anl_acconto from analink WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND anl_anconto = " & lContocg
            dtb = OpenRecordset(strSQL)
            If dtb.Rows.Count > 0 Then
                Return CLN__STD.NTSCInt(dtb.Rows(0).Item("anl_acconto"))
            End If
            Return 0
        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            dtb.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Convenience overload that forwards every argument unchanged and adds the fixed trailing
    ''' values "N", 0 and Nothing.
    ''' </summary>
    Public Overridable Function GetMovmagCA(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
                                                    ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strFlscdb As String, _
                                                    ByVal bGestDatecomp As Boolean, ByVal strAccperi As String, ByVal nControp As Integer, _
                                                    ByVal dDtIniz As String, ByVal dDtFin As String, ByRef dttOut As DataTable) As Boolean
        Try
            Return GetMovmagCA(strDitta, strTipork, nAnno, strSerie, lNumdoc, strFlscdb, bGestDatecomp, strAccperi, nControp, _
                               dDtIniz, dDtFin, dttOut, "N", 0, Nothing)
        Catch Err As Exception
            ' Any exception from the full overload is wrapped again, with an empty SQL text.
            Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function

End Class
