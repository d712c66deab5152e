' Reads and deletes accounting data for one company by building SQL text from the parameters.
' Results come back through OpenRecordset into ByRef DataTables or as a single integer, and
' deletions go through Execute on a connection the caller passes in. GetMovmagCA2 is the largest
' method: it returns document lines with their account, dimension, quantity and value columns,
' either as single lines or summed per account and dimension. The lookups return 0 when nothing
' matches. Every method wraps any failure in an NTSException that carries the SQL text being built
' at the time.
Imports System.Reflection

Partial Public Class CLDVEPNFA
    Inherits CLD__BASE
#Region " Methods "

    ''' <summary>
    ''' Fills dttOut with the lines to post for one document, or for a group of documents taken from
    ''' dttTmOrig. It returns True or throws. The query shape depends on strTipork: some types read
    ''' lines of other documents that reference the invoice, and all other types read the document's
    ''' own lines. Those lines are either one row per line or, when grouping is enabled, summed
    ''' rows. Both shapes give the same column names, so callers can read the result the same way.
    ''' </summary>
    Public Overridable Function GetMovmagCA2(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal nControp As Integer, ByVal dDtIniz As String, ByVal dDtFin As String, ByRef dttOut As DataTable, ByVal strRaggr As String, ByVal lIdRagg As Integer, ByRef dttTmOrig As DataTable, ByVal bCaDcRaggruppaCorr As Boolean) As Boolean

        ' Starting empty means the error handler has a string to report even when the failure
        ' happens before any SQL is built.
        Dim sSQL As String = ""
        Dim sDocumenti As String = ""

        Try
            Dim args As ArrayList
            Dim oReturn As Object = Nothing
            ' The ByRef tables are passed inside args so that a custom override can replace them
            ' and the new values can be copied back.
            args = New ArrayList(New Object() {strDitta, strTipork, nAnno, strSerie, lNumdoc, nControp, dDtIniz, dDtFin,
                                               dttOut, strRaggr, lIdRagg, dttTmOrig, bCaDcRaggruppaCorr})
            ' When a custom override handles the call, dttOut and dttTmOrig are read back from
            ' args positions 8 and 11. Those positions must follow the order the array is built
            ' in.
            Dim bInvokeOk As Boolean = CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), args, oReturn)
            If bInvokeOk Then
                dttOut = args(8)
                dttTmOrig = args(11)
                ' On this path the override's return value becomes the result, and no query is
                ' built here.
                Return oReturn
            End If
            ' These document types take the lines of every document whose invoice fields point to
            ' the given invoice, not the invoice's own lines.
            If strTipork = "K" Or strTipork = "D" Or strTipork = "P" Or strTipork = "£" Or strTipork = "(" Then
                ' km_carscar turns the cause's tb_testci into a sign: D or E gives 1, A or B gives
                ' -1, anything else gives 0. For rows whose header type is T, quantity comes from
                ' lce_qtaes of the left-joined lavcent row, and the value is recomputed. That
                ' recomputation multiplies price by quantity (or by mm_colli when mm_umprz is S),
                ' divides by mm_perqta, applies six line discounts, rounds, then applies
                ' tm_scont1, tm_scont2 and tm_scopag and rounds again. Example: price 10, quantity
                ' 3, perqta 1 and a first discount of 10 give 10*3*90/100 = 27.
                sSQL = "SELECT mm_contocontr, " &
                                " mm_codcena, " &
                                " mm_codcfam, " &
                                " mm_commeca, " &
                                " mm_subcommeca, " &
                                " mm_pmtaskid, " &
                                " mm_coddivi, " &
                                "tm_codcli, " &
                                " CASE WHEN tabcaum.tb_testci = 'D' OR tabcaum.tb_testci = 'E' THEN 1 ELSE " &
                                "CASE WHEN tabcaum.tb_testci = 'A' OR tabcaum.tb_testci = 'B' THEN -1 ELSE 0 END " &
                                "END as km_carscar, " &
                                " CASE WHEN tm_tipork = 'T' THEN tabcaum.tb_codcacalv ELSE tabcaum.tb_codcacadd END as tb_codcacadd, " &
                                " mm_codart, mm_fase, tabmaga.tb_codstab, mm_ump, " &
                                "CASE WHEN tm_tipork <> 'T' THEN mm_quant ELSE lce_qtaes END as mm_quant, " &
                                " ac_accperi, ac_codmaca, ac_richcena, ac_richcomm, ac_richcfam, ac_richdivi, ac_richstab, ac_richarti, ac_richcli, " &
                                " CASE WHEN tm_tipork = 'T' THEN " &
                                "         round(round(mm_prezzo * CASE WHEN mm_umprz <> 'S' THEN mm_quant ELSE mm_colli END / mm_perqta * (100 - mm_scont1) / 100 * (100 - mm_scont2) / 100 * (100 - mm_scont3) / 100 * (100 - mm_scont4) / 100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100, " & TrovaNdec(0) & ") * (100 - tm_scont1) / 100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") " &
                                "      ELSE " &
                                "         mm_valore " &
                                "      END as mm_valore, " &
                                " CASE WHEN tm_tipork = 'T' THEN " &
                                "         round(round(mm_prezvalc * CASE WHEN mm_umprz <> 'S' THEN mm_quant ELSE mm_colli END / mm_perqta * (100 - mm_scont1) / 100 * (100 - mm_scont2) / 100 * (100 - mm_scont3) / 100 * (100 - mm_scont4) / 100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100, " & TrovaNdec(0) & ") * (100 - tm_scont1) / 100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") " &
                                "      ELSE " &
                                "         mm_valorev " &
                                "      END as mm_valorev, " &
                                " mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, lce_rigaa, mm_magaz, mm_magaz2 " &
                                " FROM (((((" & strJoinTestmagMovmag & ") " &
                                " LEFT JOIN lavcent ON movmag.codditt = lavcent.codditt AND " &
                                "movmag.mm_tipork = lavcent.lce_tipork  AND movmag.mm_anno = lavcent.lce_anno AND movmag.mm_serie = lavcent.lce_serie  AND movmag.mm_numdoc = lavcent.lce_numdoc AND movmag.mm_riga = lavcent.lce_riga) " &
                                " INNER JOIN KEYMAG ON movmag.codditt = keymag.codditt AND movmag.mm_riga = keymag.km_riga AND movmag.mm_tipork = keymag.km_tipork AND movmag.mm_serie = keymag.km_serie AND movmag.mm_anno = keymag.km_anno AND movmag.mm_numdoc = keymag.km_numdoc) " &
                                " INNER JOIN tabmaga ON keymag.codditt = tabmaga.codditt AND keymag.km_magaz = tabmaga.tb_codmaga) INNER JOIN ANAGCA ON movmag.codditt = anagca.codditt AND movmag.mm_contocontr = anagca.ac_conto) " &
                                " INNER JOIN tabcaum ON keymag.km_causale = tabcaum.tb_codcaum "
                ' When ac_accperi is N, each CASE compares the given date with itself, so the
                ' period test passes whatever the line's dates are. Otherwise the line's mm_datini
                ' and mm_datfin must equal the given dates exactly. The final condition drops rows
                ' whose value, computed the same way as the selected mm_valore, is zero.
                sSQL = sSQL & " WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND mm_controp = " & nControp & _
                    " AND tabcaum.tb_testci <> ' ' " &
                    " AND mm_stasino <> 'X' " &
                    " AND CASE WHEN ac_accperi <> 'N' THEN mm_datini ELSE " & CLN__STD.CDataSQL(dDtIniz) & " END = " & CLN__STD.CDataSQL(dDtIniz) &
                    " AND CASE WHEN ac_accperi <> 'N' THEN mm_datfin ELSE " & CLN__STD.CDataSQL(dDtFin) & " END = " & CLN__STD.CDataSQL(dDtFin) &
                    " and testmag.tm_tiporkfat = " & CLN__STD.CStrSQL(strTipork) & " and testmag.tm_annfat = " & nAnno &
                    " and testmag.tm_alffat = " & CLN__STD.CStrSQL(strSerie) & " and testmag.tm_numfat = " & lNumdoc &
                    " AND CASE WHEN tm_tipork = 'T' THEN " &
                    "         round(round(mm_prezzo * CASE WHEN mm_umprz <> 'S' THEN mm_quant ELSE mm_colli END / mm_perqta * (100 - mm_scont1) / 100 * (100 - mm_scont2) / 100 * (100 - mm_scont3) / 100 * (100 - mm_scont4) / 100 * (100 - mm_scont5) / 100 * (100 - mm_scont6) / 100, " & TrovaNdec(0) & ") * (100 - tm_scont1) / 100 * (100 - tm_scont2) / 100 * (100 - tm_scopag) / 100, " & TrovaNdec(0) & ") " &
                    "      ELSE " &
                    "         mm_valore " &
                                "      END <> 0" &
                    " ORDER BY mm_tipork, mm_serie, mm_numdoc, mm_riga, lce_rigaa "
            Else
                ' The columns shared by grouped and ungrouped output come first. The list ends
                ' with a comma because one of the two blocks below must always follow.
                sSQL = "SELECT mm_contocontr, mm_ump, tabcaum.tb_codcacadd, mm_magaz, mm_magaz2, " &
                    " CASE WHEN tabcaum.tb_testci = 'D' OR tabcaum.tb_testci = 'E' THEN 1 ELSE " &
                    "CASE WHEN tabcaum.tb_testci = 'A' OR tabcaum.tb_testci = 'B' THEN -1 ELSE 0 END " &
                    "END as km_carscar, " &
                                    " ac_accperi, ac_codmaca, ac_richcena, ac_richcomm, ac_richcfam, ac_richdivi, ac_richstab, ac_richarti, ac_richcli, "
                ' Summing happens only when all three conditions hold. When dttTmOrig is given
                ' without bCaDcRaggruppaCorr, several documents are still read, but one row per
                ' line.
                If bCaDcRaggruppaCorr And strRaggr = "S" And Not dttTmOrig Is Nothing Then
                    ' A dimension the cost account does not require is blanked, so lines that
                    ' differ only in such dimensions are summed into one row. The document key
                    ' columns become constants because a grouped row can span several documents.
                    sSQL = sSQL & " CASE WHEN ac_richarti = 'S' THEN mm_codart ELSE ' ' END as mm_codart, " &
                                    " CASE WHEN ac_richarti = 'S' THEN mm_fase ELSE 0 END as mm_fase, " &
                                    " CASE WHEN ac_richdivi = 'S' THEN mm_coddivi ELSE 0 END as mm_coddivi, " &
                                    " CASE WHEN ac_richstab = 'S' THEN tb_codstab ELSE 0 END as tb_codstab, " &
                                    " CASE WHEN ac_richcfam = 'S' THEN mm_codcfam ELSE ' ' END as mm_codcfam, " &
                                    " CASE WHEN ac_richcena = 'S' THEN mm_codcena ELSE 0 END as mm_codcena, " &
                                    " CASE WHEN ac_richcomm = 'S' THEN mm_commeca ELSE 0 END as mm_commeca, " &
                                    " CASE WHEN ac_richcomm = 'S' THEN mm_subcommeca ELSE ' ' END as mm_subcommeca, " &
                                    " CASE WHEN ac_richcomm = 'S' THEN mm_pmtaskid ELSE 0 END as mm_pmtaskid, " &
                                    " CASE WHEN ac_richcli = 'S' THEN tm_codcli ELSE 0 END as tm_codcli, " &
                                    " sum(mm_quant) as mm_quant, " &
                                    "sum(mm_valore) as mm_valore, " &
                                    "sum(mm_valorev) as mm_valorev, " &
                                    "' ' as mm_tipork, " &
                                    "0 as mm_anno, " &
                                    "' ' as mm_serie, " &
                                    "0 mm_numdoc, " &
                                    "0 as mm_riga, " &
                                    "0 as lce_rigaa "
                Else
                    ' lce_rigaa is a constant 0 here because this branch does not join lavcent.
                    ' The column is kept so the output has the same columns as the other
                    ' document-type branch.
                    sSQL = sSQL & " mm_codart, mm_fase, mm_coddivi, tb_codstab, mm_codcfam, mm_codcena, mm_commeca, mm_subcommeca, mm_pmtaskid, " &
                                    " tm_codcli, mm_quant, mm_valore, mm_valorev, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, " &
                                    " 0 as lce_rigaa "
                End If
                ' The join chain matches the other branch minus lavcent. Lines whose account has
                ' no ANAGCA row, or whose cause has no tabcaum row, are excluded by the inner
                ' joins.
                sSQL = sSQL & " FROM ((((" & strJoinTestmagMovmag & ") " &
                                " INNER JOIN KEYMAG ON movmag.codditt = keymag.codditt AND movmag.mm_riga = keymag.km_riga AND movmag.mm_tipork = keymag.km_tipork AND movmag.mm_serie = keymag.km_serie AND movmag.mm_anno = keymag.km_anno AND movmag.mm_numdoc = keymag.km_numdoc) " &
                                " INNER JOIN tabmaga ON keymag.codditt = tabmaga.codditt AND keymag.km_magaz = tabmaga.tb_codmaga) INNER JOIN ANAGCA ON movmag.codditt = anagca.codditt AND movmag.mm_contocontr = anagca.ac_conto) " &
                                "INNER JOIN tabcaum ON keymag.km_causale = tabcaum.tb_codcaum "
                ' Unlike the other branch, this one requires a nonzero cost account. It keeps a
                ' line when either its stored value or its quantity is nonzero.
                sSQL = sSQL & " WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND movmag.mm_controp = " & nControp & _
                    " AND tabcaum.tb_testci <> ' ' AND mm_contocontr <> 0 " &
                    " AND mm_stasino <> 'X' " &
                    " AND CASE WHEN ac_accperi <> 'N' THEN mm_datini ELSE " & CLN__STD.CDataSQL(dDtIniz) & " END = " & CLN__STD.CDataSQL(dDtIniz) &
                    " AND CASE WHEN ac_accperi <> 'N' THEN mm_datfin ELSE " & CLN__STD.CDataSQL(dDtFin) & " END = " & CLN__STD.CDataSQL(dDtFin) &
                    " AND (mm_valore <> 0 OR mm_quant <> 0) "
                ' This takes the same condition as the grouping check, minus bCaDcRaggruppaCorr.
                ' With a group, the given document key is ignored and the key rows come from
                ' dttTmOrig instead.
                If strRaggr = "S" And Not dttTmOrig Is Nothing Then
                    ' The documents to read are the rows of dttTmOrig whose xx_dtttm equals
                    ' lIdRagg, joined with OR.
                    Dim drTmRighe As DataRow() = dttTmOrig.Select("xx_dtttm = " & lIdRagg.ToString)
                    For Each drTm As DataRow In drTmRighe
                        ' Each matching row adds one parenthesised document key followed by OR.
                        ' For example, two rows give "(key1) OR (key2) OR ", which is trimmed to
                        ' "(key1) OR (key2)" below.
                        sDocumenti = sDocumenti & " (mm_tipork = " & CLN__STD.CStrSQL(drTm("tm_tipork")) & " AND mm_anno = " & CLN__STD.NTSCInt((drTm("tm_anno"))) & " AND mm_serie = " & CLN__STD.CStrSQL(drTm("tm_serie")) & " AND mm_numdoc = " & CLN__STD.NTSCInt(drTm("tm_numdoc")) & ") OR "
                    Next
                    ' This removes the trailing " OR " left by the loop, which is 4 characters.
                    If sDocumenti.Length > 0 Then sDocumenti = sDocumenti.Substring(0, sDocumenti.Length - 4)
                    ' The OR list is wrapped in parentheses so it does not bind with the AND
                    ' conditions before it.
                    sSQL = sSQL & " AND (" & sDocumenti & ")"
                Else
                    ' Without a group, only the lines of the single document given by type, year,
                    ' series and number are read.
                    sSQL = sSQL & " and movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & " and movmag.mm_anno = " & nAnno &
                                " and movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & " and movmag.mm_numdoc = " & lNumdoc
                End If
                If bCaDcRaggruppaCorr And strRaggr = "S" And Not dttTmOrig Is Nothing Then
                    ' The GROUP BY repeats every non-summed select expression in full, because SQL
                    ' Server does not accept select-list aliases in GROUP BY. Any change to a CASE
                    ' above must be repeated here, or the query fails.
                    sSQL = sSQL & "GROUP BY mm_contocontr, mm_ump, tabcaum.tb_codcacadd, mm_magaz, mm_magaz2, " &
                                " CASE WHEN tabcaum.tb_testci = 'D' OR tabcaum.tb_testci = 'E' THEN 1 ELSE " &
                                "CASE WHEN tabcaum.tb_testci = 'A' OR tabcaum.tb_testci = 'B' THEN -1 ELSE 0 END " &
                                "END, " &
                                " ac_accperi, ac_codmaca, ac_richcena, ac_richcomm, ac_richcfam, ac_richdivi, ac_richstab, ac_richarti, ac_richcli, " &
                                " CASE WHEN ac_richarti = 'S' THEN mm_codart ELSE ' ' END, " &
                                " CASE WHEN ac_richarti = 'S' THEN mm_fase ELSE 0 END, " &
                                " CASE WHEN ac_richdivi = 'S' THEN mm_coddivi ELSE 0 END, " &
                                " CASE WHEN ac_richstab = 'S' THEN tb_codstab ELSE 0 END, " &
                                " CASE WHEN ac_richcfam = 'S' THEN mm_codcfam ELSE ' ' END, " &
                                " CASE WHEN ac_richcena = 'S' THEN mm_codcena ELSE 0 END, " &
                                " CASE WHEN ac_richcomm = 'S' THEN mm_commeca ELSE 0 END, " &
                                " CASE WHEN ac_richcomm = 'S' THEN mm_subcommeca ELSE ' ' END, " &
                                " CASE WHEN ac_richcomm = 'S' THEN mm_pmtaskid ELSE 0 END, " &
                                " CASE WHEN ac_richcli = 'S' THEN tm_codcli ELSE 0 END "
                End If
                ' In grouped mode the document key columns are the constants selected above, so
                ' this order has no effect among the summed rows.
                sSQL = sSQL & " ORDER BY mm_anno, mm_serie, mm_numdoc, mm_riga "
            End If

            ' dttOut is replaced by a new table, so any table the caller passed in is no longer
            ' referenced through this parameter.
            dttOut = OpenRecordset(sSQL)

            Return True

        Catch ex As Exception
            ' The exception is wrapped together with the SQL text that was being built when the
            ' error occurred.
            Throw New NTSException(CLN__STD.GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Runs two queries. dttPecx receives every tabpecx row of the company, and dttOut receives the
    ''' anagca rows for the link accounts named in the first of those rows. Both tables go back to
    ''' the caller through the ByRef parameters.
    ''' </summary>
    Public Overridable Function GetTabPecxInnerAnagca(ByVal strDitta As String, ByRef dttPecx As DataTable, ByRef dttOut As DataTable) As Boolean

        Dim sSQL As String = ""
        Try
            sSQL = "SELECT * FROM tabpecx WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            dttPecx = OpenRecordset(sSQL)

            ' Only the first tabpecx row is used. If the company has none, Rows(0) throws and the
            ' error comes back as NTSException.
            Dim drPecx As DataRow = dttPecx.Rows(0)
            ' This loads the six link accounts named in the tabpecx row, covering both the d and
            ' the a variants.
            sSQL = "SELECT * FROM anagca WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ac_conto IN (" & drPecx("tb_dcontocoll").ToString & ", " & drPecx("tb_dcontocolls").ToString & ", " &
                    drPecx("tb_dcontocolld").ToString & ", " & drPecx("tb_acontocoll").ToString & ", " & drPecx("tb_acontocolls").ToString & ", " & drPecx("tb_acontocolld").ToString & ")"
            ' Only the local reference is cleared. The row is still in dttPecx for the caller.
            drPecx = Nothing
            dttOut = OpenRecordset(sSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, sSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Maps a general ledger account to its cost account through tabcove and returns the integer,
    ''' with 0 meaning no mapping.
    ''' </summary>
    Public Overridable Function GetContoCaDaContoCGFromTabcove(ByVal strDitta As String, ByVal lContoCG As Integer) As Integer

        Dim sSQL As String = ""
        Dim dttTmp As New DataTable
        Dim lContoCa As Integer = 0

        Try
            ' Among the rows that map this account to a nonzero tb_concova, the one with the
            ' lowest tb_codcove wins. The method returns 0 when there is none.
            sSQL = "SELECT TOP 1 tb_concova FROM tabcove WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_concove = " & lContoCG.ToString & " AND tb_concova <> 0 ORDER BY tb_codcove ASC"
            ' dttTmp is replaced by the new result. The table created at declaration is only there
            ' so that Finally always has an object to clear.
            dttTmp = OpenRecordset(sSQL)
            If dttTmp.Rows.Count > 0 Then
                lContoCa = CLN__STD.NTSCInt(dttTmp.Rows(0)("tb_concova"))
                ' Exit Try still runs Finally before the value is returned.
                Exit Try
            Else
                lContoCa = 0
                Exit Try
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, sSQL, oApp.InfoError))
        Finally
            ' Clearing the rows is safe because the value has already been copied into lContoCa.
            dttTmp.Clear()
        End Try
        Return lContoCa

    End Function

    ''' <summary>
    ''' Fills dttOut with every anaditpa row of the company. The result is an empty table when there
    ''' are none, and the method returns True or throws.
    ''' </summary>
    Public Overridable Function GetAnaditpa(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean

        Dim sSQL As String = ""
        Try
            sSQL = "SELECT * FROM anaditpa WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            dttOut = OpenRecordset(sSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, sSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Finds protocol numbers used by more than one registration in the year. It groups by register
    ''' type, register number, protocol series and protocol number. The filters take mi_datreg3 in
    ''' year nAnno and skip mi_tipoivaed P, zero protocol numbers, and activities whose tb_regautotr
    ''' is anything other than N.
    ''' </summary>
    Public Overridable Function GetProtocolloDoppi(ByVal strDitta As String, ByVal nAnno As Integer, ByRef dttOut As DataTable) As Boolean

        Dim sSQL As String = ""
        Try

            ' The min and max are taken over text keys of the form yyyy-mm-dd_numreg, and style
            ' 126 puts the date first so text order follows date order. A protocol is returned
            ' when at least two registrations differ in date or number. The two columns have no
            ' alias, so callers must read them by position.
            sSQL = "SELECT moviva.codditt, mi_tregiva, mi_nregiva, mi_alfpro, mi_numpro, " &
                " min(CONVERT(varchar(10), mi_datreg, 126) + '_' + cast(mi_numreg as varchar(9))), " &
                " max(CONVERT(varchar(10), mi_datreg, 126) + '_' + cast(mi_numreg as varchar(9)))" &
                " FROM moviva INNER JOIN tabduri ON moviva.codditt = tabduri.codditt " &
                " AND moviva.mi_tregiva = tabduri.tb_utipreg " &
                " AND moviva.mi_nregiva = tabduri.tb_unumreg " &
                " INNER JOIN tabatti ON tabduri.codditt = tabatti.codditt " &
                " AND tabduri.tb_ucodatti = tabatti.tb_codatti " &
                " AND tabduri.tb_anno = tabatti.tb_anno " &
                " WHERE moviva.codditt = " & CLN__STD.CStrSQL(strDitta) &
                " AND year(mi_datreg3) = " & nAnno &
                " AND mi_tipoivaed <> 'P'" &
                " AND mi_numpro <> 0" &
                " AND tabatti.tb_regautotr = 'N'" &
                " GROUP BY moviva.codditt, mi_tregiva, mi_nregiva, mi_alfpro, mi_numpro " &
                " HAVING min(CONVERT(varchar(10), mi_datreg, 126) + '_' + cast(mi_numreg as varchar(9))) <> max(CONVERT(varchar(10), mi_datreg, 126) + '_' + cast(mi_numreg as varchar(9)))"

            ' dttOut holds one row per duplicated protocol. The min and max keys are the last two
            ' columns.
            dttOut = OpenRecordset(sSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the account pp_contrinc set for the given code and payment code, and 0 when none is
    ''' found.
    ''' </summary>
    Public Overridable Function GetContropFromRepcpaga(ByVal strDitta As String, ByVal strCodrepc As String, ByVal nCodpaga As Integer) As Integer

        Dim sSQL As String = ""
        Dim dttTmp As New DataTable

        Try
            ' The pp_codpaga <> 0 test means that a payment code of 0 always yields 0, and so does
            ' a missing row.
            sSQL = "SELECT pp_contrinc FROM repcpaga " &
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                    " AND pp_codrepc = " & CLN__STD.CStrSQL(strCodrepc) &
                    " AND pp_codpaga = " & nCodpaga.ToString &
                    " AND pp_codpaga <> 0"

            ' With no ORDER BY, if several rows match, the value comes from whichever row the
            ' database returns first.
            dttTmp = OpenRecordset(sSQL)
            If dttTmp.Rows.Count > 0 Then
                Return CLN__STD.NTSCInt(dttTmp.Rows(0)("pp_contrinc"))
            Else
                Return 0
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, sSQL, oApp.InfoError))
        Finally
            ' Finally runs after the Return expression has been evaluated, so clearing the table
            ' does not affect the returned value.
            dttTmp.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Returns the first nonzero pp_contrinc among the cash payment types, where tb_tipincecr is C,
    ''' linked to the given code.
    ''' </summary>
    Public Overridable Function GetContoCassaRepcpaga(ByVal strDitta As String, ByVal strCodrepc As String) As Integer

        Dim sSQL As String = ""
        Dim dttTmp As New DataTable

        Try
            ' The first cash payment type with a nonzero account is taken, by tb_codpaga order.
            ' The method returns 0 when none exists.
            sSQL = "SELECT TOP 1 pp_contrinc " &
                    " FROM repcpaga INNER JOIN tabpaga ON repcpaga.pp_codpaga = tabpaga.tb_codpaga" &
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                    " AND pp_codrepc = " & CLN__STD.CStrSQL(strCodrepc) &
                    " AND tb_tipincecr = 'C'" &
                    " AND pp_contrinc <> 0" &
                    " ORDER BY tb_codpaga"
            ' If the join finds no cash payment type with an account, the empty result makes the
            ' method return 0.
            dttTmp = OpenRecordset(sSQL)
            If dttTmp.Rows.Count > 0 Then
                Return CLN__STD.NTSCInt(dttTmp.Rows(0)("pp_contrinc"))
            Else
                Return 0
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, sSQL, oApp.InfoError))
        Finally
            dttTmp.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Fills dttTmp with every prinot row of one registration, meaning all of its lines. The result
    ''' is an empty table when the registration does not exist. The caller's table is replaced
    ''' rather than added to.
    ''' </summary>
    Public Overridable Function GetRegPrinot(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal strPnInt As String, ByRef dttTmp As DataTable) As Boolean

        Dim sSQL As String = ""
        Try

            ' A registration is identified by date, number and pn_integr together.
            sSQL = "SELECT * FROM prinot " &
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                " AND pn_datreg = " & CLN__STD.CDataSQL(strDatreg) &
                " AND pn_numreg = " & lNumreg.ToString &
                " AND pn_integr = " & CLN__STD.CStrSQL(strPnInt)

            dttTmp = OpenRecordset(sSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, sSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Removes one registration together with its princomp rows and its due dates, in an order the
    ''' joins depend on. It returns True or throws. The method does not undo statements already run
    ''' when a later one fails.
    ''' </summary>
    Public Overridable Function DeleteRegEmissEff(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal strInt As String, _
                                                  ByVal bGiroEffettiNoChisCli As Boolean, ByVal lContoEff As Integer, ByRef dbConn As System.Data.Common.DbConnection) As Boolean

        Dim sSQL As String = ""

        Try

            ' When bGiroEffettiNoChisCli is set, every due date of the registration is deleted and
            ' none is reopened.
            If bGiroEffettiNoChisCli Then

                ' This matches due dates by the registration's date, number and integr on any
                ' account, including lContoEff.
                sSQL = "DELETE FROM scaden " &
                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                        " AND sc_datreg = " & CLN__STD.CDataSQL(strDatreg) &
                        " AND sc_numreg = " & lNumreg.ToString &
                        " AND sc_integr = " & CLN__STD.CStrSQL(strInt) & " "

                Execute(sSQL, , dbConn)

            Else

                ' Due dates on other accounts that this registration settled are reopened before
                ' anything is deleted. Only the due dates on the bill account lContoEff are
                ' removed below. Every statement runs on the caller's dbConn.
                sSQL = "UPDATE scaden SET sc_flsaldato = 'N', sc_dtsaldato = null, sc_rgsaldato = 0 WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                        " AND sc_conto <> " & lContoEff &
                        " AND sc_flsaldato = 'S' AND sc_dtsaldato = " & CLN__STD.CDataSQL(strDatreg) &
                        " AND sc_rgsaldato = " & lNumreg.ToString &
                        " AND sc_integr = " & CLN__STD.CStrSQL(strInt) & " "

                ' Example: if this registration closed a due date on account 100 and lContoEff is
                ' 200, the account 100 row gets back flag N, a null date and registration 0.
                ' Account 200 rows are left for the delete below.
                Execute(sSQL, , dbConn)

                ' The date and number here identify the due dates this registration created. The
                ' update above matched on the settlement fields instead.
                sSQL = "DELETE FROM scaden " &
                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                        " AND sc_conto = " & lContoEff &
                        " AND sc_datreg = " & CLN__STD.CDataSQL(strDatreg) &
                        " AND sc_numreg = " & lNumreg.ToString &
                        " AND sc_integr = " & CLN__STD.CStrSQL(strInt) & " "

                Execute(sSQL, , dbConn)

            End If

            ' The princomp rows are found through a join on prinot, so this delete must run before
            ' the prinot rows are deleted. In the other order the join matches nothing and the
            ' princomp rows stay behind.
            sSQL = "DELETE princomp " &
                    " FROM princomp INNER JOIN prinot ON princomp.codditt = prinot.codditt " &
                    " AND princomp.pnc_datreg = prinot.pn_datreg " &
                    " AND princomp.pnc_numreg = prinot.pn_numreg " &
                    " WHERE prinot.codditt = " & CLN__STD.CStrSQL(strDitta) &
                    " AND pn_datreg = " & CLN__STD.CDataSQL(strDatreg) &
                    " AND pn_numreg = " & lNumreg.ToString &
                    " AND pn_integr = " & CLN__STD.CStrSQL(strInt) & " "

            ' Only princomp rows whose prinot line has the same company, date and number are
            ' removed, and pn_integr restricts the match further.
            Execute(sSQL, , dbConn)

            'Cancello le registrazioni vecchie passando il db connection ad ora utilizzato
            sSQL = "DELETE FROM PRINOT" _
                & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND pn_datreg = " & CLN__STD.CDataSQL(strDatreg) & " AND pn_numreg = " & lNumreg.ToString & " AND pn_integr = " & CLN__STD.CStrSQL(strInt) & " "
            ' This is the last step. After it the registration no longer exists, so a later
            ' princomp lookup by join would find nothing.
            Execute(sSQL, , dbConn)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, sSQL, oApp.InfoError))
        End Try

    End Function

#End Region

End Class
