' Database reads and writes for picking and its packages, kept in the tpallet, mpallet, movpic,
' testpic and related tables. Each method builds one SQL string, or several in turn, scoped to the
' company code it is given, and runs it through the inherited Execute or OpenRecordset. Results
' come back through ByRef DataTables or ByRef scalars, not through the return value. Every method
' returns True when it finishes and never returns False: any failure is passed to GestError
' together with the SQL text that was last built, and rethrown as an NTSException. Package ids
' from CreaNuovoPacco are later rewritten by CorreggiIdPallet, classified by MonoMultiProdotto and
' pruned by EliminaPacchiVuoti.
Imports System.Data.Common
Partial Public Class CLDRMPICK
    Inherits CLD__BASE

#Region "Funzioni Nuove Prelievo"
    ''' <summary>
    ''' Reserves the next "UC" counter value, builds the package id from it, inserts an empty 'M'
    ''' package header, and only then advances the counter, so a failed insert throws before the
    ''' counter moves. The id is "8" followed by the counter left-padded with zeros to the
    ''' configured length minus one. With the default length 9 and a counter of 123 it is "8" &amp;
    ''' "00000123" = "800000123". PadLeft never truncates, so a counter longer than the pad yields a
    ''' longer id.
    ''' </summary>
    Public Overridable Function CreaNuovoPacco(ByVal strDitta As String, ByRef strUdC As String, ByRef strError As String) As Boolean
        Dim lLeg As Integer
        Dim strSQL As String = ""

        Try
            ' The counter is only read here; AggNuma below stores lLeg back after the row exists.
            lLeg = LegNuma(strDitta, "UC", "", 0, True)
            strUdC = "8" & lLeg.ToString.PadLeft(NTSCInt(GetSettingBus("BSRMRICM", "OPZIONI", ".", "LunghezzaUdC", "9", "", "9")) - 1, "0"c)
            ' The new header has tp_generico 'N' and no mpallet rows, so EliminaPacchiVuoti will
            ' remove it unless content is added first.
            strSQL = "INSERT INTO tpallet (codditt, tp_idpall, tp_tipo, tp_generico, tp_ricsped, tp_sscc, tp_datins, tp_despall, tp_codcvuo) VALUES (" & CStrSQL(strDitta) & ", " & CStrSQL(strUdC) & ", 'M', 'N', 'S', ' ', " & CDataSQL(Now) & ", " & CStrSQL(" ") & ", 0)"
            Call Execute(strSQL)
            ' strError is filled by AggNuma; this method itself still returns True.
            Call AggNuma(strDitta, "UC", "", 0, lLeg, True, True, strError)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Deletes the company's package headers that have no mpallet row, except ids starting with '-'
    ''' and packages with tp_generico other than 'N'. A header with even one mpallet row survives.
    ''' </summary>
    Public Overridable Function EliminaPacchiVuoti(ByVal strDitta As String) As Boolean
        Dim strSQL As String = ""

        Try
            ' The subquery lists every package id of the company that appears in mpallet, and the
            ' outer NOT IN removes the rest.
            strSQL = "DELETE FROM tpallet " & _
                     " WHERE tp_idpall NOT IN (SELECT DISTINCT mp_idpall FROM tpallet " & _
                         "                         INNER JOIN mpallet ON mpallet.codditt = tpallet.codditt AND tp_idpall = mp_idpall " & _
                         "                         WHERE tpallet.codditt = " & CStrSQL(strDitta) & ") " & _
                             "AND tpallet.codditt = " & CStrSQL(strDitta) & " AND LEFT(tpallet.tp_idpall, 1) != '-' " & _
                             " AND tp_generico = 'N'"
            Call Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Sets tp_tipo on every package referenced by the pick's movpic rows: 'M' when the package has
    ''' more than one movpic row and 'S' otherwise. One SELECT and one UPDATE are issued per
    ''' package.
    ''' </summary>
    Public Overridable Function MonoMultiProdotto(ByVal strDitta As String, ByVal strIdPIck As String) As Boolean
        Dim dttUdC As DataTable
        Dim dttArt As DataTable
        Dim i As Integer
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tpallet.* FROM tpallet WHERE codditt = " & CStrSQL(strDitta) & " AND tp_idpall IN " & _
                     " (SELECT DISTINCT mp_idpall FROM movpic WHERE codditt = " & CStrSQL(strDitta) & " AND mp_idpick = " & CStrSQL(strIdPIck) & ")"
            dttUdC = OpenRecordset(strSQL)

            For i = 0 To dttUdC.Rows.Count - 1
                ' The count is not limited to this pick: it covers all of the company's movpic
                ' rows for the package, so rows from other picks make a package 'M'.
                strSQL = "SELECT movpic.* FROM movpic WHERE codditt = " & CStrSQL(strDitta) & " AND mp_idpall = " & CStrSQL(dttUdC.Rows.Item(i)("tp_idpall"))
                dttArt = OpenRecordset(strSQL)

                ' The test counts rows, not distinct articles, so two rows of the same article
                ' also give 'M'.
                If dttArt.Rows.Count > 1 Then
                    strSQL = "UPDATE tpallet SET tp_tipo = 'M' WHERE codditt = " & CStrSQL(strDitta) & " AND tp_idpall = " & CStrSQL(dttUdC.Rows.Item(i)("tp_idpall"))
                    Call Execute(strSQL)
                Else
                    strSQL = "UPDATE tpallet SET tp_tipo = 'S' WHERE codditt = " & CStrSQL(strDitta) & " AND tp_idpall = " & CStrSQL(dttUdC.Rows.Item(i)("tp_idpall"))
                    Call Execute(strSQL)
                End If
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Moves the single mpallet row identified by the old package id and row number to the new id
    ''' and row. When no row matches, nothing changes and True is still returned.
    ''' </summary>
    Public Overridable Function CorreggiIdPallet(ByVal strDitta As String, ByVal strId As String, ByVal lRiga As Integer, ByVal strOldId As String, ByVal lOldRiga As Integer) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "UPDATE mpallet SET mp_idpall = " & CStrSQL(strId) & ", mp_riga = " & lRiga & " WHERE codditt = " & CStrSQL(strDitta) & " AND mp_idpall = " & CStrSQL(strOldId) & " AND mp_riga = " & lOldRiga
            Call Execute(strSQL)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Returns the joined mpallet and tpallet rows of a package, but only when its header has
    ''' tp_ricsped = 'R'. A package created by CreaNuovoPacco ('S') is not found until that flag
    ''' changes. An empty table means no such package.
    ''' </summary>
    Public Overridable Function ValUdC(ByVal strDitta As String, ByVal strUdC As String, ByVal lRiga As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT mpallet.*, tpallet.* FROM mpallet INNER JOIN tpallet ON tpallet.codditt = mpallet.codditt AND tp_idpall = mp_idpall " & _
                     "WHERE mpallet.codditt = " & CStrSQL(strDitta) & " And mp_idpall = " & CStrSQL(strUdC) & " AND tp_ricsped = 'R'"
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' MAX over no rows still yields one row whose xx_testpic is NULL, so callers must handle
    ''' DBNull for a pick without header rows.
    ''' </summary>
    Public Overridable Function MaxRigaTestPic(ByVal strDitta As String, ByVal lIDPick As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strsql As String = ""
        Try
            strsql = "SELECT MAX(tp_rigapick) AS xx_testpic FROM testpic WHERE codditt = " & CStrSQL(strDitta) & " AND tp_idpick = " & CStrSQL(lIDPick)
            dttOut = OpenRecordset(strsql)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strsql, Me.oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Highest mp_riga within one pick row. As with the other MAX queries, an empty set gives a
    ''' single NULL value rather than no row.
    ''' </summary>
    Public Overridable Function MaxRigaMovPic(ByVal strDitta As String, ByVal lIDPick As Integer, ByVal lRigaPick As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT MAX(mp_riga) AS xx_movpic FROM movpic WHERE codditt = " & CStrSQL(strDitta) & " AND mp_idpick = " & lIDPick & _
                     " AND mp_rigapick = " & lRigaPick
            dttOut = OpenRecordset(strSQL)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Highest mpallet row number of a package; NULL when the package has no rows yet.
    ''' </summary>
    Public Overridable Function MaxRigaPall(ByVal strDitta As String, ByVal strIdPall As String, ByRef dttOut As DataTable) As Boolean
        Dim strsql As String = ""

        Try
            strsql = "SELECT MAX(mp_riga) AS xx_maxriga FROM mpallet WHERE codditt = " & CStrSQL(strDitta) & " AND mp_idpall = " & CStrSQL(strIdPall)
            dttOut = OpenRecordset(strsql)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strsql, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Counts the distinct packages of the pick that have at least one row with mp_quantriscr other
    ''' than zero. ListaPacchi applies the same filter to list those packages.
    ''' </summary>
    Public Overridable Function NumeroPacchi(ByVal strDitta As String, ByVal lIdPick As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT COUNT(DISTINCT mp_idpall) AS xx_numpacchi FROM movpic WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND mp_idpick = " & lIdPick & " AND mp_quantriscr <> 0"
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Same filter as NumeroPacchi, returning one row per package id instead of the count.
    ''' </summary>
    Public Overridable Function ListaPacchi(ByVal strDitta As String, ByVal lIdPick As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT DISTINCT mp_idpall AS xx_pacco FROM movpic  WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND mp_idpick = " & lIdPick & " AND mp_quantriscr <> 0"
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    'FUNZIONI PER RICERCA E VERIFICA LOTTO
    Public Overridable Function PreparaFase(ByVal strDitta As String, ByVal strArtico As String, ByRef dttOut As DataTable, ByRef lFase As Integer) As Boolean
        Dim dttAppoggio As DataTable
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT af_fase AS cod, af_descr AS val FROM artfasi WHERE codditt = " & CStrSQL(strDitta) & " AND af_codart = " & CStrSQL(strArtico)
            dttOut = OpenRecordset(strSQL)

            strSQL = "SELECT ar_ultfase FROM artico WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strArtico)
            dttAppoggio = OpenRecordset(strSQL)
            ' An article missing from artico leaves no row 0, so this line throws and the call
            ' ends as an NTSException, with dttOut already filled by the first query.
            lFase = NTSCInt(dttAppoggio.Rows.Item(0)("ar_ultfase"))

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Returns the 24 tb_destNN columns of the size table row whose code matches the article's
    ''' ar_codtagl. An article without a matching size code gives an empty table.
    ''' </summary>
    Public Overridable Function PreparaTco(ByVal strDitta As String, ByVal strArt As String, ByRef dttOut As DataTable) As Boolean
        Dim i As Integer
        Dim strSQL As String = ""

        Try
            'questo serve a prelevare le descrizione delle taglie dalla tabella TABTAGL aventi chiave X = codtagl sul rispettivo articolo
            strSQL = "SELECT"
            ' Appends " tb_dest01, " through " tb_dest23, " and then " tb_dest24" without a
            ' trailing comma, which keeps the column list valid before FROM.
            For i = 1 To 24
                strSQL &= " tb_dest" & i.ToString.PadLeft(2, "0"c)
                If i <> 24 Then
                    strSQL &= ", "
                End If
            Next

            strSQL = strSQL & " FROM tabtagl INNER JOIN artico ON (artico.codditt = tabtagl.codditt) AND (tb_codtagl = ar_codtagl) WHERE ar_codart = " & CStrSQL(strArt) & " AND tabtagl.codditt = " & CStrSQL(strDitta)

            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Looks up a lot by its text form, accepting a match on either alo_codalf or alo_lottox. It
    ''' returns the numeric alo_lotto; an empty table means the lot does not exist for that article.
    ''' </summary>
    Public Overridable Function VerificaLottoAlfanum(ByVal strDitta As String, ByVal strLotto As String, ByVal strArt As String, ByRef dttLotto As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT alo_lotto FROM analotti WHERE alo_codart = " & CStrSQL(strArt) & " AND (alo_codalf = " & CStrSQL(strLotto) & " OR alo_lottox = " & CStrSQL(strLotto) & ") AND codditt = " & CStrSQL(strDitta)
            dttLotto = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Numeric counterpart of VerificaLottoAlfanum, matching alo_lotto directly for the article and
    ''' company.
    ''' </summary>
    Public Overridable Function VerificaLotto(ByVal strDitta As String, ByVal lLotto As Integer, ByVal strArt As String, ByRef dttLotto As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT alo_lotto FROM analotti WHERE alo_codart = " & CStrSQL(strArt) & " AND alo_lotto = " & CStrSQL(lLotto) & " AND codditt = " & CStrSQL(strDitta)
            dttLotto = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    'DATI AGGIUNTIVI
    Public Overridable Function TrovaEstremi(ByVal strDitta As String, ByVal lIdPick As Integer, ByVal lRigaPick As Integer, ByRef dttTestOut As DataTable, ByRef dttMovOut As DataTable, Optional ByVal strTipo As String = "N") As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT testpic.*, testprb.* FROM testpic INNER JOIN testprb ON (testprb.codditt = testpic.codditt) AND (tm_anno = tp_mxanno) AND (tm_numdoc = tp_mxnumdoc) AND (tm_serie = tp_mxserie) AND (tm_tipork = tp_mxtipork) WHERE testpic.codditt = " & CStrSQL(strDitta) & " AND tp_idpick = " & lIdPick & " AND tp_rigapick = " & lRigaPick
            dttTestOut = OpenRecordset(strSQL)

            ' Any value other than "C", including the default "N", returns only movpic columns
            ' renamed to xx_* names.
            If strTipo <> "C" Then
                strSQL = "SELECT mp_codart AS xx_codart, mp_unmis AS xx_unmis, mp_colli AS xx_colli, mp_quant AS xx_qta, mp_matric AS xx_matric, mp_colliriscr AS xx_colliriscr, " & _
                                " mp_quantriscr AS xx_quantriscr, mp_codalflot AS xx_lotto, mp_ump AS xx_ump, mp_fase AS xx_fase, mp_ubicaz AS xx_ubic, mp_commeca AS xx_commeca, mp_tctaglia AS xx_tctaglia " & _
                                " FROM movpic WHERE codditt = " & CStrSQL(strDitta) & " AND mp_idpick = " & lIdPick & " AND mp_rigapick = " & lRigaPick
                dttMovOut = OpenRecordset(strSQL)
            Else
                ' In mode "C" the full movpic rows are returned with the order references of the
                ' linked movprb line. The inner join drops movpic rows with no matching movprb
                ' line.
                strSQL = "SELECT movpic.*, mm_riga, mm_oranno, mm_ortipo, mm_orserie, mm_ornum, mm_orriga FROM movpic INNER JOIN movprb ON (movpic.codditt = movprb.codditt) " & _
                         " AND (mp_mxtipork = mm_tipork) AND (mp_mxanno = mm_anno) AND (mp_mxserie = mm_serie) AND (mp_mxnumdoc = mm_numdoc) AND (mp_mxriga = mm_riga) WHERE movpic.codditt = " & _
                         CStrSQL(strDitta) & " AND mp_idpick = " & lIdPick & " AND mp_rigapick = " & lRigaPick
                dttMovOut = OpenRecordset(strSQL)
            End If


            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' One row per header row of the pick, giving document number, series, date and pick row
    ''' number.
    ''' </summary>
    Public Overridable Function ComboEstremi(ByVal strDitta As String, ByVal lIdPick As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tp_mxnumdoc, tp_mxserie, tp_datdoc, tp_rigapick FROM testpic WHERE codditt = " & CStrSQL(strDitta) & " AND tp_idpick = " & lIdPick
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Groups the pick's movpic rows by article, phase, lot, serial, mp_commeca, size and unit, and
    ''' keeps groups whose total mp_quant exceeds total mp_quantriscr. For rows 10/10 and 5/3 the
    ''' group returns 15 and 13; groups that are equal or over are excluded.
    ''' </summary>
    Public Overridable Function TrovaDifferenzeQta(ByVal strDitta As String, ByVal lIdPIck As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' The inner join to artico also omits movpic rows whose article has no artico record.
            strSQL = "SELECT mp_codart AS xx_dcodart, ar_descr AS xx_ddesart, mp_fase AS xx_dfase, mp_codalflot AS xx_dlotto, mp_matric AS xx_dmatric,  " & _
                     "      mp_commeca AS xx_dcommeca, SUM(mp_quant) AS xx_dquant, SUM(mp_quantriscr) AS xx_dquantriscr, mp_tctaglia AS xx_dtctaglia,  " & _
                     "      mp_ump AS xx_dump  FROM movpic  INNER JOIN artico ON artico.codditt = movpic.codditt AND ar_codart = mp_codart " & _
                     " WHERE movpic.codditt = " & CStrSQL(strDitta) & "   AND mp_idpick = " & lIdPIck & _
                     " GROUP BY mp_codart, ar_descr, mp_fase, mp_codalflot, mp_matric, mp_commeca, mp_tctaglia, mp_ump  HAVING SUM(mp_quant) > SUM(mp_quantriscr) "
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' dtrCurr must carry the mp_mx* key columns of a movpic row, as LeggiTuttoMovPic returns, to
    ''' locate its movprb line.
    ''' </summary>
    Public Overridable Function DatiAggiuntivi(ByVal strDitta As String, ByVal dtrCurr As DataRow, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' LEFT JOIN keeps the movprb line even without an order row, in which case mo_ultagg
            ' is NULL.
            strSQL = "SELECT movprb.*, mo_ultagg FROM movprb " & _
                     " LEFT JOIN movord ON movprb.codditt = movord.codditt " & _
                     " AND mm_ortipo = mo_tipork AND mm_oranno = mo_anno AND mm_orserie = mo_serie " & _
                     " AND mm_ornum = mo_numord AND mm_orriga = mo_riga " & _
                     " WHERE mm_anno = " & NTSCInt(dtrCurr.Item("mp_mxanno")) & " AND mm_serie = " & CStrSQL(dtrCurr.Item("mp_mxserie")) & _
                     " AND mm_tipork = " & CStrSQL(dtrCurr.Item("mp_mxtipork")) & " AND mm_numdoc = " & NTSCInt(dtrCurr.Item("mp_mxnumdoc")) & " AND mm_riga = " & _
                     NTSCInt(dtrCurr.Item("mp_mxriga")) & " AND movprb.codditt = " & CStrSQL(strDitta)
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Residual order quantity, mo_quant - mo_quapre - mo_quaeva, rounded in SQL to oApp.NDecQta
    ''' decimals. For 10 - 2 - 3.5 with three decimals it gives 4.5. The keys come from the ec_or*
    ''' columns of dtrRow, and a missing order line yields an empty table.
    ''' </summary>
    Public Overridable Function QuantOrdine(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT ROUND(mo_quant - mo_quapre - mo_quaeva, " & Me.oApp.NDecQta & ") AS xx_quares FROM movord WHERE codditt = " & CStrSQL(strDitta) & " AND mo_anno = " & NTSCInt(dtrRow.Item("ec_oranno")) & " AND mo_serie = " & CStrSQL(dtrRow.Item("ec_orserie")) & _
              " AND mo_numord = " & NTSCInt(dtrRow.Item("ec_ornum")) & " AND mo_tipork = " & CStrSQL(dtrRow.Item("ec_ortipo")) & " AND mo_riga = " & NTSCInt(dtrRow.Item("ec_orriga"))
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' All movpic rows of the pick, ordered by pick row and then by row, so rows of the same pick
    ''' row are adjacent.
    ''' </summary>
    Public Overridable Function LeggiTuttoMovPic(ByVal strDitta As String, ByVal lIdPick As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT movpic.* FROM movpic WHERE codditt = " & CStrSQL(strDitta) & " AND mp_idpick = " & lIdPick & " ORDER BY mp_rigapick, mp_riga"
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' All header rows of the pick, ordered by pick row to line up with LeggiTuttoMovPic.
    ''' </summary>
    Public Overridable Function LeggiTuttoTestPic(ByVal strDitta As String, ByVal lIdPick As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT testpic.* FROM testpic WHERE codditt = " & CStrSQL(strDitta) & " AND tp_idpick = " & lIdPick & " ORDER BY tp_rigapick"
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, Me.oApp.InfoError))
        End Try
    End Function

#End Region

End Class
