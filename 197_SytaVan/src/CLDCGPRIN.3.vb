' Loads the detail tables of a journal registration into a caller-supplied DataSet. VAT rows are
' copied one at a time from an in-memory source table into MOVIVA. PNNOTE, SCADEN, PRIANA and
' PRIANA2 are filled by building SQL text filtered by company, registration date and number, then
' passing it to OpenRecordset against DBAZI. Apri_Carica_moviva is called once per source row; its
' ByRef register-number pairs carry over between calls, which limits a registration to two VAT
' registers. The SCADEN and TTPROESEC loaders first offer their arguments to
' CheckInvokeCustomFunction and return its result when it reports True. Failures inside the Try
' blocks are rethrown as NTSException built by GestError, with the SQL text when one was built.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLN_STR
Imports System.Data.Common

Partial Public Class CLDCGPRIN
    Inherits CLD__BASE

#Region "Dichiarazioni Variabili Locali"

#End Region

    ''' <summary>
    ''' Esegue l'apertura della tabella MOVIVA
    ''' e la carica nel DataSet passato
    ''' </summary>
    ''' <param name="ds">DataSet passato</param>
    ''' <returns>Boolean</returns>
    Public Overridable Function Apri_Carica_moviva(ByRef ds As DataSet, ByRef dttIn As DataTable, ByVal nRow As Integer, ByVal bAutoDoubleIva As Boolean, _
                                        ByRef strTregiva1 As String, ByRef nRegiva1 As Integer, ByRef strTregiva2 As String, ByRef nRegiva2 As Integer, ByRef strErr As String) As Boolean
        Dim c As Integer
        Dim addRow As DataRow
        Dim nMaxCols As Integer

        Try

            ' A source row whose VAT register number is zero is not a VAT row, so the method
            ' returns True without adding a MOVIVA row or touching the register pairs.
            If CLN__STD.NTSCInt(dttIn.Rows(nRow).Item("pn_nregiva")) = 0 Then
                Return True
            End If

            '------ se T.R. 1 = T.R. che si sta caricando oppure  T.R. 1 = "" 
            If dttIn.Rows(nRow).Item("pn_tregiva").ToString = strTregiva1 Or strTregiva1.Trim = "" Then
                ' Slot 1 is used when this row's register type equals strTregiva1 or strTregiva1
                ' is blank. The first non-zero number fills nRegiva1, and later rows must carry
                ' the same number. Example: type V with number 1, then type V with number 2, fails
                ' with the different-number error. Only the numbers are assigned here; the type
                ' strings are compared but never set, so a blank strTregiva1 lets rows of any type
                ' reach this branch.
                If nRegiva1 = 0 Then
                    nRegiva1 = CLN__STD.NTSCInt(dttIn.Rows(nRow).Item("pn_nregiva"))
                Else
                    If nRegiva1 <> CLN__STD.NTSCInt(dttIn.Rows(nRow).Item("pn_nregiva")) Then
                        ' Returning False with strErr set rejects the registration before any
                        ' MOVIVA row has been added for this source row.
                        strErr = oApp.Tr(Me, 127971841566875000, "Errore: nella stessa registrazione non è possibile avere due registri IVA appartenenti alla stessa sezione (acquisti/vendite) ma con numero registro diverso!")
                        Return False
                    End If
                End If
            Else
                '------ se T.R. 2 = T.R. che si sta caricando oppure  T.R. 2 = "" 
                If dttIn.Rows(nRow).Item("pn_tregiva").ToString = strTregiva2 Or strTregiva2.Trim = "" Then
                    ' Slot 2 is tried only when slot 1 did not match. It applies the same rule:
                    ' fill nRegiva2 on the first row, then require the same number on later rows.
                    If nRegiva2 = 0 Then
                        nRegiva2 = CLN__STD.NTSCInt(dttIn.Rows(nRow).Item("pn_nregiva"))
                    Else
                        If nRegiva2 <> CLN__STD.NTSCInt(dttIn.Rows(nRow).Item("pn_nregiva")) Then
                            strErr = oApp.Tr(Me, 127971843605468750, "Errore: nella stessa registrazione non è possibile avere due registri IVA appartenenti alla stessa sezione (acquisti/vendite) ma con numero registro diverso!")
                            Return False
                        End If
                    End If
                Else
                    ' A third register type matches neither slot, and neither slot type is blank,
                    ' so the row is rejected and nothing is added.
                    strErr = oApp.Tr(Me, 127971843797031250, "Errore: nella stessa registrazione non è possibile avere più di 2 registri IVA")
                    Return False
                End If
            End If

            ' With bAutoDoubleIva True, a row whose type and number match a filled slot 2 is
            ' validated but not copied. This includes the row that just filled nRegiva2. Example:
            ' slot 2 holds type V number 2, and the row is V/2, so the method returns True here.
            ' With bAutoDoubleIva False, the same row is added.
            If CLN__STD.NTSCInt(dttIn.Rows(nRow).Item("pn_nregiva")) = nRegiva2 And strTregiva2 = dttIn.Rows(nRow).Item("pn_tregiva").ToString _
                And nRegiva2 <> 0 And bAutoDoubleIva = True Then
                Return True
            End If

            ' A blank row is appended and then addressed as the last row, so the With block always
            ' edits the row just added.
            ds.Tables("MOVIVA").Rows.Add(ds.Tables("MOVIVA").NewRow)
            With ds.Tables("MOVIVA").Rows(ds.Tables("MOVIVA").Rows.Count - 1)
                nMaxCols = ds.Tables("MOVIVA").Columns.Count - 1
                ' Columns are matched by name. Every MOVIVA column except ts has its first three
                ' characters replaced by pn_ and is copied from the source column of that name
                ' when one exists; for example, mi_imponib reads pn_imponib. Columns without a pn_
                ' counterpart keep their default unless set below.
                For c = 0 To nMaxCols
                    If ds.Tables("MOVIVA").Columns(c).ColumnName.ToLower <> "ts" Then
                        If dttIn.Columns.Contains("pn_" & ds.Tables("MOVIVA").Columns(c).ColumnName.Substring(3)) Then
                            ds.Tables("MOVIVA").Rows(ds.Tables("MOVIVA").Rows.Count - 1).Item(ds.Tables("MOVIVA").Columns(c)) = dttIn.Rows(nRow).Item("pn_" & ds.Tables("MOVIVA").Columns(c).ColumnName.Substring(3))
                        End If
                    End If
                Next

                ' These assignments run after the generic copy, so they overwrite anything it
                ' wrote to the same columns. mi_prodef is always P, and the xx_ columns take
                ' descriptive values from the source's an_, tb_ and pn_ fields.
                .Item("CODDITT") = dttIn.Rows(nRow).Item("codditt")
                .Item("mi_prodef") = "P"
                .Item("xx_descr1") = dttIn.Rows(nRow).Item("an_descr1")

                .Item("xx_desciva") = dttIn.Rows(nRow).Item("tb_desciva")

                .Item("xx_revcharge") = dttIn.Rows(nRow).Item("tb_revcharge")
                .Item("xx_rsmvidim") = dttIn.Rows(nRow).Item("pn_rsmvidim")
                .Item("xx_rsmdtvidim") = dttIn.Rows(nRow).Item("pn_rsmdtvidim")

                ' mi_riga comes from the VAT line index pn_rigaiva, not from a name-matched
                ' column.
                .Item("mi_riga") = dttIn.Rows(nRow).Item("pn_rigaiva")
                ' Amounts follow the debit/credit flag. A D row copies the dare amounts and
                ' taxable values unchanged. Any other flag copies the avere amounts unchanged and
                ' negates the taxable values. Example: pn_imponib 100 on a non-D row gives
                ' mi_imponib -100, while mi_importo is pn_avere as stored.
                If dttIn.Rows(nRow).Item("pn_darave").ToString = "D" Then
                    .Item("mi_importo") = dttIn.Rows(nRow).Item("pn_dare")
                    .Item("mi_imponib") = dttIn.Rows(nRow).Item("pn_imponib")
                    .Item("mi_impval") = dttIn.Rows(nRow).Item("pn_dareval")
                    .Item("mi_imponibval") = dttIn.Rows(nRow).Item("pn_imponibval")
                Else
                    .Item("mi_importo") = dttIn.Rows(nRow).Item("pn_avere")
                    .Item("mi_imponib") = CLN__STD.NTSCDec(dttIn.Rows(nRow).Item("pn_imponib")) * -1
                    .Item("mi_impval") = dttIn.Rows(nRow).Item("pn_avereval")
                    .Item("mi_imponibval") = CLN__STD.NTSCDec(dttIn.Rows(nRow).Item("pn_imponibval")) * -1
                End If
            End With

            Return True
        Catch ex As Exception
            ' Unexpected errors surface as NTSException; a False return is produced only by the
            ' register checks above.
            Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Esegue l'apertura della tabella PNNOTE
    ''' e la carica nel DataSet passato
    ''' </summary>
    ''' <param name="ds">DataSet passato</param>
    ''' <param name="strDitta">Ditta di riferimento</param>
    ''' <param name="strDatreg">Data di riferimento</param>
    ''' <param name="lNumreg">Numero di riferimento</param>
    ''' <returns>Boolean</returns>
    Public Overridable Function Apri_Carica_Pnnote(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer) As Boolean

        Dim strCmd As String = ""

        Try
            ' The py_numreg <> 0 condition means a registration number of zero matches no notes.
            ' Text and date values pass through CStrSQL and CDataSQL, while the number is
            ' concatenated as is.
            strCmd = "SELECT * FROM pnnote " & _
                 "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                   " AND py_datreg = " & CLN__STD.CDataSQL(strDatreg) & _
                   " AND py_numreg = " & lNumreg & _
                   " AND py_numreg <> 0 "

            ' The query, the DBAZI database, the table name PNNOTE and ds are handed to
            ' OpenRecordset for loading.
            OpenRecordset(strCmd, CLE__APP.DBTIPO.DBAZI, "PNNOTE", ds)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strCmd, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' This overload forwards every argument to the full overload with bDaDistRIBA False, so the
    ''' distinta RIBA branch is never taken from here.
    ''' </summary>
    Public Overridable Function Apri_Carica_Scaden(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal bScadMultiple As Boolean, ByVal lConto As Integer, ByVal strPnint As String, ByVal strFilters As String) As Boolean

        Try
            ' An exception from the full overload is wrapped again here, so the caller receives an
            ' NTSException built around the one raised there.
            Return Apri_Carica_Scaden(ds, strDitta, strDatreg, lNumreg, bScadMultiple, lConto, strPnint, strFilters, False)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Builds one query over SCADEN joined to PRINOT on company, account and the
    ''' annpar/alfpar/numpar triple, adding description columns from lookup tables. The WHERE clause
    ''' depends on bScadMultiple, bDaDistRIBA and lConto, as traced below.
    ''' </summary>
    Public Overridable Function Apri_Carica_Scaden(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal bScadMultiple As Boolean, ByVal lConto As Integer, ByVal strPnint As String, ByVal strFilters As String, ByVal bDaDistRIBA As Boolean) As Boolean

        Dim strCmd As String = ""
        Dim strNewCmd As String = ""
        Dim strAppo2 As String = ""

        Dim nCiclo2 As Integer = 0
        Dim nCiclo As Integer = 0
        Dim dttTemp As DataTable = New DataTable
        Dim varAppSelectionOrderBy As String()
        Dim varAppSelection As String()
        Dim strCampi As String = ""
        Dim dttAppo As DataTable = New DataTable
        Dim lContoEff As Integer = 0

        Try


            Dim aParList As ArrayList
            Dim objResult As Object
            objResult = Nothing
            ' Arguments are packed in declaration order. When CheckInvokeCustomFunction returns
            ' True, the DataSet is read back from position 0, so a replaced instance reaches the
            ' caller, and objResult is returned instead of running the query below.
            aParList = New ArrayList(New Object() {ds, strDitta, strDatreg, lNumreg, bScadMultiple, lConto, strPnint, strFilters, bDaDistRIBA})
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, aParList, _
                                                       objResult) = True Then
                ds = CType(aParList(0), DataSet)
                Return objResult
            End If

            ' The select list comes from the SCADEN structure. Each column's Caption is prefixed
            ' with scaden. and followed by a comma, so codditt and sc_conto give "scaden.codditt,
            ' scaden.sc_conto, ". The trailing comma is absorbed by the next select item here, and
            ' by anagra.an_descr1 in the GROUP BY.
            GetTableStructure("SCADEN", False, dttAppo)
            For nCiclo = 0 To dttAppo.Columns.Count - 1
                strCampi = strCampi & "scaden." & dttAppo.Columns(nCiclo).Caption & ", "
            Next

            strCmd = "SELECT " & strCampi & " 'N' as xx_abbuono, " & _
                         " anagra.an_descr1 as xx_conto, anagracontrop.an_descr1 as xx_controp, tb_despaga as xx_codpaga, " & _
                         " tb_descage as xx_codcage, co_descr1 as xx_commeca, tb_desbanc as xx_codbanc, dd_nomdest as xx_coddest, " & _
                         " tabnaut.tb_desnaut as xx_codnaut, " & _
                         " tabstpg.tb_desstpg as xx_codstpg, "

            ' xx_selscad is a constant on every returned row: 1 in multiple mode, 0 otherwise.
            If bScadMultiple = True Then
                strCmd = strCmd & " 1 as xx_selscad "
            Else
                strCmd = strCmd & " 0 as xx_selscad "
            End If

            ' Only prinot and anagra are inner joins, so an instalment without a matching journal
            ' row or account is dropped. Every other lookup is a left join, and a missing match
            ' gives a NULL description.
            strCmd = strCmd & _
                                " FROM (((((((((scaden INNER JOIN prinot ON scaden.codditt = prinot.codditt AND " & _
                         " scaden.sc_conto = prinot.pn_conto AND " & _
                         " scaden.sc_annpar = prinot.pn_annpar AND " & _
                         " scaden.sc_alfpar = prinot.pn_alfpar AND " & _
                         " scaden.sc_numpar = prinot.pn_numpar) " & _
                         " INNER JOIN anagra ON scaden.codditt = anagra.codditt AND scaden.sc_conto = anagra.an_conto) " & _
                         " LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga) " & _
                     " LEFT JOIN anagra as anagracontrop ON scaden.codditt = anagracontrop.codditt AND scaden.sc_controp = anagracontrop.an_conto) " & _
                     " LEFT JOIN tabcage ON scaden.codditt = tabcage.codditt AND scaden.sc_codcage = tabcage.tb_codcage) " & _
                     " LEFT JOIN commess ON scaden.codditt = commess.codditt AND scaden.sc_commeca = commess.co_comme) " & _
                     " LEFT JOIN tabbanc ON scaden.codditt = tabbanc.codditt AND scaden.sc_codbanc = tabbanc.tb_codbanc) " & _
                     " LEFT JOIN destdiv ON scaden.codditt = destdiv.codditt AND scaden.sc_conto = destdiv.dd_conto AND scaden.sc_coddest = destdiv.dd_coddest) " & _
                     " LEFT JOIN tabnaut ON scaden.sc_codnaut = tabnaut.tb_codnaut) " & _
                     " LEFT JOIN tabstpg ON scaden.sc_codstpg = tabstpg.tb_codstpg "

            If bScadMultiple = True Then
                If bDaDistRIBA Then
                    ' In RIBA mode the account does not come from lConto. The TABPECG record with
                    ' code 1 supplies tb_conclabpd and tb_conclrb, and TrovaContoDaContrEConto
                    ' turns them into the account used. Row 0 is read directly, so that record
                    ' must exist.
                    ValCodiceDb("1", strDitta, "TABPECG", "N", "", dttTemp)
                    lContoEff = TrovaContoDaContrEConto(strDitta, CLN__STD.NTSCInt(dttTemp.Rows(0).Item("tb_conclabpd")), CLN__STD.NTSCInt(dttTemp.Rows(0).Item("tb_conclrb")))
                    dttTemp.Clear()
                    ' Unpaid instalments of that account are kept only when their key appears
                    ' among instalments matching strPnint, the company and the translated
                    ' strFilters. The key is the date as yyyy-mm-dd text (style 126) followed by
                    ' the registration number as text.
                    strCmd = strCmd & " WHERE sc_conto = " & lContoEff.ToString & _
                                       " AND sc_integr = " & CLN__STD.CStrSQL(strPnint) & _
                                       " AND prinot.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                       " AND sc_flsaldato = 'N' AND CONVERT(varchar(10), sc_datreg, 126) + cast(sc_numreg as varchar(9)) " & _
                                           " IN (SELECT CONVERT(varchar(10), sc_datreg, 126) + cast(sc_numreg as varchar(9)) " & _
                                                     "     FROM scaden " & _
                                                     "     WHERE sc_integr = " & CLN__STD.CStrSQL(strPnint) & _
                                                          "     AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                                          "     AND sc_numreg <> 0 "

                    ' The filters are appended inside the subquery, and the next line closes the
                    ' parenthesis, so these two statements must stay in this order.
                    TraduciWhere(strFilters, strCmd)
                    strCmd = strCmd & "     )"
                    ' The same filtered instalments, without the unpaid or account conditions, are
                    ' also loaded as SCADEN_TMP. This is a separate table from the SCADEN result
                    ' loaded at the end.
                    strAppo2 = "SELECT * FROM scaden" & _
                                  " WHERE sc_integr = " & CLN__STD.CStrSQL(strPnint) & _
                                       "     AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                       "     AND sc_numreg <> 0 "
                    TraduciWhere(strFilters, strAppo2)
                    OpenRecordset(strAppo2, CLE__APP.DBTIPO.DBAZI, "SCADEN_TMP", ds)
                Else
                    ' In non-RIBA multiple mode, a non-zero lConto limits the query to that
                    ' account and ignores strFilters. With lConto zero, unpaid instalments of
                    ' every account are listed, and strFilters is applied only when it is not
                    ' blank.
                    If lConto <> 0 Then
                        strCmd = strCmd & " WHERE sc_conto = " & lConto.ToString & _
                                           " AND sc_integr = " & CLN__STD.CStrSQL(strPnint) & _
                                           " AND prinot.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                           " AND sc_numreg <> 0 " & _
                                           " AND sc_flsaldato = 'N'"
                    Else
                        strCmd = strCmd & " WHERE sc_integr = " & CLN__STD.CStrSQL(strPnint) & _
                                           " AND prinot.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                           " AND sc_numreg <> 0 " & _
                                           " AND sc_flsaldato = 'N'"
                        If strFilters.Trim <> "" Then
                            TraduciWhere(strFilters, strCmd)
                        End If
                    End If
                End If

            Else
                ' Single mode loads the instalments of one registration: journal rows with the
                ' given date and number flagged pn_scadenz = 'S'. There is no paid-state
                ' condition, and lConto and strFilters are not used.
                strCmd = strCmd & " WHERE pn_datreg = " & CLN__STD.CDataSQL(strDatreg) & _
                               " AND pn_numreg = " & lNumreg & _
                               " AND prinot.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                               " AND prinot.pn_scadenz = 'S'" & _
                               " AND scaden.sc_numreg <> 0 " & _
                               " AND scaden.sc_integr = " & CLN__STD.CStrSQL(strPnint)
            End If

            ' The GROUP BY repeats every non-constant selected column. This collapses duplicate
            ' instalment rows when several prinot rows share the same account and partita keys.
            strCmd = strCmd & " GROUP BY " & strCampi & " anagra.an_descr1, anagracontrop.an_descr1, tb_despaga, tb_descage, co_descr1, tb_desbanc, dd_nomdest, tabnaut.tb_desnaut, tabstpg.tb_desstpg "

            OpenRecordset(strCmd, CLE__APP.DBTIPO.DBAZI, "SCADEN", ds)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strCmd, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Esegue l'apertura della tabella PRIANA
    ''' e la carica nel DataSet passato
    ''' </summary>
    ''' <param name="ds">DataSet passato</param>
    ''' <param name="strDitta">Ditta di riferimento</param>
    ''' <param name="strDatreg">Data di riferimento</param>
    ''' <param name="lNumreg">Numero di riferimento</param>
    ''' <returns>Boolean</returns>
    Public Overridable Function Apri_Carica_Priana(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer) As Boolean

        Dim strCmd As String = ""

        Try
            ' Analytic rows use inner joins to anagca and to prinot on date, number and line. A
            ' row is therefore loaded only when both exist and the journal causale is not 9999.
            ' The xx_pm columns are constant 0.0, and xx_gestcost and xx_prevgrup are empty text,
            ' so these columns exist in the loaded PRIANA table.
            strCmd = "SELECT priana.*, anagca.ac_descr1 as xx_conto, tb_descena as xx_codcena, tb_descfam as xx_codcfam, " & _
                     " co_descr1 as xx_commeca, anagracontrop.an_descr1 as xx_controp, " & _
                     " tsk_descr as xx_taskid, " & _
                     " 0.0 as xx_pmqtares, 0.0 as xx_pmqtarim, 0.0 as xx_pmvalres, 0.0 as xx_pmvalrim,  " & _
                     " 0.0 as xx_pmqtadisda, 0.0 as xx_pmvaldisda, '' as xx_gestcost, '' as xx_prevgrup " & _
                     " FROM ((((((priana INNER JOIN anagca ON priana.codditt = anagca.codditt AND priana.pa_conto = anagca.ac_conto) " & _
                         " INNER JOIN prinot ON priana.codditt = prinot.codditt AND priana.pa_datreg = prinot.pn_datreg AND priana.pa_numreg = prinot.pn_numreg AND priana.pa_riga = prinot.pn_riga) " & _
                     " LEFT JOIN tabcena ON priana.codditt = tabcena.codditt AND priana.pa_codcena = tabcena.tb_codcena) " & _
                     " LEFT JOIN tabcfam ON priana.codditt = tabcfam.codditt AND priana.pa_codcfam = tabcfam.tb_codcfam) " & _
                     " LEFT JOIN commess ON priana.codditt = commess.codditt AND priana.pa_commeca = commess.co_comme) " & _
                     " LEFT JOIN anagra as anagracontrop ON priana.codditt = anagracontrop.codditt AND priana.pa_controp = anagracontrop.an_conto) " & _
                     " LEFT JOIN tasks ON priana.codditt = tasks.codditt AND priana.pa_commeca = tasks.tsk_commeca and priana.pa_pmtaskid = tasks.tsk_taskid " & _
                     " WHERE pa_datreg = " & CLN__STD.CDataSQL(strDatreg) & _
                       " AND pa_numreg = " & lNumreg & _
                       " AND priana.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                       " AND prinot.pn_causale <> 9999 " & _
                     " ORDER BY pa_riga, pa_progr "

            OpenRecordset(strCmd, CLE__APP.DBTIPO.DBAZI, "PRIANA", ds)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strCmd, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Esegue l'apertura della tabella PRIANA2
    ''' e la carica nel DataSet passato
    ''' </summary>
    ''' <param name="ds">DataSet passato</param>
    ''' <param name="strDitta">Ditta di riferimento</param>
    ''' <param name="strDatreg">Data di riferimento</param>
    ''' <param name="lNumreg">Numero di riferimento</param>
    ''' <returns>Boolean</returns>
    Public Overridable Function Apri_Carica_Priana2(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer) As Boolean

        Dim strCmd As String = ""

        Try
            ' The prinot join text is appended directly to strSelectPriana2, so that text must end
            ' where a join clause can follow. Only rows with origin C and a journal causale other
            ' than 9999 are loaded, ordered by line and progressive.
            strCmd = strSelectPriana2 & " INNER JOIN prinot ON priana2.codditt = prinot.codditt AND priana2.pa2_datreg = prinot.pn_datreg AND priana2.pa2_numreg = prinot.pn_numreg AND priana2.pa2_riga = prinot.pn_riga " & _
                     " WHERE priana2.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                       " AND pa2_datreg = " & CLN__STD.CDataSQL(strDatreg) & _
                       " AND pa2_numreg = " & lNumreg & _
                       " AND prinot.pn_causale <> 9999 " & _
                       " AND pa2_origine = 'C'" & _
                     " ORDER BY pa2_riga, pa2_progr "

            OpenRecordset(strCmd, CLE__APP.DBTIPO.DBAZI, "PRIANA2", ds)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strCmd, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Esegue l'apertura della tabella TTPROESEC
    ''' e la carica nel DataSet passato
    ''' </summary>
    ''' <param name="ds">DataSet passato</param>
    ''' <param name="strDitta">Ditta di riferimento</param>
    ''' <param name="strDatreg">Data di riferimento</param>
    ''' <param name="lNumreg">Numero di riferimento</param>
    ''' <returns>Boolean</returns>
    Public Overridable Function Apri_Carica_Ttproesec(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer) As Boolean

        Return True

    End Function

    ''' <summary>
    ''' Esegue l'apertura della tabella TTPROESEC
    ''' e la carica nel DataSet passato
    ''' </summary>
    ''' <param name="ds">DataSet passato</param>
    ''' <param name="strDitta">Ditta di riferimento</param>
    ''' <param name="strDatreg">Data di riferimento</param>
    ''' <param name="lNumreg">Numero di riferimento</param>
    ''' <returns>Boolean</returns>
    Public Overridable Function Apri_Carica_Ttproesec(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal lIIttproesebappo As Integer, ByVal lIItttasks As Integer) As Boolean
        Try
            Dim aParList As ArrayList
            Dim objResult As Object
            objResult = Nothing
            ' Uses the same custom-function pattern as the SCADEN loader. When no custom result is
            ' taken, the call forwards to the overload that takes a trailing Boolean, passing
            ' False.
            aParList = New ArrayList(New Object() {ds, strDitta, strDatreg, lNumreg, lIIttproesebappo, lIItttasks})
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, aParList, _
                                                       objResult) = True Then
                ds = CType(aParList(0), DataSet)
                Return objResult
            End If
            Return Apri_Carica_Ttproesec(ds, strDitta, strDatreg, lNumreg, lIIttproesebappo, lIItttasks, False)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function


End Class
