' Reads and maintains data for payees of withholding-tax records: it fetches a payee's registry
' data from one of three tables, totals a year's compensation movements per account and cause, and
' browses and deletes rows of curighe grouped by run id (cu_idelab). Each method builds one SQL
' string, passes it to OpenRecordset or Execute, and hands the result back through a ByRef
' argument or its return value. Runs are listed by SelezionaDati, the payees of a run by
' PercGetDataApri, and one payee's detail rows by RighGetDataApri using the keys of a
' PercGetDataApri row. PercCancellaRiga and RighCancellaRiga delete at those same two levels. No
' member keeps state between calls; each builds its SQL only from its arguments.
Partial Public Class CLDPEM770
    Inherits CLD__BASE

    ''' <summary>
    ''' dtrT must hold pe_7codanag, and pe_7conto is also read when pe_7codanag is zero. All three
    ''' queries alias their columns to the same names (Codfis, Pariva, Datini, ... Desstanasc), so
    ''' the caller reads dttOut the same way whatever nOrigine says. strDitta is used only in the
    ''' current-registry query; the historical and former-agent queries filter on as_codanag or
    ''' ag_codanag alone.
    ''' </summary>
    Public Overridable Function SelezionaAnagrafiche(ByVal strDitta As String, _
                                                     ByVal nAnno As Integer, ByVal dtrT As DataRow, _
                                                     ByRef nOrigine As Integer, ByRef dttOut As DataTable) As Boolean
        ' strSQL starts as an empty string so the Catch block can always pass it to GestError,
        ' even when the failure happens before any query text is built.
        Dim strSQL As String = ""

        '-------------------------------------------------------------------------------
        ' Operazioni preliminari
        Dim dtTemp As New DataTable

        Try   ' --- rileva operazioni preliminari...
            ' A non-zero pe_7codanag selects the historical registry, then the former-agent
            ' registry. Zero selects the current registry by pe_7conto. nOrigine reports the
            ' source: 2 historical, 1 former agent, 0 current.
            If CLN__STD.NTSCInt(dtrT("pe_7codanag")) Then
                '' Imposta l'origine dell'Anagrafica

                'Anagrafica Storica con CodAnag
                strSQL = "SELECT as_codfis AS Codfis," & _
                        " as_pariva AS Pariva," & _
                        " (as_datini) AS Datini," & _
                        " (as_datfin) AS Datfin," & _
                        " (as_tpsogiva) AS Tpsogiva," & _
                        " (as_cognome) AS Cognome," & _
                        " (as_nome) AS Nome," & _
                        " (as_sesso) AS Sesso," & _
                        " (as_datnasc) AS Datnasc," & _
                        " (as_codcomn) AS Codcomn," & _
                        " (as_pronasc) AS Pronasc," & _
                        " (as_codfisest) AS Codfisest," & _
                        " (as_citta) AS Citta," & _
                        " (as_indir) AS Indir," & _
                        " (as_stato) AS Stato," & _
                        " (as_prov) AS Prov," & _
                        " (as_codcomu) AS Codcomu," & _
                        " (as_citnasc) AS Citnasc," & _
                        " (as_descr1) AS Descr1," & _
                        " (as_soggresi) AS Soggresi," & _
                        " (tb_desstat) AS Desstanasc" & _
                      " FROM anasto" & _
                 " LEFT JOIN tabstat ON anasto.as_stanasc = tabstat.tb_codstat" & _
                     " WHERE as_codanag = " & CLN__STD.NTSCInt(dtrT("pe_7codanag")) & _
                       " AND (YEAR(as_datini) = " & nAnno & " OR YEAR(as_datfin) = " & nAnno & ")"

                ' A period matches when its start year or its end year equals nAnno. A period that
                ' starts the year before nAnno and ends the year after nAnno matches neither test
                ' and is not returned. Several matching periods give several rows.
                dttOut = OpenRecordset(strSQL)

                ' When no historical period matches, the former-agent registry is tried even if it
                ' also returns no rows. dttOut can therefore come back empty while the function
                ' still returns True.
                If dttOut.Rows.Count = 0 Then
                    ' nOrigine is set to 1 before the former-agent query runs, so it stays 1 even
                    ' when that query also finds nothing.
                    nOrigine = 1

                    ' The empty historical result is released before dttOut is replaced by the new
                    ' query.
                    dttOut.Clear()
                    dttOut.Dispose()

                    'Ex-Agenti con CodAnag
                    strSQL = "SELECT ag_codfis AS Codfis," & _
                            " ag_pariva AS Pariva," & _
                            " '' AS Datini," & _
                            " '' AS Datfin," & _
                            " (ag_tpsogiva) AS Tpsogiva," & _
                            " (ag_cognome) AS Cognome," & _
                            " (ag_nome) AS Nome," & _
                            " (ag_sesso) AS Sesso," & _
                            " (ag_datnasc) AS Datnasc," & _
                            " (ag_codcomn) AS Codcomn," & _
                            " (ag_pronasc) AS Pronasc," & _
                            " (ag_codfisest) AS Codfisest," & _
                            " (ag_citta) AS Citta," & _
                            " (ag_indir) AS Indir," & _
                            " (ag_stato) AS Stato," & _
                            " (ag_prov) AS Prov," & _
                            " (ag_codcomu) AS Codcomu," & _
                            " (ag_citnasc) AS Citnasc," & _
                            " (ag_descr1) AS Descr1," & _
                            " (ag_soggresi) AS Soggresi," & _
                            " (tb_desstat) AS Desstanasc" & _
                          " FROM anagen" & _
                     " LEFT JOIN tabstat ON anagen.ag_stanasc = tabstat.tb_codstat" & _
                         " WHERE ag_codanag = " & CLN__STD.NTSCInt(dtrT("pe_7codanag"))

                    ' The former-agent query has no year condition, so every anagen row with this
                    ' code is returned. Datini and Datfin come back as empty strings instead of
                    ' dates.
                    dttOut = OpenRecordset(strSQL)
                Else
                    ' The historical rows already in dttOut are kept as they are, one row for each
                    ' matching period.
                    nOrigine = 2
                End If
            Else
                'Anagrafica
                nOrigine = 0

                ' The current registry row is found by company and account (an_conto). Datini and
                ' Datfin are empty strings so the result has the same columns as the historical
                ' query.
                strSQL = "SELECT an_codfis AS Codfis," & _
                        " an_pariva AS Pariva, '' AS Datini, '' AS Datfin," & _
                        " an_tpsogiva AS Tpsogiva, an_cognome AS Cognome," & _
                        " an_nome AS Nome, an_sesso AS Sesso, an_datnasc AS Datnasc," & _
                        " an_codcomn AS Codcomn, an_pronasc AS Pronasc," & _
                        " an_codfisest AS Codfisest," & _
                        " an_citta AS Citta, an_indir AS Indir, an_stato AS Stato," & _
                        " an_prov AS Prov, an_codcomu AS Codcomu," & _
                        " an_citnasc AS Citnasc," & _
                        " an_descr1 AS Descr1," & _
                        " an_soggresi AS Soggresi," & _
                        " tb_desstat AS Desstanasc" & _
                      " FROM anagra" & _
                 " LEFT JOIN tabstat ON anagra.an_stanasc = tabstat.tb_codstat" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                       " AND an_conto = " & CLN__STD.NTSCInt(dtrT("pe_7conto"))

                dttOut = OpenRecordset(strSQL)
            End If

            ' True is returned whatever the row count, so the caller has to check
            ' dttOut.Rows.Count to see if any registry data was found.
            Return True

        Catch Err As Exception
            ' Every failure is rethrown as NTSException carrying the SQL text, so callers never
            ' see a False return for errors.
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            dtTemp.Clear()
            dtTemp.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Lists saved processing runs for the company, one row per cu_idelab. MIN gives a single
    ''' description and date for each run.
    ''' </summary>
    Public Overridable Function SelezionaDati(ByVal strDitta As String, _
                                              ByVal strDescriz As String, _
                                              ByVal bAnno As Boolean, ByVal nAnno As Integer, _
                                              ByRef ds As DataSet) As Boolean
        ' The year filter is added only when bAnno is True and nAnno is non-zero. With bAnno True
        ' and nAnno 0, runs of every year are listed.
        Dim strSQL As String = ""

        ' The '*' to '%' replace runs inside the Try, so a Nothing strDescriz also ends up as an
        ' NTSException. For example, 'PAY*' becomes 'PAY%' for the LIKE test. A description that
        ' is blank or only spaces adds no filter.
        Try
            '-------------------------------------------------------------------------------
            ' Operazioni preliminari
            strDescriz = strDescriz.Replace("*"c, "%"c)

            '-------------------------------------------------------------------------------
            '-------------------------------------------------------------------------------
            
            strSQL = "SELECT cu_idelab, MIN(cu_descriz) AS cu_descriz, MIN(cu_dataelab) AS cu_dataelab" & _
                     " FROM curighe" & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    IIf(bAnno And nAnno <> 0, " AND cu_anno = " & nAnno, "").ToString & _
                    IIf(strDescriz.Trim() <> "", " AND cu_descriz LIKE " & CLN__STD.CStrSQL(strDescriz), "").ToString.ToString & _
                    " GROUP BY cu_idelab"

            ' The "CURIGHE" name passed to OpenRecordset is also used by PercGetDataApri and
            ' RighGetDataApri.
            ds = OpenRecordset(strSQL, , "CURIGHE", Nothing)
            Return True

        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Only movements whose rtp_tipomov is not 'N' are totalled. Causes are matched on code
    ''' together with year rtp_7annoc.
    ''' </summary>
    Public Overridable Function SelezionaPAGCOMP(ByVal strDitta As String, _
                                                 ByVal nAnno As Integer, _
                                                 ByVal bAgenti As Boolean, _
                                                 ByVal bProfess As Boolean, _
                                                 ByRef dttOut As DataTable) As Boolean
        ' bAgenti and bProfess choose the payee type filter. bAgenti alone or both flags give
        ' pe_7tipo = 2, bProfess alone gives pe_7tipo = 1, and neither flag adds no filter. The
        ' MIN(pe_7codanag) and MIN(pe_7conto) columns use the names SelezionaAnagrafiche reads
        ' from dtrT.
        Dim strSQL As String = ""

        ' Worked example for one movement with rtp_compens 1000, rtp_percomp 80, rtp_nonsogg 50
        ' and rtp_7noncon 20. Htotlordo is 1050 and Hnonsogg is 20. Haltrinonsogg is 1000*20/100 +
        ' 50 - 20 = 230. Himpon is 1050 - 230 - 20 = 800, which works out to
        ' rtp_compens*rtp_percomp/100. ROUND is applied only to the summed totals.
        Try
            '-------------------------------------------------------------------------------
            ' Operazioni preliminari

            '-------------------------------------------------------------------------------
            strSQL = "SELECT rt_conto, tb_causa," & _
                     " MIN(pe_7codanag) AS pe_7codanag," & _
                     " MIN(pe_7conto) AS pe_7conto," & _
                     " MIN(rtp_7annop) AS rtp_7annop," & _
                     " ROUND(SUM(rtp_compens + rtp_nonsogg), 2) AS Htotlordo," & _
                     " ROUND(SUM(rtp_7noncon), 2) AS Hnonsogg," & _
                     " ROUND(SUM((rtp_compens * (100 - rtp_percomp) / 100) + rtp_nonsogg - rtp_7noncon), 2) AS Haltrinonsogg," & _
                     " ROUND(SUM(rtp_compens + rtp_nonsogg) - " & _
                     "SUM((rtp_compens * (100 - rtp_percomp) / 100) + rtp_nonsogg - rtp_7noncon) - " & _
                     "SUM(rtp_7noncon), 2) AS Himpon," & _
                     " ROUND(SUM(rtp_impritenut), 2) AS Hritacc," & _
                     " ROUND(SUM(rtp_7ritsos), 2) AS Hritsosp," & _
                     " ROUND(SUM(rtp_7regtra), 2) AS Haddregimp," & _
                     " ROUND(SUM(rtp_7regtra), 2) AS Haddregimp," & _
                     " ROUND(SUM(rtp_7regsos), 2) AS Haddregsosp," & _
                     " ROUND(SUM(rtp_7impopr), 2) AS Himponprec," & _
                     " ROUND(SUM(rtp_7ritpre), 2) AS Hritprec," & _
                     " ROUND(SUM(rtp_prritendit), 2) AS Hprritenutdit," & _
                     " ROUND(SUM(rtp_prritenper), 2) AS Hprritenutper" & _
                     " FROM pagcomp" & _
               " INNER JOIN ritenut ON pagcomp.codditt = ritenut.codditt" & _
                      " AND pagcomp.rtp_progr = ritenut.rt_progr" & _
               " INNER JOIN d7percip ON ritenut.codditt = d7percip.codditt" & _
                      " AND ritenut.rt_conto = d7percip.pe_7codperc" & _
               " INNER JOIN tabcaus ON pagcomp.rtp_7cdcau = tabcaus.tb_codcaus" & _
                      " AND pagcomp.rtp_7annoc = tabcaus.tb_anno" & _
                    " WHERE pagcomp.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                      " AND pagcomp.rtp_7annoc = " & nAnno & _
                      " AND pagcomp.rtp_tipomov <> 'N'" & _
                      IIf(bAgenti Or bProfess, " AND d7percip.pe_7tipo = " & CLN__STD.NTSCInt(IIf(bAgenti, 2, 1)), "").ToString & _
                   " GROUP BY rt_conto, tb_causa" & _
                   " ORDER BY rt_conto, tb_causa"

            ' The inner joins drop any movement that has no ritenut row, no d7percip row for
            ' rt_conto, or no tabcaus row for that cause code and year. Rows are grouped and
            ' ordered by account and cause.
            dttOut = OpenRecordset(strSQL)

            ' An empty result is released and False is returned, so the caller must not use dttOut
            ' after a False return.
            If dttOut.Rows.Count = 0 Then
                dttOut.Clear()
                dttOut.Dispose()

                Return False
            End If

            ' True means dttOut holds at least one account/cause total.
            Return True

        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function


#Region "FUNZIONI SULLA TABELLA 'CURIGHE'"

    ''' <summary>
    ''' Returns one row per payee of a run, grouped by cu_dprogr, cu_dconto and cu_dcodfisdip. The
    ''' xx_seleziona column starts as 'N' so the caller has a selection flag to toggle.
    ''' </summary>
    Public Overridable Function PercGetDataApri(ByVal strDitta As String, ByVal lIDElab As Integer, ByRef ds As DataSet) As Boolean
        ' Grouping includes cu_dprogr as well as cu_dconto and cu_dcodfisdip, so the same account
        ' and tax code under two progressives give two rows. Because of the LEFT JOIN on anagra,
        ' xx_dconto is null when the account has no registry row. cu_dflag is cast to a
        ' one-character VARCHAR.
        Dim strSQL As String = ""

        Try
            '-------------------------------------------------------------------------------
            ' Operazioni preliminari
            '-------------------------------------------------------------------------------

            strSQL = "SELECT 'N' AS xx_seleziona, curighe.codditt, cu_idelab, " & _
                     "cu_dconto, cu_dcodfisdip, MIN(cu_dcodfisest) AS cu_dcodfisest, " & _
                     "MIN(cu_dprogr) AS cu_dprogr, " & _
                     "MIN(cu_didinviosost) AS cu_didinviosost, " & _
                     "MIN(cu_dprotsost) AS cu_dprotsost, " & _
                     "MIN(cu_dtiposost) AS cu_dtiposost, " & _
                     "MIN(cu_dcodfisdip) AS cu_dcodfisdip, " & _
                     "MIN(cu_dcognomedip) AS cu_dcognomedip, " & _
                     "MIN(cu_dnomedip) AS cu_dnomedip, " & _
                     "MIN(cu_dsesso) AS cu_dsesso, " & _
                     "MIN(cu_ddatnasc) AS cu_ddatnasc, " & _
                     "MIN(cu_dcitnasc) AS cu_dcitnasc, " & _
                     "MIN(cu_dpronasc) AS cu_dpronasc, " & _
                     "MIN(cu_dcateg) AS cu_dcateg, " & _
                     "MIN(cu_deventi) AS cu_deventi, " & _
                     "MIN(cu_dcomune14) AS cu_dcomune14, " & _
                     "MIN(cu_dprov14) AS cu_dprov14, " & _
                     "MIN(cu_dcodcomu14) AS cu_dcodcomu14, " & _
                     "MIN(cu_dcomune15) AS cu_dcomune15, " & _
                     "MIN(cu_dprov15) AS cu_dprov15, " & _
                     "MIN(cu_dcodcomu15) AS cu_dcodcomu15, " & _
                     "MIN(cu_dcodfisrapp) AS cu_dcodfisrapp, " & _
                     "MIN(cu_dcodfisest) AS cu_dcodfisest, " & _
                     "MIN(cu_dcitest) AS cu_dcitest, " & _
                     "MIN(cu_dindirest) AS cu_dindirest, " & _
                     "MIN(cu_dcodstatest) AS cu_dcodstatest, " & _
                     "MIN(cu_dschumacker) AS cu_dschumacker, " & _
                     "MIN(an_descr1) AS xx_dconto, " & _
                     "CAST(MIN(cu_dflag) AS VARCHAR(1)) AS cu_dflag " & _
                     "FROM curighe LEFT JOIN anagra ON " & _
                            "curighe.codditt = anagra.codditt AND " & _
                            "curighe.cu_dconto = anagra.an_conto " & _
                     "WHERE curighe.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                            "cu_idelab = " & lIDElab & _
                     " GROUP BY curighe.codditt, cu_idelab, cu_dprogr, cu_dconto, cu_dcodfisdip"

            ' The rows come back in ds under the same CURIGHE name used for the run list and the
            ' detail rows.
            ds = OpenRecordset(strSQL, , "CURIGHE", Nothing)
            Return True

        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' dtrT is expected to carry the grouping keys of a PercGetDataApri row. This returns that
    ''' payee's detail rows in cu_riga order.
    ''' </summary>
    Public Overridable Function RighGetDataApri(ByVal strDitta As String, ByVal lIDElab As Integer, ByVal dtrT As DataRow, ByRef ds As DataSet) As Boolean
        ' dtrT must contain cu_dconto, cu_dcodfisdip and cu_dprogr. A PercGetDataApri row has all
        ' three, and the query matches on exactly those grouping keys plus company and run.
        Dim strSQL As String = ""

        Try
            '-------------------------------------------------------------------------------
            ' Operazioni preliminari
            '-------------------------------------------------------------------------------

            strSQL = "SELECT * FROM curighe" & _
                 " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND cu_idelab = " & lIDElab & _
                    " AND cu_dconto = " & CLN__STD.NTSCInt(dtrT("cu_dconto")) & _
                    " AND cu_dcodfisdip = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrT("cu_dcodfisdip"))) & _
                    " AND cu_dprogr = " & CLN__STD.NTSCInt(dtrT("cu_dprogr")) & _
                  " ORDER BY codditt, cu_idelab, cu_riga"

            ' Every column of curighe is returned, including cu_riga. That is the value
            ' RighCancellaRiga needs to delete one of these rows.
            ds = OpenRecordset(strSQL, , "CURIGHE", Nothing)
            Return True

        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes every row of one payee group, using the same keys as PercGetDataApri. Matching no
    ''' rows is not an error and still returns True.
    ''' </summary>
    Public Overridable Function PercCancellaRiga(ByVal strDitta As String, ByVal lIDElab As Integer, _
                                                 ByVal lConto As Integer, ByVal strDcodfisdip As String, _
                                                 ByVal lProgr As Integer) As Boolean
        ' The WHERE clause uses the same five keys as the PercGetDataApri grouping (company, run,
        ' account, tax code, progressive). This removes every detail row that RighGetDataApri
        ' would show for that payee.
        Dim strSQL As String = ""

        Try
            '-------------------------------------------------------------------------------
            ' Operazioni preliminari
            '-------------------------------------------------------------------------------

            strSQL = "DELETE FROM curighe" & _
                 " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND cu_idelab = " & lIDElab & _
                    " AND cu_dconto = " & lConto & _
                    " AND cu_dcodfisdip = " & CLN__STD.CStrSQL(strDcodfisdip) & _
                    " AND cu_dprogr = " & lProgr

            ' Execute is called without a check on the number of affected rows. That is why a key
            ' that matches nothing still returns True.
            Execute(strSQL)
            Return True

        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Deletes a single row of a run, identified by cu_riga.
    ''' </summary>
    Public Overridable Function RighCancellaRiga(ByVal strDitta As String, ByVal lIDElab As Integer, _
                                                 ByVal lRiga As Integer) As Boolean
        ' Only company, run and cu_riga are matched. If cu_riga repeats within a run, every
        ' matching row is deleted.
        Dim strSQL As String = ""

        Try
            '-------------------------------------------------------------------------------
            ' Operazioni preliminari
            '-------------------------------------------------------------------------------

            strSQL = "DELETE FROM curighe" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                       " AND cu_idelab = " & lIDElab & _
                       " AND cu_riga = " & lRiga

            ' As in PercCancellaRiga, the affected row count is not examined, and True follows any
            ' statement that does not throw.
            Execute(strSQL)
            Return True

        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

#End Region

End Class
