' Reads warehouse, order and related tables of the company database for document processing, each
' method building one or more SQL strings by concatenation and running them through OpenRecordset
' against DBAZI. Every query filters on codditt = strDitta, and most also fix a document by its
' type, year, series and number (plus line where needed), passing text values through
' CLN__STD.CStrSQL first. Results come back as DataSet/DataTable outputs or as Boolean/Integer
' answers drawn from whether rows exist or from the first row. The balance and order queries
' repeat their quantity columns for the numbered fields 01 to 24. Errors go to GestErr, and the
' method then returns False, Nothing or 0; only CheckInAvlavp touches transaction state, rolling
' back and closing the caller's connection on failure.
Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU


    '----------------------------------------------------------------------------------------------------
    Public Overridable Function CreaSaldiCtoVisione(ByVal strDitta As String, _
                                                    ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, _
                                                    ByVal nMagaz As Integer, ByVal lConto As Integer, ByVal lCoddest As Integer, ByVal strCodart As String, ByVal nFase As Integer, _
                                                    ByRef dsOut As DataSet, _
                                                    ByVal dttModelli As DataTable, ByVal bVis_Cto_Vis_Tutte_Destin As Boolean) As Boolean

        Dim strSQL As String = ""
        ' Only whether this result is blank matters here: a non-blank result adds the
        ' testmag/modellidoc joins and the two model columns, but the text itself is never placed
        ' in the query.
        Dim strWhereLike As String = Me.ComponiInModelloDaDatatable(dttModelli, True)
        Dim strFldTmRes As String = ""
        Dim strJoinTestMag As String = ""
        Dim strGroupBy As String = ""

        Try
            ' Each movmag row is linked to its header in testmag, and the header to modellidoc, so
            ' the model code and description can be returned per group with MIN; LEFT joins keep
            ' movements that have no header or model.
            If strWhereLike.Trim <> "" Then
                strJoinTestMag = " LEFT JOIN testmag ON testmag.codditt = movmag.codditt AND testmag.tm_tipork = movmag.mm_tipork AND testmag.tm_anno = movmag.mm_anno AND testmag.tm_serie = movmag.mm_serie AND testmag.tm_numdoc = movmag.mm_numdoc " & _
                                 " LEFT JOIN modellidoc ON modellidoc.codditt = testmag.codditt AND modellidoc.md_codice = testmag.tm_modellidoc"
                strFldTmRes = ", MIN(tm_modellidoc) AS tm_modellidoc, MIN(md_descr) AS xx_modellidoc"
            End If
            ' Appended after the model joins so it lands at the end of the FROM clause; it feeds
            ' the xx_coddest address text built below and is only needed when the destination
            ' filter is dropped.
            If bVis_Cto_Vis_Tutte_Destin Then
                strJoinTestMag &= " LEFT JOIN destdiv ON busvw_movcvis.codditt = destdiv.codditt AND busvw_movcvis.km_conto = destdiv.dd_conto AND busvw_movcvis.tm_coddest = destdiv.dd_coddest"
            End If

            ' Residual is the signed sum of quantity times km_carscar, while the original quantity
            ' counts only rows with km_carscar = 1. Example: a row with km_carscar = 1 and
            ' quantity 10 plus a row with km_carscar = -1 and quantity 4 give mm_qtares 6 and
            ' mm_qtaorig 10. mm_quadaeva starts at 0.0 for the caller to fill; columns outside the
            ' GROUP BY are wrapped in MIN or MAX.
            strSQL = "SELECT 'N' as xx_selez, km_codart as mm_codart, km_fase AS mm_fase, MIN(busvw_movcvis.mm_descr) AS mm_descr, MIN(af_descr) AS mm_desfase, MIN(ar_unmis) AS mm_ump, " & _
                        "sum(busvw_movcvis.mm_quant * km_carscar) as mm_qtares, " & _
                        "sum(CASE WHEN km_carscar = 1 THEN busvw_movcvis.mm_quant ELSE 0 END) as mm_qtaorig, " & _
                        "0.0 as mm_quadaeva, " & _
                        " MAX(alo_lottox) AS mm_lotto, MIN(km_commeca) AS mm_commeca, MIN(km_subcommeca) AS mm_subcommeca, MIN(busvw_movcvis.mm_commeca2) AS mm_commeca2, MIN(busvw_movcvis.mm_subcommeca2) AS mm_subcommeca2, ar_codtagl AS xx_codtagl, busvw_movcvis.mm_cvtipo, busvw_movcvis.mm_cvanno, busvw_movcvis.mm_cvserie, busvw_movcvis.mm_cvnum, busvw_movcvis.mm_cvriga, MIN(busvw_movcvis.mm_desint) AS mm_desint, MIN(busvw_movcvis.mm_note) AS mm_note, movmag.mm_flkit, movmag.mm_ktriga, MIN(ar_gestmatr) AS xx_gestmatr, MIN(movmag.mm_codappa) AS mm_codappa,"
            ' Repeats the residual, original and to-process columns for each numbered quantity
            ' field; I.ToString("00") yields "01" to "24", so mm_quant07 becomes mm_qtares_07.
            ' Each fragment ends with a comma because the select list continues below.
            For I As Integer = 1 To 24
                strSQL &= "sum(busvw_movcvis.mm_quant" & I.ToString("00") & " * km_carscar) as mm_qtares_" & I.ToString("00") & ", " & _
                          "sum(CASE WHEN km_carscar = 1 THEN busvw_movcvis.mm_quant" & I.ToString("00") & " ELSE 0 END) as mm_qtaorig_" & I.ToString("00") & ", " & _
                          "0.0 as mm_quadaeva_" & I.ToString("00") & ", "
            Next I
            ' Warehouse and account are emitted as constant columns since the WHERE clause fixes
            ' them to these values. xx_coddest is the trimmed join of name, address and locality
            ' with NULLs turned into empty text when all destinations are shown, otherwise the
            ' literal 0. artico is the only INNER join, so movements without an article record
            ' drop out.
            strSQL &= nMagaz.ToString & " AS km_magaz" & ", " & lConto.ToString() & " AS tm_conto" & ", " & "MIN(busvw_movcvis.tm_coddest) AS tm_coddest, " & IIf(bVis_Cto_Vis_Tutte_Destin, "LTRIM(RTRIM(MIN(CASE WHEN dd_nomdest IS NULL THEN '' ELSE dd_nomdest END + ' ' +
                             CASE WHEN dd_inddest IS NULL THEN '' ELSE dd_inddest END + ' ' +
                             CASE WHEN dd_locdest IS NULL THEN '' ELSE dd_locdest END)))", "0").ToString() & " AS xx_coddest" & strFldTmRes & " FROM busvw_movcvis LEFT JOIN tabcaum ON busvw_movcvis.km_causale = tabcaum.tb_codcaum INNER JOIN artico ON busvw_movcvis.codditt = artico.codditt AND busvw_movcvis.km_codart = artico.ar_codart LEFT JOIN artfasi ON busvw_movcvis.codditt = artfasi.codditt AND busvw_movcvis.km_codart = artfasi.af_codart AND busvw_movcvis.km_fase = artfasi.af_fase LEFT JOIN analotti ON busvw_movcvis.codditt = analotti.codditt AND busvw_movcvis.km_codart = analotti.alo_codart AND busvw_movcvis.mm_lotto = analotti.alo_lotto LEFT JOIN movmag ON busvw_movcvis.codditt = movmag.codditt AND busvw_movcvis.km_tipork = movmag.mm_tipork AND busvw_movcvis.km_anno = movmag.mm_anno AND busvw_movcvis.km_serie = movmag.mm_serie AND busvw_movcvis.km_numdoc = movmag.mm_numdoc AND busvw_movcvis.km_riga = movmag.mm_riga" & strJoinTestMag & " WHERE busvw_movcvis.codditt = " & CLN__STD.CStrSQL(strDitta)

            ' The destination filter applies only when all destinations are not requested;
            ' otherwise rows for every destination of the account are summed and grouped together.
            ' Article codes 'D' and 'M' are always excluded.
            strSQL &= " AND km_conto = " & lConto & _
                        IIf(bVis_Cto_Vis_Tutte_Destin = False, " AND busvw_movcvis.tm_coddest = " & lCoddest.ToString(), "").ToString & _
                        " AND km_magaz = " & nMagaz & _
                        " AND km_codart <> 'D' AND km_codart <> 'M'"

            ' An empty strCodart returns every article; a given code fixes both article and phase,
            ' so nFase matters only in that case.
            If strCodart <> "" Then
                strSQL &= " AND km_codart = " & CLN__STD.CStrSQL(strCodart) & _
                          " AND km_fase = " & nFase
            End If

            ' Movements of the document named by the parameters are left out of the balance, and
            ' kit rows flagged 'B' or 'T' are skipped while NULL flags are kept. Groups follow
            ' article, phase, size code, the source-line key mm_cv* and the kit columns; HAVING
            ' drops any group whose residual is zero or negative.
            strSQL &= " AND NOT(km_tipork = " & CLN__STD.CStrSQL(strTipork) & " AND km_anno = " & nAnno & " AND km_serie = " & CLN__STD.CStrSQL(strSerie) & " AND km_numdoc = " & lNumdoc & ") AND (mm_flkit IS NULL OR mm_flkit NOT IN ('B', 'T')) GROUP BY km_codart, km_fase, ar_codtagl, busvw_movcvis.mm_cvtipo, busvw_movcvis.mm_cvanno, busvw_movcvis.mm_cvserie, busvw_movcvis.mm_cvnum, busvw_movcvis.mm_cvriga, movmag.mm_flkit, movmag.mm_ktriga " & strGroupBy & " HAVING SUM(busvw_movcvis.mm_quant * km_carscar) > 0"

            ' The rows land in a table named "SALDI" inside dsOut; on error dsOut is left as
            ' passed and False is returned.
            dsOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "SALDI", Nothing, Nothing)
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    Public Overridable Function TrovaFigliKit(ByVal strDitta As String, _
                                              ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lRiga As Integer) As DataTable
        ' Returns the movmag rows of one document whose mm_ktriga equals lRiga, each with its
        ' quantities copied into the to-process columns.
        Dim dtt As DataTable
        Dim strSQL As String = ""

        Try
            ' mm_quadaeva and the numbered mm_quadaeva_01..24 start equal to the full quantities,
            ' so a caller sees the whole quantity as still to process.
            strSQL = "SELECT movmag.*, movmag.mm_quant AS mm_quadaeva "
            For I As Integer = 1 To 24
                strSQL &= ", mm_quant" & I.ToString("00") & " as mm_quadaeva_" & I.ToString("00") & " "
            Next I

            strSQL &= " FROM movmag " & _
                        " LEFT JOIN movmagtc ON movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork " & _
                        " AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie " & _
                        " AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga " & _
                        " WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        "   AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                        "   AND movmag.mm_anno = " & lAnno & _
                        "   AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                        "   AND movmag.mm_numdoc = " & lNum & _
                        "   AND movmag.mm_ktriga = " & lRiga

            ' On failure GestErr is called and Nothing is returned, so callers must test for
            ' Nothing before reading rows.
            dtt = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return dtt
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        Return Nothing
    End Function

    '--------------------------------------------------------------------------------
    Public Overridable Function GetRigaOrdineDaEvadereLikeHLMO(ByVal strDitta As String, _
                                                               ByVal strRipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, _
                                                               ByRef dttOut As DataTable) As Boolean
        ' Loads one order line from movord with its header, customer, article and lookup
        ' descriptions into dttOut, with the still-open quantities computed in SQL.
        Dim strSQL As String = ""
        Dim strWhere As String = ""
        Dim strCampiQuadaeva As String

        Try
            ' The line key comes entirely from the parameters; the company filter is added
            ' separately on testord below.
            strWhere = "movord.mo_tipork = " & CLN__STD.CStrSQL(strRipork) & _
                       " AND movord.mo_anno = " & nAnno & _
                       " AND movord.mo_serie = " & CLN__STD.CStrSQL(strSerie) & _
                       " AND movord.mo_numord = " & lNumord & _
                       " AND movord.mo_riga = " & lRiga
            ' xx_quadaeva and xx_qtares are both mo_quant minus mo_quaeva without a floor, so an
            ' over-processed line gives a negative value here (8 ordered, 10 processed gives -2).
            strSQL = "SELECT movord.*, td_conto as xx_conto, td_datord as xx_datord, td_annpar as xx_annpar, " & _
                     "       td_alfpar as xx_alfpar, td_numpar as xx_numpar, td_riferim as xx_riferim, td_codagen as xx_agente, " & _
                     "       ar_codappr as xx_codappr, an_descr1 as xx_desconto, tb_descage as xx_desagente, tb_desappr as xx_desappr, " & _
                     "       tb_desmaga as xx_magaz, co_descr1 as xx_commeca, " & _
                     "       mo_prezzo as xx_prezzonetto, '' as xx_articopadre, '' as xx_desarticopadre, " & _
                     "       (mo_quant - mo_quaeva) as xx_quadaeva, " & _
                     "       (mo_quant - mo_quaeva) as xx_qtares, " & _
                     "       tb_desmaga as xx_desmaga, " & _
                     "       'C' as xx_flevasdaeva, 'S' as xx_seleziona, ar_codtagl as xx_codtagl, td_tipobf AS xx_tipobf "

            ' Numbered remainders are floored at zero: mo_quant03 = 5 and mo_quaeva03 = 7 give
            ' xx_quadaeva03 = 0 instead of -2.
            For I As Integer = 1 To 24
                strCampiQuadaeva = I.ToString("00")
                strSQL &= ", (CASE WHEN mo_quant" & strCampiQuadaeva & " - mo_quaeva" & strCampiQuadaeva & " < 0 THEN 0 ELSE mo_quant" & strCampiQuadaeva & " - mo_quaeva" & strCampiQuadaeva & " END) as xx_quadaeva" & strCampiQuadaeva
            Next I

            ' testord, anagra and artico are INNER joins, so a line lacking any of them yields an
            ' empty table while the method still returns True; the other lookups are LEFT joins
            ' and only leave descriptions NULL.
            strSQL &= " FROM movord " & _
                      "  INNER JOIN testord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork " & _
                      "                    AND testord.td_anno = movord.mo_anno AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord" & _
                      "  INNER JOIN anagra ON testord.codditt = anagra.codditt AND testord.td_conto = anagra.an_conto" & _
                      "  INNER JOIN artico ON artico.codditt = movord.codditt AND artico.ar_codart = movord.mo_codart " & _
                      "  LEFT JOIN commess ON movord.codditt = commess.codditt AND movord.mo_commeca = commess.co_comme " & _
                      "  LEFT JOIN tabappr ON artico.codditt = tabappr.codditt AND artico.ar_codappr = tabappr.tb_codappr " & _
                      "  LEFT JOIN tabcage ON testord.codditt = tabcage.codditt AND testord.td_codagen = tabcage.tb_codcage " & _
                      "  LEFT JOIN tabmaga ON movord.codditt = tabmaga.codditt AND movord.mo_magaz = tabmaga.tb_codmaga " & _
                      "  LEFT JOIN movordtc ON movordtc.codditt = movord.codditt AND movordtc.mo_tipork = movord.mo_tipork AND movordtc.mo_anno = movord.mo_anno" & _
                      "                      AND movordtc.mo_serie = movord.mo_serie AND movordtc.mo_numord" & vbTab & "= movord.mo_numord AND movordtc.mo_riga = movord.mo_riga" & _
                      "  WHERE " & strWhere & _
                      "   AND testord.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                      " ORDER BY movord.mo_datcons, movord.mo_codart, movord.mo_fase, movord.mo_tipork, movord.mo_anno, movord.mo_serie, movord.mo_numord"

            ' On error the function ends without an explicit Return and yields False, the Boolean
            ' default.
            dttOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    '----------------------------------------------------------------------------------------------------
    Public Overridable Function EsisteCollaudo(ByVal strDitta As String, _
                                               ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dttCollMerc As New DataTable

        Try
            ' TOP 1 is enough because only the presence of a keycoll row for the document line is
            ' tested.
            strSQL = "SELECT TOP 1 cm_annocoll FROM keycoll " & _
                     "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND cm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                     " AND cm_anno = " & nAnno & _
                     " AND cm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                     " AND cm_numdoc = " & lNumdoc & _
                     " AND cm_riga = " & lRiga
            ' An empty result means no row exists for that line and gives False; any row gives
            ' True.
            dttCollMerc = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttCollMerc.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        Finally
            ' Runs after the return value is fixed, including on error, releasing the table in
            ' every path.
            dttCollMerc.Clear()
            dttCollMerc.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Tells whether avlavp holds rows for a document or for one of its lines, optionally running
    ''' on the caller's connection.
    ''' </summary>
    Public Overridable Function CheckInAvlavp(ByVal strDitta As String, _
                                              ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lRiga As Integer, ByVal lRigaa As Integer, _
                                              ByVal dbConn As System.Data.Common.DbConnection) _
                                              As Boolean
        Dim strSQL As String = ""
        Dim dtt As DataTable
        Try
            strSQL = "SELECT * FROM avlavp " & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND lce_tipork = " & CLN__STD.CStrSQL(strTipo) & _
                     " AND lce_anno = " & lAnno & _
                     " AND lce_serie = " & CLN__STD.CStrSQL(strSerie) & _
                     " AND lce_numdoc = " & lNum
            ' lRiga = 0 checks the whole document; any other value narrows to that line and to
            ' lRigaa together.
            If lRiga <> 0 Then
                strSQL = strSQL & " AND lce_riga = " & lRiga & " AND lce_rigaa = " & lRigaa
            End If
            ' dbConn is passed through so the query can run on the caller's open connection and
            ' transaction.
            dtt = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

            If dtt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' On failure with a caller connection, any open transaction is rolled back and the
            ' connection closed before the error is reported, so the caller's transaction does not
            ' survive; the method then returns False by default.
            If Not dbConn Is Nothing Then
                If Me.IsInTrans Then
                    Me.AnnullaTrans()
                End If
                dbConn.Close()
            End If
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the relevant order line exists and its mo_statusopmes is non-blank
    ''' after trimming.
    ''' </summary>
    Public Overridable Function CheckCarDaMES(ByVal strDitta As String, ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lRiga As Integer) As Boolean
        Dim strSQL As String = String.Empty
        Dim dtt As New DataTable
        Try
            Select Case strTipo
                ' For "H" the status is read from the order line itself.
                Case "H"
                    strSQL = "SELECT mo_statusopmes FROM movord " & _
                                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                        " AND mo_tipork = " & CLN__STD.CStrSQL(strTipo) & _
                                        " AND mo_anno = " & lAnno & _
                                        " AND mo_serie = " & CLN__STD.CStrSQL(strSerie) & _
                                        " AND mo_numord = " & lNum & _
                                        " AND mo_riga = " & lRiga
                Case "Y"
                    ' For "Y" the line is self-joined to its origin line through the mo_*or
                    ' columns and the origin's status is read; no origin match yields no row.
                    strSQL = "SELECT movord1.mo_statusopmes FROM movord " & _
                                    " JOIN movord as movord1
                     ON movord1.codditt = movord.codditt
                     AND movord1.mo_tipork = movord.mo_tiporkor
                     AND movord1.mo_anno = movord.mo_annoor
                     AND movord1.mo_serie = movord.mo_serieor
                     AND movord1.mo_numord = movord.mo_numordor
                     AND movord1.mo_riga = movord.mo_rigaor" & _
                                    " WHERE movord.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                    " AND movord.mo_tipork = " & CLN__STD.CStrSQL(strTipo) & _
                                    " AND movord.mo_anno = " & lAnno & _
                                    " AND movord.mo_serie = " & CLN__STD.CStrSQL(strSerie) & _
                                    " AND movord.mo_numord = " & lNum & _
                                    " AND movord.mo_riga = " & lRiga
                ' Any other type returns False without querying.
                Case Else
                    Return False
            End Select

            dtt = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' A found row with a blank status falls through the If and ends the function with the
            ' Boolean default False, as does an error.
            If dtt.Rows.Count > 0 Then
                If Not CLN__STD.NTSCStr(dtt.Rows(0).Item("mo_statusopmes")).Trim = "" Then
                    Return True
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    Public Overridable Function IsVersatoSaldoTramiteAvex(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal nNumdoc As Integer, ByVal nRiga As Integer) As Boolean
        Dim strSQL As String = ""

        Try
            ' The VB multi-line literal is filled by String.Format; the text values pass through
            ' CStrSQL, numbers are inserted directly.
            strSQL = String.Format("SELECT lce_progr
                 FROM avlavp
                 WHERE codditt = {0}
                 AND lce_tipork = {1}
                 AND lce_anno = {2}
                 AND lce_serie = {3}
                 AND lce_numdoc = {4}
                 AND lce_riga = {5}
                 AND lce_stato = 'V'
                 AND lce_flevas = 'S'", CLN__STD.CStrSQL(strDitta), CLN__STD.CStrSQL(strTipork), nAnno, CLN__STD.CStrSQL(strSerie), nNumdoc, nRiga)

            Dim dttSaldoTrasf As DataTable = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' True as soon as any avlavp row for the line has lce_stato 'V' and lce_flevas 'S';
            ' none, or an error, gives False.
            If dttSaldoTrasf.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Recupera le righe dei materiali con giacenza negativa di un determinato documento
    ''' </summary>
    Public Overridable Function GetMovmagPerAutoCarprod(ByVal strDitta As String, _
                                                        ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal bTestEsist As Boolean,
                                                        ByRef dttMMOut As DataTable, ByRef dttMatrOut As DataTable, ByRef dttTCOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' Selects the document's movmag lines whose article has a non-empty ar_coddb and
            ' ar_makebuy other than 'B', joined to artpro on article, warehouse and phase; lines
            ' without an artpro row are excluded.
            strSQL = "SELECT movmag.* " & _
                        "FROM movmag INNER JOIN artico ON movmag.codditt = artico.codditt " & _
                        "AND movmag.mm_codart = artico.ar_codart " & _
                        "INNER JOIN artpro ON movmag.codditt = artpro.codditt " & _
                        "AND movmag.mm_codart = artpro.ap_codart " & _
                        " AND movmag.mm_magaz = artpro.ap_magaz " & _
                        "AND movmag.mm_fase = artpro.ap_fase " & _
                        " WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND mm_tipork = " & CLN__STD.CStrSQL(strTipoDoc) & _
                        " AND mm_anno = " & nAnno & _
                        " AND mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                        " AND mm_numdoc = " & lNumdoc.ToString & _
                        " AND ar_coddb <> ''" & _
                        " AND ar_makebuy <> 'B'"

            ' With bTestEsist only lines whose artpro ap_esist is below zero are kept; the same
            ' clause is repeated in the two queries below so all three outputs describe the same
            ' lines.
            If bTestEsist Then strSQL &= " AND ap_esist < 0"

            dttMMOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' When no line qualifies the method returns True at once, leaving dttMatrOut and
            ' dttTCOut as the caller passed them.
            If dttMMOut.Rows.Count = 0 Then
                Return True
            End If

            ' Same joins and filters as the first query, with movmatr joined on the full line key,
            ' so only rows attached to the selected lines are returned.
            strSQL = "SELECT movmatr.* " & _
                        "FROM movmag INNER JOIN artico ON movmag.codditt = artico.codditt " & _
                        "AND movmag.mm_codart = artico.ar_codart " & _
                        "INNER JOIN artpro ON movmag.codditt = artpro.codditt " & _
                        "AND movmag.mm_codart = artpro.ap_codart " & _
                        " AND movmag.mm_magaz = artpro.ap_magaz " & _
                        "AND movmag.mm_fase = artpro.ap_fase " & _
                        " INNER JOIN movmatr ON movmag.codditt = movmatr.codditt " & _
                        "AND movmag.mm_tipork = movmatr.mma_tipork " & _
                        " AND movmag.mm_anno = movmatr.mma_anno " & _
                        "AND movmag.mm_serie = movmatr.mma_serie " & _
                        " AND movmag.mm_numdoc = movmatr.mma_numdoc " & _
                        "AND movmag.mm_riga = movmatr.mma_riga " & _
                        " WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND mm_tipork = " & CLN__STD.CStrSQL(strTipoDoc) & _
                        " AND mm_anno = " & nAnno & _
                        " AND mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                        " AND mm_numdoc = " & lNumdoc.ToString & _
                        " AND ar_coddb <> ''" & _
                        " AND ar_makebuy <> 'B'"

            If bTestEsist Then strSQL &= " AND ap_esist < 0"

            dttMatrOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Again the same selection, returning the movmagtc rows of the selected lines; any
            ' change to the filters must be made in all three queries.
            strSQL = "SELECT movmagtc.* " & _
                        " FROM movmag  " & _
                        " INNER JOIN artico ON movmag.codditt = artico.codditt AND movmag.mm_codart = artico.ar_codart " & _
                        " INNER JOIN artpro ON movmag.codditt = artpro.codditt AND movmag.mm_codart = artpro.ap_codart " & _
                        "                   AND movmag.mm_magaz = artpro.ap_magaz AND movmag.mm_fase = artpro.ap_fase  " & _
                        " INNER JOIN movmagtc ON movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork " & _
                        "                   AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie " & _
                        "                   AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga " & _
                        " WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        "   AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipoDoc) & _
                        "   AND movmag.mm_anno = " & nAnno & _
                        "   AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                        "   AND movmag.mm_numdoc = " & lNumdoc.ToString & _
                        "   AND ar_coddb <> ''" & _
                        "   AND ar_makebuy <> 'B'"

            If bTestEsist Then strSQL &= " AND ap_esist < 0"

            dttTCOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' On error the function returns False by default, and outputs filled by earlier
            ' queries keep their values.
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    '----------------------------------------------------------------------------------------------------
    Public Overridable Function GetTipoBfProdInterna(ByVal strDitta As String) As Integer
        Dim strSQL As String = ""
        Dim dtt As New DataTable
        ' Set before the Try so that an error or an empty result both leave 0.
        GetTipoBfProdInterna = 0
        Try
            ' Among types whose tb_tmagazz warehouse has tb_flclavo equal to a single space and
            ' whose tb_tmagimp is non-zero, ORDER BY ascending makes the first row the lowest
            ' code.
            strSQL = "SELECT tb_codtpbf FROM tabtpbf " & _
                      "INNER JOIN tabmaga ON " & _
                      " tabtpbf.codditt = tabmaga.codditt AND" & _
                      " tabtpbf.tb_tmagazz = tabmaga.tb_codmaga " & _
                      "WHERE tabtpbf.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                      " AND tabmaga.tb_flclavo = ' ' " & _
                      " AND tabtpbf.tb_tmagimp <> 0 " & _
                      "ORDER BY tb_codtpbf ASC"
            dtt = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dtt.Rows.Count > 0 Then
                GetTipoBfProdInterna = CLN__STD.NTSCInt(dtt.Rows(0).Item("tb_codtpbf"))
            Else
                GetTipoBfProdInterna = 0
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' Runs on every path, emptying the table without disposing it.
            dtt.Clear()
        End Try
    End Function
    '----------------------------------------------------------------------------------------------------
    Public Overridable Function VerificaMovimentoGiftCard(ByVal strDitta As String, _
                                                          ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            ' Only row presence is tested, so codditt is the one column read.
            strSQL = "SELECT codditt FROM movgift " & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND mg_tipork = " & CLN__STD.CStrSQL(strTipo) & _
                     " AND mg_anno = " & CLN__STD.NTSCInt(lAnno) & _
                     " AND mg_serie = " & CLN__STD.CStrSQL(strSerie) & _
                     " AND mg_numdoc = " & lNum
            Dim dtt As DataTable = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' The result is inverted: True means the document has no movgift rows, False means at
            ' least one exists; an error also gives False by default.
            If dtt.Rows.Count = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    '----------------------------------------------------------------------------------------------------
    Public Overridable Function VerificaMovimentoPunti(ByVal strDitta As String, _
                                                       ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            ' Same pattern as the gift card check, applied to movpunti.
            strSQL = "SELECT codditt FROM movpunti " & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND mp_tipork = " & CLN__STD.CStrSQL(strTipo) & _
                     " AND mp_anno = " & CLN__STD.NTSCInt(lAnno) & _
                     " AND mp_serie = " & CLN__STD.CStrSQL(strSerie) & _
                     " AND mp_numdoc = " & lNum
            Dim dtt As DataTable = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' True when the document has no movpunti rows; any row, or an error, gives False.
            If dtt.Rows.Count = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

End Class
