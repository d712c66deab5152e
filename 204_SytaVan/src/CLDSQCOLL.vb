''' <summary>
''' Runs the SQL reads and writes for collaudi records and the tables around them: camtcon and
''' comtcon (test fields and their options), compcam, rappnc, collsotl, valcoll, and keycoll, which
''' links a record to movmag or lavcent document rows. Every SELECT, UPDATE and DELETE here filters
''' on codditt = strDitta, so the first argument scopes all data touched. Reads go through
''' OpenRecordset and come back as a DataTable, a DataSet table with a fixed name, or ByRef scalars.
''' Most methods rethrow failures as NTSException built by GestError, while RitornaFase,
''' RitornaLotto and SalvaCollaudi log the error and return instead. SalvaCollaudi deletes the
''' valcoll, collsotl and collaudi rows of one key and reinserts them from DataSet tables named
''' COLLAUDI, COLLSOTL and VALCOLL, the same names that GetCollaudi, GetCollsotl and GetValcoll give
''' their results.
''' </summary>
Public Class CLDSQCOLL
    Inherits CLD__BASE

    'CAMTCON--------------------------------------------------------------------------------------------
    'INNER JOIN -> ritorna un datasource dei campi attivati per il test. su tutte le righe di camtcon
    Public Overridable Function ApriCamtcom_1(ByVal strDitta As String, ByVal nCodtcon As Integer, _
        ByRef dsOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' Joins camtcon to comtcon on company, test code and field number, so only fields of
            ' test nCodtcon that have at least one comtcon row come back. DISTINCT collapses the
            ' several comtcon rows a field may have into one row per field. The company filter is
            ' on comtcon.codditt, which the join makes equal to camtcon.codditt.
            strSQL = "SELECT DISTINCT ct_codtcon, ct_ncampo, ct_tipcamp, ct_descamp" & _
                " FROM camtcon" & _
                " INNER JOIN comtcon ON camtcon.codditt = comtcon.codditt" & _
                " AND camtcon.ct_codtcon = comtcon.vt_codtcon" & _
                " AND camtcon.ct_ncampo = comtcon.vt_ncampo" & _
                " WHERE comtcon.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND camtcon.ct_codtcon = " & nCodtcon & _
                " ORDER BY ct_codtcon, ct_ncampo"
            dsOut = Me.OpenRecordset(strSQL)
            ' An empty result returns False, but dsOut is still assigned the empty table, so a
            ' caller can bind it on either outcome.
            If dsOut.Rows.Count = 0 Then Return False
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    'LEFT JOIN -> ritorna un datasource dei campi che non sono stati attivati per il test e di filtrare qualla query da passare poi per insert
    Public Overridable Function ApriCamtcom_2(ByVal strDitta As String, ByVal nCodtcon As Integer, _
        ByRef dsOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' The LEFT JOIN with both IS NULL checks keeps only camtcon fields of nCodtcon that
            ' have no comtcon row, the complement of ApriCamtcom_1 for the same company and test.
            ' Example: test 5 has fields 1, 2 and 3, and comtcon has rows only for fields 1 and 3.
            ' ApriCamtcom_1 then returns fields 1 and 3, and this query returns field 2.
            strSQL = "SELECT DISTINCT ct_codtcon, ct_ncampo, ct_tipcamp, ct_descamp" & _
                " FROM camtcon" & _
                " LEFT JOIN comtcon ON camtcon.codditt = comtcon.codditt" & _
                " AND camtcon.ct_codtcon = comtcon.vt_codtcon" & _
                " AND camtcon.ct_ncampo = comtcon.vt_ncampo" & _
                " WHERE camtcon.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND camtcon.ct_codtcon = " & nCodtcon & _
                " AND vt_codtcon IS NULL AND vt_ncampo IS NULL" & _
                " ORDER BY ct_codtcon, ct_ncampo"
            dsOut = Me.OpenRecordset(strSQL)
            ' As in ApriCamtcom_1, False only signals an empty result; dsOut is assigned in both
            ' cases.
            If dsOut.Rows.Count = 0 Then Return False
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    'COMPCAM---------------------------------------------------------------------------------------------------------
    Public Overridable Function ApriCompcam(ByVal strDitta As String, ByVal nCodpcam As Integer, ByVal nCodclaq As Integer, _
        ByVal nCodlivq As Integer, ByVal dQuant As Decimal, ByRef dQtaConforme As Decimal, ByRef dQtaDeroga As Decimal) As Boolean

        Dim strSQL As String = ""
        Dim dt As New DataTable
        Try
            ' Both outputs are zeroed before the query, so a False return (no band found) leaves
            ' them at 0 rather than at the caller's earlier values.
            dQtaConforme = 0 : dQtaDeroga = 0

            ' cc_finoaqta acts as the upper limit of a quantity band. Only bands whose limit is at
            ' least dQuant qualify, and the ascending sort on cc_finoaqta puts the smallest
            ' qualifying limit first. Example: limits 10, 50 and 100 with dQuant = 30 leave the 50
            ' and 100 bands, and the 50 band comes first.
            strSQL = "SELECT cc_qtaacc, cc_qtarif" & _
                " FROM compcam WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND cc_codpcam = " & nCodpcam & _
                " AND cc_codclaq = " & nCodclaq & _
                " AND cc_codlivq = " & nCodlivq & _
                " AND cc_finoaqta >= " & CLN__STD.CDblSQL(dQuant) & _
                " ORDER BY cc_codpcam, cc_codclaq, cc_codlivq, cc_finoaqta"

            dt = Me.OpenRecordset(strSQL)
            If dt.Rows.Count = 0 Then Return False

            ' Only row 0 is read, so the tightest band that still covers dQuant supplies both
            ' quantities. Any later rows are ignored.
            dQtaConforme = CLN__STD.NTSCDec(dt.Rows(0).Item("cc_qtaacc"))
            dQtaDeroga = CLN__STD.NTSCDec(dt.Rows(0).Item("cc_qtarif"))
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            ' Finally runs after the normal returns and after the rethrow, so the table is
            ' released on every path.
            dt.Clear() : dt.Dispose()
        End Try
    End Function

    'RNC---------------------------------------------------------------------------------------------------------
    Public Overridable Function CheckEsistenzaRnc(ByVal strDitta As String, ByVal lAnnocoll As Integer, ByVal lProgrcoll As Integer, _
        ByVal bConsSottolotto As Boolean, ByVal lSottolotto As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dt As New DataTable
        Try
            ' TOP 1 is enough because only existence matters. The ORDER BY does not change whether
            ' a row is found.
            strSQL = "SELECT TOP 1 nc_anno FROM rappnc WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND nc_annocoll = " & lAnnocoll & _
                " AND nc_progrcoll = " & lProgrcoll
            ' With bConsSottolotto False, a rappnc row for any sublot of the inspection counts.
            ' With True, only rows for lSottolotto count.
            If bConsSottolotto = True Then
                strSQL = strSQL & _
                    " AND nc_sottolotto = " & lSottolotto
            End If
            strSQL = strSQL & _
                " ORDER BY nc_anno, nc_progr"
            dt = Me.OpenRecordset(strSQL)
            If dt.Rows.Count > 0 Then Return True Else Return False
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dt.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Reports whether any collaudi record matches the filters, trying two sources in turn. Pass 1
    ''' reaches movmag through keycoll; pass 2 reaches lavcent, artico and testmag through keycoll.
    ''' A zero or blank filter argument adds no condition. For nCompletati and nTrattati, 1 requires
    ''' 'S', 2 requires 'N', and any other value accepts both.
    ''' </summary>
    Public Overridable Function CheckEsistenzaDati(ByVal strDitta As String, ByVal lProgrcoll As Integer, ByVal nAnnocoll As Integer, _
        ByVal bSeldtcontr As Boolean, ByVal strDtcontrini As String, ByVal strDtcontrfin As String, ByVal nCodtconini As Integer, ByVal nCodtconfin As Integer, _
        ByVal strRilev As String, ByVal strCodart As String, ByVal lCommeca As Integer, _
        ByVal nCompletati As Integer, ByVal nTrattati As Integer, _
        ByVal bFromDoc As Boolean, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
        Dim bResult As Boolean = False
        Dim dt As New DataTable
        Dim nI As Integer = 0
        Dim strSQL As String = ""
        Try
            ' The SQL is rebuilt from scratch on each pass. Only the FROM clause and the article
            ' and commeca column names differ between the two passes.
            For nI = 1 To 2
                Select Case nI
                    Case 1
                        strSQL = "SELECT TOP 1 ce_annocoll" & _
                            " FROM (collaudi" & _
                            " INNER JOIN keycoll ON collaudi.codditt = keycoll.codditt" & _
                            " AND collaudi.ce_annocoll = keycoll.cm_annocoll" & _
                            " AND collaudi.ce_progrcoll = keycoll.cm_progrcoll)" & _
                            " INNER JOIN movmag ON keycoll.codditt = movmag.codditt" & _
                            " AND keycoll.cm_riga = movmag.mm_riga" & _
                            " AND keycoll.cm_numdoc = movmag.mm_numdoc" & _
                            " AND keycoll.cm_serie = movmag.mm_serie" & _
                            " AND keycoll.cm_anno = movmag.mm_anno" & _
                            " AND keycoll.cm_tipork = movmag.mm_tipork"
                    Case 2
                        strSQL = "SELECT TOP 1 ce_annocoll" & _
                            " FROM (((collaudi" & _
                            " INNER JOIN keycoll ON collaudi.codditt = keycoll.codditt" & _
                            " AND collaudi.ce_annocoll = keycoll.cm_annocoll" & _
                            " AND collaudi.ce_progrcoll = keycoll.cm_progrcoll)" & _
                            " INNER JOIN lavcent ON keycoll.codditt = lavcent.codditt" & _
                            " AND keycoll.cm_tipork = lavcent.lce_tipork" & _
                            " AND keycoll.cm_anno = lavcent.lce_anno" & _
                            " AND keycoll.cm_serie = lavcent.lce_serie" & _
                            " AND keycoll.cm_numdoc = lavcent.lce_numdoc" & _
                            " AND keycoll.cm_riga = lavcent.lce_riga" & _
                            " AND keycoll.cm_rigaa = lavcent.lce_rigaa)" & _
                            " INNER JOIN artico ON lavcent.codditt = artico.codditt" & _
                            " AND lavcent.lce_codart = artico.ar_codart)" & _
                            " INNER JOIN testmag ON lavcent.codditt = testmag.codditt" & _
                            " AND lavcent.lce_numdoc = testmag.tm_numdoc" & _
                            " AND lavcent.lce_serie = testmag.tm_serie" & _
                            " AND lavcent.lce_anno = testmag.tm_anno" & _
                            " AND lavcent.lce_tipork = testmag.tm_tipork"
                End Select
                ' The always-true 1 = 1 term lets every optional filter below begin with AND,
                ' whichever of them are present.
                strSQL = strSQL & _
                    " WHERE collaudi.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND " & "1 = 1"
                ' lProgrcoll and nAnnocoll are filtered separately. Passing only one of them
                ' matches that value combined with any value of the other.
                If lProgrcoll <> 0 Then strSQL = strSQL & _
                    " AND ce_progrcoll = " & lProgrcoll
                If nAnnocoll <> 0 Then strSQL = strSQL & _
                    " AND ce_annocoll = " & nAnnocoll
                If bSeldtcontr = True Then _
                    strSQL = strSQL & _
                        " AND ce_dtcontr BETWEEN " & CLN__STD.CDataSQL(strDtcontrini) & _
                        " AND " & CLN__STD.CDataSQL(strDtcontrfin)
                ' The test-code range is skipped only when nCodtconini is 0 and nCodtconfin is
                ' 9999. Example: 0 and 50 add BETWEEN 0 AND 50, while 0 and 9999 add nothing.
                If nCodtconini <> 0 Or nCodtconfin <> 9999 Then strSQL = strSQL & _
                    " AND ce_codtcon BETWEEN " & nCodtconini & _
                    " AND " & nCodtconfin
                ' Case-insensitive match: both the column and the trimmed argument are
                ' upper-cased.
                If strRilev.Trim <> "" Then strSQL = strSQL & _
                    " AND UPPER(ce_rilev) = " & CLN__STD.CStrSQL(strRilev.Trim.ToUpper)
                ' The column name depends on the pass: mm_codart and mm_commeca from movmag in
                ' pass 1, lce_codart and lce_commeca from lavcent in pass 2.
                If strCodart.Trim <> "" Then strSQL = strSQL & _
                    " AND " & IIf(nI = 1, "mm_codart", "lce_codart").ToString & _
                    " = " & CLN__STD.CStrSQL(strCodart)
                If lCommeca <> 0 Then strSQL = strSQL & _
                    " AND " & IIf(nI = 1, "mm_commeca", "lce_commeca").ToString & _
                    " = " & lCommeca
                'CONTROLLO FLAG
                Select Case nCompletati
                    Case 1
                        strSQL = strSQL & _
                            " AND ce_insdati = 'S'"
                    Case 2
                        strSQL = strSQL & _
                            " AND ce_insdati = 'N'"
                End Select
                Select Case nTrattati
                    Case 1
                        strSQL = strSQL & _
                            " AND ce_trattato = 'S'"
                    Case 2
                        strSQL = strSQL & _
                            " AND ce_trattato = 'N'"
                End Select
                ' The document filters refer to keycoll, which both passes join, so they apply to
                ' either source. With lNumdoc = 0, every document number of the given type, year
                ' and series is accepted.
                If bFromDoc = True Then
                    strSQL = strSQL & _
                        " AND keycoll.cm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                        " AND keycoll.cm_anno = " & nAnno & _
                        " AND keycoll.cm_serie = " & CLN__STD.CStrSQL(strSerie)
                    If lNumdoc <> 0 Then strSQL = strSQL & _
                    " AND keycoll.cm_numdoc = " & lNumdoc

                End If
                strSQL = strSQL & _
                    " ORDER BY ce_annocoll, ce_progrcoll"
                dt = Me.OpenRecordset(strSQL)
                ' An empty pass 1 clears the table and moves on to pass 2, and an empty pass 2
                ' returns False. A non-empty pass 1 leaves the loop at once. A non-empty pass 2
                ' ends the loop normally. Both of those then reach Return True.
                If dt.Rows.Count = 0 Then
                    If nI = 1 Then
                        dt.Clear() : dt.Dispose()
                    Else
                        Return False
                    End If
                Else
                    If nI = 1 Then Exit For
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            ' Runs on every exit path, including after the table was already cleared and disposed
            ' inside the loop when pass 1 was empty.
            dt.Clear() : dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Convenience overload that forwards every argument to the full overload with lRiga = 0, so no
    ''' keycoll row filter is added.
    ''' </summary>
    Public Overridable Function GetCollaudi(ByVal strDitta As String, ByVal lProgrcoll As Integer, ByVal nAnnocoll As Integer, _
        ByVal bSeldtcontr As Boolean, ByVal strDtContrini As String, ByVal strDtContrfin As String, ByVal nCodtconini As Integer, ByVal nCodtconfin As Integer, _
        ByVal strRilev As String, ByVal strCodart As String, ByVal lCommeca As Integer, ByVal nCompletati As Integer, ByVal nTrattati As Integer, _
        ByVal bFromDoc As Boolean, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, _
        ByRef dsOut As DataSet) As Boolean
        Try
            ' Exceptions from the full overload arrive here already wrapped and are wrapped again,
            ' with an empty SQL text because this overload builds none.
            Return GetCollaudi(strDitta, lProgrcoll, nAnnocoll, bSeldtcontr, strDtContrini, strDtContrfin, nCodtconini, nCodtconfin, _
                            strRilev, strCodart, lCommeca, nCompletati, nTrattati, bFromDoc, strTipork, nAnno, strSerie, lNumdoc, 0, dsOut)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Loads matching collaudi records into a DataSet table named COLLAUDI, one row per keycoll
    ''' link. Links to movmag rows and links to lavcent rows are combined with UNION ALL. Both
    ''' SELECTs list the same columns under the same xx_ aliases in the same order, with a constant
    ''' 0 standing in for columns a source lacks. A change to one column list must therefore be
    ''' mirrored in the other.
    ''' </summary>
    Public Overridable Function GetCollaudi(ByVal strDitta As String, ByVal lProgrcoll As Integer, ByVal nAnnocoll As Integer, _
        ByVal bSeldtcontr As Boolean, ByVal strDtContrini As String, ByVal strDtContrfin As String, ByVal nCodtconini As Integer, ByVal nCodtconfin As Integer, _
        ByVal strRilev As String, ByVal strCodart As String, ByVal lCommeca As Integer, ByVal nCompletati As Integer, ByVal nTrattati As Integer, _
        ByVal bFromDoc As Boolean, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, _
        ByVal lRiga As Integer, ByRef dsOut As DataSet) As Boolean

        Dim strSQL As String = ""
        Dim strWHERE As String = ""
        Dim lngNewParams As ArrayList
        Dim objCustomInvokeRit As Object

        Try
            objCustomInvokeRit = Nothing

            ' Arguments are packed in declaration order so a custom implementation can read them
            ' and replace them. Index 19 holds dsOut.
            lngNewParams = New ArrayList(New Object() _
                {strDitta, lProgrcoll, nAnnocoll, bSeldtcontr, strDtContrini, strDtContrfin, nCodtconini, nCodtconfin, _
                 strRilev, strCodart, lCommeca, nCompletati, nTrattati, bFromDoc, strTipork, nAnno, strSerie, lNumdoc, lRiga, dsOut})

            ' When CheckInvokeCustomFunction returns True, the built-in query is skipped. dsOut is
            ' read back from slot 19 of the list, and objCustomInvokeRit becomes the return value.
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, _
                System.Reflection.MethodBase.GetCurrentMethod, lngNewParams, objCustomInvokeRit) = True Then

                dsOut = lngNewParams(19)
                Return objCustomInvokeRit
            End If

            ' strWHERE is appended to both halves of the union. It may therefore only use columns
            ' present in both, which means keycoll and collaudi columns.
            strWHERE = " WHERE keycoll.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' Outside the document context, only keycoll links flagged cm_primario = 'S' are
            ' listed. With bFromDoc set, every link of the chosen document is kept.
            If bFromDoc = False Then strWHERE = strWHERE & _
                " AND cm_primario = 'S'"
            If lProgrcoll <> 0 Then strWHERE = strWHERE & _
                " AND ce_progrcoll = " & lProgrcoll
            If nAnnocoll <> 0 Then strWHERE = strWHERE & _
                " AND ce_annocoll = " & nAnnocoll
            If bSeldtcontr = True Then
                ' The date range is added only when bSeldtcontr is set and at least one bound
                ' differs from its default value built by IntSetDate. Selecting the full default
                ' span therefore adds no condition.
                If CLN__STD.NTSCDate(strDtContrini) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(strDtContrfin) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then _
                    strWHERE = strWHERE & _
                        " AND ce_dtcontr BETWEEN " & CLN__STD.CDataSQL(strDtContrini) & _
                        " AND " & CLN__STD.CDataSQL(strDtContrfin)
            End If
            ' The test-code range is skipped only when nCodtconini is 0 and nCodtconfin is 999.
            ' Example: 0 and 999 add nothing, while 5 and 999 add BETWEEN 5 AND 999.
            If nCodtconini <> 0 Or nCodtconfin <> 999 Then strWHERE = strWHERE & _
                " AND ce_codtcon BETWEEN " & nCodtconini & _
                " AND " & nCodtconfin
            ' The comparison is case-insensitive: both ce_rilev and the argument are upper-cased.
            If strRilev.Trim <> "" Then strWHERE = strWHERE & _
                " AND UPPER(ce_rilev) = " & CLN__STD.CStrSQL(strRilev.ToUpper)

            ' Same flag encoding as in CheckEsistenzaDati: 1 requires 'S', 2 requires 'N', and any
            ' other value adds no condition.
            Select Case nCompletati
                Case 1
                    strWHERE = strWHERE & _
                        " AND ce_insdati = 'S'"
                Case 2
                    strWHERE = strWHERE & _
                        " AND ce_insdati = 'N'"
            End Select
            Select Case nTrattati
                Case 1
                    strWHERE = strWHERE & _
                        " AND ce_trattato = 'S'"
                Case 2
                    strWHERE = strWHERE & _
                        " AND ce_trattato = 'N'"
            End Select

            If bFromDoc = True Then
                strWHERE = strWHERE & _
                    " AND keycoll.cm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                    " AND keycoll.cm_anno = " & nAnno & _
                    " AND keycoll.cm_serie = " & CLN__STD.CStrSQL(strSerie)
                If lNumdoc <> 0 Then strWHERE = strWHERE & _
                    " AND keycoll.cm_numdoc = " & lNumdoc
                ' lRiga narrows the result to one document row, and it is read only when bFromDoc
                ' is set. The short overload passes 0, so every row of the document is included.
                If lRiga <> 0 Then strWHERE = strWHERE & _
                    " AND keycoll.cm_riga = " & lRiga
            End If

            'MOVIMENTAZIONE DI MAGAZZINO
            strSQL = "SELECT ce_annocoll, ce_progrcoll, ce_codtcon, ce_codpcam, ce_codclaq, ce_codlivq," & _
                " ce_dtcontr, ce_qtadacon, ce_qtacontr, ce_result, ce_qtanconf, ce_insdati, ce_trattato," & _
                " ce_rilev, ce_codtdif, ce_numdif," & _
                " tb_destcon as xx_codtcon, tb_despcam as xx_codpcam, tb_desclaq as xx_codclaq," & _
                " tb_deslivq as xx_codlivq, tb_destdif as xx_codtdif," & _
                " cm_tipork as xx_tipork, cm_anno as xx_anno, cm_serie as xx_serie," & _
                " cm_numdoc as xx_numdoc, cm_riga as xx_riga, cm_rigaa as xx_rigaa, cm_fase as xx_fase," & _
                " mm_codart as xx_codart, mm_descr as xx_descr, mm_desint as xx_desint, mm_note as xx_note," & _
                " mm_ump as xx_ump, mm_quant as xx_quant," & _
                " mm_ortipo as xx_ortipo, mm_oranno as xx_oranno, mm_orserie as xx_orserie," & _
                " mm_ornum as xx_ornum, mm_orriga as xx_orriga, mm_salcon as xx_flevas," & _
                " mm_commeca as xx_commeca, mm_lotto as xx_lotto," & _
                " tm_conto as xx_conto, tm_datdoc as xx_datdoc, 0 as xx_orfase," & _
                " 0 as xx_codlavo, 0 as xx_codcent, 0 as xx_codcope, 0 as xx_qtascart," & _
                " mm_causale as xx_causale" & _
                " FROM (((((((testmag" & _
                " INNER JOIN movmag ON testmag.codditt = movmag.codditt" & _
                " AND testmag.tm_tipork = movmag.mm_tipork" & _
                " AND testmag.tm_serie = movmag.mm_serie" & _
                " AND testmag.tm_anno = movmag.mm_anno" & _
                " AND testmag.tm_numdoc = movmag.mm_numdoc)" & _
                " INNER JOIN keycoll ON keycoll.codditt = movmag.codditt" & _
                " AND keycoll.cm_tipork = movmag.mm_tipork" & _
                " AND keycoll.cm_anno = movmag.mm_anno" & _
                " AND keycoll.cm_serie = movmag.mm_serie" & _
                " AND keycoll.cm_numdoc = movmag.mm_numdoc" & _
                " AND keycoll.cm_riga = movmag.mm_riga)" & _
                " INNER JOIN collaudi ON collaudi.codditt = keycoll.codditt" & _
                " AND collaudi.ce_progrcoll = keycoll.cm_progrcoll" & _
                " AND collaudi.ce_annocoll = keycoll.cm_annocoll)" & _
                " LEFT JOIN tabtcon ON collaudi.codditt = tabtcon.codditt" & _
                " AND collaudi.ce_codtcon = tabtcon.tb_codtcon)" & _
                " LEFT JOIN tabpcam ON collaudi.codditt = tabpcam.codditt" & _
                " AND collaudi.ce_codpcam = tabpcam.tb_codpcam)" & _
                " LEFT JOIN tabclaq ON collaudi.codditt = tabclaq.codditt" & _
                " AND collaudi.ce_codclaq = tabclaq.tb_codclaq)" & _
                " LEFT JOIN tablivq ON collaudi.codditt = tablivq.codditt" & _
                " AND collaudi.ce_codlivq = tablivq.tb_codlivq)" & _
                " LEFT JOIN tabtdif ON collaudi.codditt = tabtdif.codditt" & _
                " AND collaudi.ce_codtdif = tabtdif.tb_codtdif" & _
                strWHERE
            ' The article and commeca filters are appended after strWHERE rather than inside it,
            ' because the column names differ between the halves: mm_ here and lce_ in the lavcent
            ' half.
            If strCodart.Trim <> "" Then strSQL = strSQL & _
                " AND mm_codart = " & CLN__STD.CStrSQL(strCodart)
            If lCommeca <> 0 Then strSQL = strSQL & _
                " AND mm_commeca = " & lCommeca

            ' UNION ALL keeps every row of both halves. A record linked through both movmag and
            ' lavcent appears once for each link.
            strSQL = strSQL & _
                " UNION ALL"

            'LAVORAZIONE
            strSQL = strSQL & _
                " SELECT ce_annocoll, ce_progrcoll, ce_codtcon, ce_codpcam, ce_codclaq, ce_codlivq," & _
                " ce_dtcontr, ce_qtadacon, ce_qtacontr, ce_result, ce_qtanconf, ce_insdati, ce_trattato," & _
                " ce_rilev, ce_codtdif, ce_numdif," & _
                " tb_destcon as xx_codtcon, tb_despcam as xx_codpcam, tb_desclaq as xx_codclaq," & _
                " tb_deslivq as xx_codlivq, tb_destdif as xx_codtdif," & _
                " cm_tipork as xx_tipork, cm_anno as xx_anno, cm_serie as xx_serie," & _
                " cm_numdoc as xx_numdoc, cm_riga as xx_riga, cm_rigaa as xx_rigaa, cm_fase as xx_fase," & _
                " lce_codart as xx_codart, ar_descr as xx_descr, ar_desint as xx_desint, lce_note as xx_note," & _
                " ar_unmis as xx_ump, lce_qtaes as xx_quant," & _
                " lce_ortipo as xx_ortipo, lce_oranno as xx_oranno, lce_orserie as xx_orserie," & _
                " lce_ornum as xx_ornum, lce_orriga as xx_orriga, lce_flevas as xx_flevas," & _
                " lce_commeca as xx_commeca, 0 as xx_lotto," & _
                " tm_conto as xx_conto, tm_datdoc as xx_datdoc," & _
                " lce_orfase as xx_orfase, lce_codlavo as xx_codlavo," & _
                " lce_codcent as xx_codcent, lce_codcope as xx_codcope," & _
                " lce_qtascart as xx_qtascart, 0 as xx_causale" & _
                " FROM ((((((((collaudi" & _
                " INNER JOIN keycoll ON collaudi.codditt = keycoll.codditt" & _
                " AND collaudi.ce_annocoll = keycoll.cm_annocoll" & _
                " AND collaudi.ce_progrcoll = keycoll.cm_progrcoll)" & _
                " INNER JOIN lavcent ON keycoll.codditt = lavcent.codditt" & _
                " AND keycoll.cm_tipork = lavcent.lce_tipork" & _
                " AND keycoll.cm_anno = lavcent.lce_anno" & _
                " AND keycoll.cm_serie = lavcent.lce_serie" & _
                " AND keycoll.cm_numdoc = lavcent.lce_numdoc" & _
                " AND keycoll.cm_riga = lavcent.lce_riga" & _
                " AND keycoll.cm_rigaa = lavcent.lce_rigaa)" & _
                " INNER JOIN artico ON lavcent.codditt = artico.codditt" & _
                " AND lavcent.lce_codart = artico.ar_codart)" & _
                " INNER JOIN testmag ON lavcent.codditt = testmag.codditt" & _
                " AND lavcent.lce_numdoc = testmag.tm_numdoc" & _
                " AND lavcent.lce_serie = testmag.tm_serie" & _
                " AND lavcent.lce_anno = testmag.tm_anno" & _
                " AND lavcent.lce_tipork = testmag.tm_tipork)" & _
                " LEFT JOIN tabtcon ON collaudi.codditt = tabtcon.codditt" & _
                " AND collaudi.ce_codtcon = tabtcon.tb_codtcon)" & _
                " LEFT JOIN tabpcam ON collaudi.codditt = tabpcam.codditt" & _
                " AND collaudi.ce_codpcam = tabpcam.tb_codpcam)" & _
                " LEFT JOIN tabclaq ON collaudi.codditt = tabclaq.codditt" & _
                " AND collaudi.ce_codclaq = tabclaq.tb_codclaq)" & _
                " LEFT JOIN tablivq ON collaudi.codditt = tablivq.codditt" & _
                " AND collaudi.ce_codlivq = tablivq.tb_codlivq)" & _
                " LEFT JOIN tabtdif ON collaudi.codditt = tabtdif.codditt" & _
                " AND collaudi.ce_codtdif = tabtdif.tb_codtdif" & strWHERE
            If strCodart.Trim <> "" Then strSQL = strSQL & _
                " AND lce_codart = " & CLN__STD.CStrSQL(strCodart)
            If lCommeca <> 0 Then strSQL = strSQL & _
                " AND lce_commeca = " & lCommeca

            ' The result table is named COLLAUDI. There is no ORDER BY, so row order is whatever
            ' the database returns. True is returned even when no row matches.
            dsOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "COLLAUDI")
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    'COLLSOTL?--------------------------------------------------------------------------------------
    Public Overridable Function GetCollsotl(ByVal strDitta As String, ByVal nAnnocoll As Integer, ByVal lProgrcoll As Integer, ByRef dsOut As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            ' collsotl.* keeps all stored columns, and the joined tb_destdif comes along as
            ' xx_codtdif. SalvaCollaudi builds its collsotl INSERT from the COLLSOTL table through
            ' GetQueryInsertField with the csl_ prefix.
            strSQL = "SELECT collsotl.*, tb_destdif as xx_codtdif" & _
                " FROM collsotl" & _
                " LEFT JOIN tabtdif ON collsotl.codditt = tabtdif.codditt" & _
                " AND collsotl.csl_codtdif = tabtdif.tb_codtdif" & _
                " WHERE collsotl.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND csl_annocoll = " & nAnnocoll & _
                " AND csl_progrcoll = " & lProgrcoll & _
                " ORDER BY collsotl.codditt, csl_annocoll, csl_progrcoll, csl_sottolotto"
            ' The result table is named COLLSOTL. True is returned even when the record has no
            ' sublots.
            dsOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "COLLSOTL")
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    'VALCOLL
    'vengono presi tutti i risultati che sono stati messi sul colloudio
    Public Overridable Function GetValcoll(ByVal strDitta As String, ByVal nAnnocoll As Integer, ByVal lProgrcoll As Integer, ByVal nCodtcon As Integer, _
        ByRef dsOut As DataSet) As Boolean
        Dim dt As New DataTable
        Dim nI As Integer = 0
        Dim strSQL As String = ""
        Try
            ' Two text columns cast from an empty string, xx_valore and xx_valcombo, are added to
            ' every row. The loops below fill them with display text while the stored alv_ columns
            ' keep their values.
            strSQL = "SELECT *, Cast('' As Text) as xx_valore, Cast('' As Text) as xx_valcombo FROM valcoll" & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND alv_annocoll = " & nAnnocoll & _
                " AND alv_progrcoll = " & lProgrcoll & _
                " ORDER BY codditt, alv_annocoll, alv_progrcoll, alv_ncampo, avl_sottolotto"
            dsOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "VALCOLL")
            ' First pass: each row's stored value is copied as text into xx_valore, chosen by
            ' alv_tipcamp. A number comes from alv_valdouble, a date from alv_valdata in short
            ' date form, and a string from alv_valtext. Combo rows are left for the second pass.
            For nI = 0 To dsOut.Tables("VALCOLL").Rows.Count - 1
                Select Case CLN__STD.NTSCInt(dsOut.Tables("VALCOLL").Rows(nI).Item("alv_tipcamp"))
                    Case eTipcamp.TYPEcampDOUBLE
                        dsOut.Tables("VALCOLL").Rows(nI).Item("xx_valore") = CLN__STD.NTSCStr(dsOut.Tables("VALCOLL").Rows(nI).Item("alv_valdouble"))
                    Case eTipcamp.TYPEcampDATE
                        ' A blank stored date is shown as the default date built by IntSetDate
                        ' rather than as an empty cell.
                        If CLN__STD.NTSCStr(dsOut.Tables("VALCOLL").Rows(nI).Item("alv_valdata")).Trim = "" Then
                            dsOut.Tables("VALCOLL").Rows(nI).Item("xx_valore") = CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")).ToShortDateString
                        Else
                            dsOut.Tables("VALCOLL").Rows(nI).Item("xx_valore") = CLN__STD.NTSCDate(dsOut.Tables("VALCOLL").Rows(nI).Item("alv_valdata")).ToShortDateString
                        End If
                    Case eTipcamp.TYPEcampSTRING
                        dsOut.Tables("VALCOLL").Rows(nI).Item("xx_valore") = CLN__STD.NTSCStr(dsOut.Tables("VALCOLL").Rows(nI).Item("alv_valtext"))
                End Select
            Next nI
            ' AcceptChanges marks the filled display values as unchanged, so the rows do not look
            ' edited to code that checks RowState.
            dsOut.Tables("VALCOLL").AcceptChanges()
            ' Second pass: combo rows get a description looked up one query per row, and date and
            ' string rows get their result reset.
            For nI = 0 To dsOut.Tables("VALCOLL").Rows.Count - 1
                Select Case CLN__STD.NTSCInt(dsOut.Tables("VALCOLL").Rows(nI).Item("alv_tipcamp"))
                    Case eTipcamp.TYPEcampCOMBO
                        '              ESEMPIO SELECT -> comtcon.vt_codtcon = 2 AND comtcon.vt_ncampo=2, 
                        '              poi passo busco in comtcon il valore della desc_mul che corrisponde e lo metto nella valgrid
                        strSQL = "SELECT TOP 1 vt_desval FROM comtcon" & _
                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND vt_codtcon = " & nCodtcon & _
                        " AND vt_ncampo = " & CLN__STD.NTSCInt(dsOut.Tables("VALCOLL").Rows(nI).Item("alv_ncampo")) & _
                        " AND vt_valore = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dsOut.Tables("VALCOLL").Rows(nI).Item("alv_valcombo"))) & _
                        " ORDER BY vt_codtcon, vt_ncampo, vt_item"
                        dt = Me.OpenRecordset(strSQL)
                        If dt.Rows.Count > 0 Then
                            dsOut.Tables("VALCOLL").Rows(nI).Item("xx_valcombo") = CLN__STD.NTSCStr(dt.Rows(0).Item("vt_desval"))
                        Else
                            ' With no match, xx_valcombo is set to a single space rather than left
                            ' empty.
                            dsOut.Tables("VALCOLL").Rows(nI).Item("xx_valcombo") = " "
                        End If
                        dt.Clear() : dt.Dispose()
                    Case eTipcamp.TYPEcampDATE, eTipcamp.TYPEcampSTRING
                        ' Date and string rows get a single-space alv_result. SalvaCollaudi writes
                        ' 'C' for any alv_result that is blank after trimming, and a single space
                        ' is.
                        dsOut.Tables("VALCOLL").Rows(nI).Item("alv_result") = " "
                End Select
            Next nI
            ' Second AcceptChanges, for the combo descriptions and results set in this loop.
            dsOut.Tables("VALCOLL").AcceptChanges()
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dt.Clear() : dt.Dispose()
        End Try
    End Function

    'COMTCON - prendo da comtcon tutte le possibili descrizioni del campo valcombo
    Public Overridable Function GetValoriCombo(ByVal strDitta As String, ByVal nCodtcon As Integer, ByVal nNcampo As Integer, _
        ByRef dsOut As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            ' Rows whose vt_valore or vt_desval is a single space are excluded. The rows that
            ' RisultatoDouble reads require both to be a single space, so none of them appear
            ' here. What remains are coded options, in vt_item order.
            strSQL = "SELECT vt_valore, vt_desval FROM comtcon" & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND vt_codtcon = " & nCodtcon & _
                " AND vt_ncampo = " & nNcampo & _
                " AND vt_valore <> ' '" & _
                " AND vt_desval <> ' '" & _
                " ORDER BY vt_codtcon, vt_ncampo, vt_item"
            ' The result table is named VALCOMBO. True is returned even when the field has no
            ' options.
            dsOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "VALCOMBO")
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function


    'COMTCON e CAMTCON  - prendo tutti i valori di valcombo delle combo dei test
    Public Overridable Function RiempiValcombo(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' Returns the coded options of every test and field of the company in a single table,
            ' sorted by description rather than by test. The inner join keeps only comtcon rows
            ' whose field exists in camtcon. vt_codtcon and vt_ncampo are included so the rows can
            ' be told apart by field.
            strSQL = "SELECT vt_valore, vt_desval, vt_codtcon, vt_ncampo FROM camtcon " & _
                    "INNER JOIN comtcon ON camtcon.codditt = comtcon.codditt AND camtcon.ct_codtcon = comtcon.vt_codtcon AND camtcon.ct_ncampo = comtcon.vt_ncampo " & _
                    "WHERE camtcon.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND vt_valore <> ' ' AND vt_desval <> ' ' " & _
                    "ORDER BY vt_desval"

            dttOut = Me.OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function


    'COMTCON
    Public Overridable Function RisultatoDouble(ByVal strDitta As String, ByVal nCodtcon As Integer, ByVal nNcampo As Integer, _
        ByVal dValore As Decimal, ByRef strResult As String) As Boolean
        Dim dt As New DataTable
        Dim strSQL As String = ""
        Try
            ' Cleared first, so a False return leaves an empty string.
            strResult = ""
            ' Range rows are those with vt_valore and vt_desval both a single space. vt_quant1 and
            ' vt_quant2 are inclusive bounds, and the first row by vt_item whose range contains
            ' dValore supplies vt_result. Example: ranges 0–10 and 10–20 both contain 10, so
            ' vt_item order decides which result is returned.
            strSQL = "SELECT TOP 1 vt_result FROM comtcon" & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND vt_codtcon = " & nCodtcon & _
                " AND vt_ncampo = " & nNcampo & _
                " AND vt_valore = ' '" & _
                " AND vt_desval = ' '" & _
                " AND vt_quant1 <= " & CLN__STD.CDblSQL(dValore) & _
                " AND vt_quant2 >= " & CLN__STD.CDblSQL(dValore) & _
                " ORDER BY vt_codtcon, vt_ncampo, vt_item"
            dt = Me.OpenRecordset(strSQL)
            If dt.Rows.Count = 0 Then Return False
            strResult = CLN__STD.NTSCStr(dt.Rows(0).Item("vt_result"))
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dt.Clear() : dt.Dispose()
        End Try
    End Function

    'COMTCON
    Public Overridable Function RisultatoCombo(ByVal strDitta As String, ByVal nCodtcon As Integer, ByVal nNcampo As Integer, _
        ByVal strValore As String, ByRef strResult As String) As Boolean
        Dim dt As New DataTable
        Dim strSQL As String = ""
        Try
            ' Cleared first, so a False return leaves an empty string.
            strResult = ""
            ' Exact match on the stored code among option rows, those with a non-blank vt_valore
            ' and vt_desval. Because of the vt_valore <> ' ' term, a strValore of a single space
            ' can never match.
            strSQL = "SELECT TOP 1 vt_result FROM comtcon" & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND vt_codtcon = " & nCodtcon & _
                " AND vt_ncampo = " & nNcampo & _
                " AND (vt_valore <> ' ' AND vt_valore = " & CLN__STD.CStrSQL(strValore) & _
                ") AND vt_desval <> ' '" & _
                " ORDER BY vt_codtcon, vt_ncampo, vt_item"
            dt = Me.OpenRecordset(strSQL)
            If dt.Rows.Count = 0 Then Return False
            strResult = CLN__STD.NTSCStr(dt.Rows(0).Item("vt_result"))
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dt.Clear() : dt.Dispose()
        End Try
    End Function

    'ARTFASI
    Public Overridable Function RitornaFase(ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer) As String
        Dim dt As New DataTable
        Dim strSQL As String = ""
        Dim strRitorno As String = ""
        Try
            ' No TOP or ORDER BY. If several rows exist for the article and phase, the first one
            ' returned is used.
            strSQL = "SELECT af_descr FROM artfasi" & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND af_codart = " & CLN__STD.CStrSQL(strCodart) & _
                " AND af_fase = " & nFase
            dt = Me.OpenRecordset(strSQL)
            ' With no artfasi row the result is "0", not the phase number. A found row gives the
            ' number alone, or "number - description" when the trimmed description is not blank.
            ' Example: phase 3 described as X gives "3 - X".
            If dt.Rows.Count = 0 Then
                strRitorno = "0"
            Else
                strRitorno = nFase.ToString
                If CLN__STD.NTSCStr(dt.Rows(0).Item("af_descr")).Trim <> "" Then strRitorno = strRitorno & " - " & CLN__STD.NTSCStr(dt.Rows(0).Item("af_descr")).Trim
            End If

        Catch ex As Exception
            ' The error is logged through GestError and not rethrown. The method then returns
            ' whatever strRitorno held, which is the empty string if the failure happened before
            ' it was set.
            Dim strErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            dt.Clear() : dt.Dispose()
        End Try

        Return strRitorno
    End Function

    'ANALOTTI
    Public Overridable Function RitornaLotto(ByVal strDitta As String, ByVal strCodart As String, ByVal lLotto As Integer) As String
        Dim dt As New DataTable
        Dim strSQL As String = ""
        Dim strRitorno As String = ""
        Try
            strSQL = "SELECT alo_descr, alo_lottox FROM analotti" & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND alo_codart = " & CLN__STD.CStrSQL(strCodart) & _
                " AND alo_lotto = " & lLotto
            dt = Me.OpenRecordset(strSQL)
            ' With no analotti row the result is the empty string. A found row gives the trimmed
            ' alo_lottox and alo_descr joined by " - ", even when the description is blank.
            If dt.Rows.Count = 0 Then
                strRitorno = ""
            Else
                strRitorno = CLN__STD.NTSCStr(dt.Rows(0).Item("alo_lottox")).Trim & " - " & _
                    CLN__STD.NTSCStr(dt.Rows(0).Item("alo_descr")).Trim
            End If

        Catch ex As Exception
            ' As in RitornaFase, the error is logged and the method returns strRitorno as it
            ' stands.
            Dim strErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            dt.Clear() : dt.Dispose()
        End Try

        Return strRitorno
    End Function
    'COMTCON
    Public Overridable Function RitornaValore(ByVal strDitta As String, ByVal nCodtcon As Integer, ByVal nNcampo As Integer, _
        ByVal strDesval As String, ByRef strValore As String) As Boolean
        Dim dt As New DataTable
        Dim strSQL As String = ""
        Try
            ' Reverse lookup: finds the stored code for a description, comparing both sides
            ' upper-cased and skipping rows with a blank code. strValore is not cleared first, so
            ' a False return leaves the caller's value unchanged.
            strSQL = "SELECT TOP 1 vt_valore FROM comtcon" & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND vt_codtcon = " & nCodtcon & _
                " AND vt_ncampo = " & nNcampo & _
                " AND vt_valore <> ' '" & _
                " AND UPPER(vt_desval) = " & CLN__STD.CStrSQL(strDesval.ToUpper) & _
                " ORDER BY vt_codtcon, vt_ncampo, vt_item"
            dt = Me.OpenRecordset(strSQL)
            If dt.Rows.Count = 0 Then Return False
            strValore = CLN__STD.NTSCStr(dt.Rows(0).Item("vt_valore"))
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dt.Clear() : dt.Dispose()
        End Try
    End Function
    'COMTCON
    Public Overridable Function RitornaValori(ByVal strDitta As String, ByVal nCodtcon As Integer, ByVal nNcampo As Integer, _
        ByVal nTipcamp As Integer, ByRef strValcombo As String, ByRef strDesval As String, ByRef strResult As String) As Boolean
        Dim dt As New DataTable
        Dim strSQL As String = ""
        Try
            ' All three outputs are cleared so that a False return leaves them empty.
            strValcombo = ""
            strDesval = ""
            strResult = ""
            ' There is no filter on the value. For the camtcon field matching test, field number
            ' and type, the first comtcon row by vt_item supplies code, description and result.
            ' The caller therefore gets the field's first listed option. An nTipcamp that differs
            ' from ct_tipcamp makes the lookup return False.
            strSQL = "SELECT TOP 1 vt_valore, vt_desval, vt_result FROM camtcon" & _
                    " INNER JOIN comtcon ON camtcon.codditt = comtcon.codditt" & _
                    " AND camtcon.ct_codtcon = comtcon.vt_codtcon" & _
                    " AND camtcon.ct_ncampo = comtcon.vt_ncampo" & _
                    " WHERE camtcon.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND camtcon.ct_codtcon = " & nCodtcon & _
                    " AND ct_ncampo = " & nNcampo & _
                    " AND ct_tipcamp = " & nTipcamp & _
                    " ORDER BY vt_codtcon, vt_ncampo, vt_item"
            'se è combo devo prendermi il valore che corrisponde y alla desval nella tabella valcoll! 
            '              ESEMPIO SELECT -> comtcon.vt_codtcon = 2 AND comtcon.vt_ncampo=2, 
            '              poi passo busco in comtcon il valore della desc_mul che corrisponde e lo ritorno cosìò,all'assegnadati lo assegno al campo valcombo della valcoll! 
            dt = Me.OpenRecordset(strSQL)
            If dt.Rows.Count = 0 Then Return False
            strValcombo = CLN__STD.NTSCStr(dt.Rows(0).Item("vt_valore"))
            strDesval = CLN__STD.NTSCStr(dt.Rows(0).Item("vt_desval"))
            strResult = CLN__STD.NTSCStr(dt.Rows(0).Item("vt_result"))
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dt.Clear() : dt.Dispose()
        End Try
    End Function

    'COLLAUDI/COLLSOTL/VALCOLL
    Public Overridable Function SalvaCollaudi(ByVal strDitta As String, ByVal nAnnocoll As Integer, ByVal lProgrcoll As Integer, ByVal bDelete As Boolean, _
        ByRef dsCollaudi As DataSet, ByRef dsCollsotl As DataSet, ByRef dsValcoll As DataSet) As Boolean
        Dim nI As Integer = 0
        Dim bOk As Boolean
        Dim strSQL As String = ""
        Dim strValues As String = ""
        Dim rowCollaudi() As DataRow = Nothing
        Try
            'NELLE VARIE TABELLE IL NOME CHIAVE DI COLLAUDI DEVE ESSERE lProgrcoll :( 
            '-------------------SE ELIMINATO----------------
            '------cancello testata VALCOLL
            strSQL = "DELETE FROM valcoll WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND alv_annocoll = " & nAnnocoll & _
                " AND alv_progrcoll = " & lProgrcoll
            Me.Execute(strSQL)

            '------cancello righe COLLSOTL
            strSQL = "DELETE FROM collsotl WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND csl_annocoll = " & nAnnocoll & _
                " AND csl_progrcoll = " & lProgrcoll
            Me.Execute(strSQL)

            '------cancello testata COLLAUDI
            strSQL = "DELETE FROM collaudi WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND ce_annocoll = " & nAnnocoll & _
                " AND ce_progrcoll = " & lProgrcoll
            Me.Execute(strSQL)

            ' With bDelete, the three deletes are the whole job. Otherwise the record is rebuilt
            ' below from the three DataSets.
            If bDelete = True Then Return True

            '---------------------------------------VALCOLL inizio ------------------------

            '-------------------SE INSERIMENTO O MODIFICA HO GIÀ CANCELLATO ELIMINATO NUOVO----------------
            '------aggiorno o inserisco testata COLLAUDI
            rowCollaudi = dsCollaudi.Tables("COLLAUDI").Select("ce_annocoll = " & nAnnocoll.ToString & " AND ce_progrcoll = " & lProgrcoll.ToString)
            ' GetQueryInsertField and GetQueryInsertValue, given the ce_ prefix, build the column
            ' list and the value list from the table and the chosen row.
            strSQL = "INSERT INTO collaudi " & Me.GetQueryInsertField(dsCollaudi.Tables("COLLAUDI"), "ce_") & " VALUES " & Me.GetQueryInsertValue(dsCollaudi.Tables("COLLAUDI"), rowCollaudi(0), "ce_")
            Me.Execute(strSQL)
            ' When ce_insdati is 'S' (compared upper-cased), every movmag row linked to this
            ' record through keycoll gets mm_flelab = 'S'. This method does not clear the flag
            ' when ce_insdati is anything else.
            If CLN__STD.NTSCStr(rowCollaudi(0).Item("ce_insdati")).ToUpper = "S" Then
                '------AGGIORNO FLAG PER COLLEGARE A MOVMAG
                strSQL = "UPDATE movmag SET mm_flelab = 'S' " & _
                    " FROM collaudi INNER JOIN keycoll ON collaudi.codditt = keycoll.codditt " & _
                    " AND collaudi.ce_progrcoll = keycoll.cm_progrcoll AND collaudi.ce_annocoll = keycoll.cm_annocoll INNER JOIN movmag ON keycoll.codditt = movmag.codditt" & _
                    " AND keycoll.cm_riga = movmag.mm_riga AND keycoll.cm_numdoc = movmag.mm_numdoc" & _
                    " AND keycoll.cm_serie = movmag.mm_serie AND keycoll.cm_anno = movmag.mm_anno" & _
                    " AND keycoll.cm_tipork = movmag.mm_tipork" & _
                    " WHERE collaudi.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND collaudi.ce_annocoll = " & rowCollaudi(0).Item("ce_annocoll").ToString() & _
                    " AND ce_progrcoll = " & rowCollaudi(0).Item("ce_progrcoll").ToString()
                Me.Execute(strSQL)
            End If

            '------INSERISCO RIGHE COLLSOTL ORA CHE HO MESSO TESTATA CON LA CHIAVE
            strSQL = "INSERT INTO collsotl " & Me.GetQueryInsertField(dsCollsotl.Tables("COLLSOTL"), "csl_")
            For nI = 0 To dsCollsotl.Tables("COLLSOTL").Rows.Count - 1
                strValues = Me.GetQueryInsertValue(dsCollsotl.Tables("COLLSOTL"), dsCollsotl.Tables("COLLSOTL").Rows(nI), "csl_")
                Me.Execute(strSQL & " VALUES " & strValues)
            Next

            '------inserisco VALCOLL
            If dsValcoll.Tables("VALCOLL").Rows.Count <> 0 Then
                '"alv_sottolotto + campo + sottocampo" rappresentano la chiave
                strSQL = "INSERT INTO valcoll (codditt, alv_annocoll, alv_progrcoll, alv_ncampo, alv_valdouble, alv_valdata," & _
                    " alv_valtext, alv_valcombo, alv_tipcamp, alv_result, alv_codtcon, alv_desval, alv_descamp, avl_sottolotto)"
                For nI = 0 To dsValcoll.Tables("VALCOLL").Rows.Count - 1
                    strValues = " VALUES (" & CLN__STD.CStrSQL(strDitta) & ", " & nAnnocoll & ", " & lProgrcoll & ", " & _
                        CLN__STD.NTSCInt(dsValcoll.Tables("VALCOLL").Rows(nI).Item("alv_ncampo")) & ", " & _
                        CLN__STD.CDblSQL(CLN__STD.NTSCDec(dsValcoll.Tables("VALCOLL").Rows(nI).Item("alv_valdouble"))) & ", "
                    ' An empty alv_valdata is stored as SQL NULL instead of a converted date.
                    If CLN__STD.NTSCStr(dsValcoll.Tables("VALCOLL").Rows(nI).Item("alv_valdata")) <> "" Then
                        strValues = strValues & _
                            CLN__STD.CDataSQL(CLN__STD.NTSCDate(dsValcoll.Tables("VALCOLL").Rows(nI).Item("alv_valdata"))) & ", "
                    Else
                        strValues = strValues & _
                            "NULL, "
                    End If
                    strValues = strValues & CLN__STD.CStrSQL(dsValcoll.Tables("VALCOLL").Rows(nI).Item("alv_valtext")) & ", " & _
                        CLN__STD.CStrSQL(dsValcoll.Tables("VALCOLL").Rows(nI).Item("alv_valcombo")) & ", " & _
                        CLN__STD.NTSCInt(dsValcoll.Tables("VALCOLL").Rows(nI).Item("alv_tipcamp")) & ", "
                    ' A result that is blank after trimming, including the single space set by
                    ' GetValcoll, is stored as 'C'. The two branches differ only in whether a
                    ' space follows the comma.
                    If CLN__STD.NTSCStr(dsValcoll.Tables("VALCOLL").Rows(nI).Item("alv_result")).Trim = "" Then
                        strValues = strValues & "'C',"
                    Else
                        strValues = strValues & CLN__STD.CStrSQL(dsValcoll.Tables("VALCOLL").Rows(nI).Item("alv_result")) & ", "
                    End If
                    ' The values here complete the row in column-list order: alv_codtcon,
                    ' alv_desval, alv_descamp, then avl_sottolotto last. Changing the column list
                    ' means changing this order as well.
                    strValues = strValues & CLN__STD.NTSCInt(dsValcoll.Tables("VALCOLL").Rows(nI).Item("alv_codtcon")) & ", " & _
                        CLN__STD.CStrSQL(dsValcoll.Tables("VALCOLL").Rows(nI).Item("alv_desval")) & ", " & _
                        CLN__STD.CStrSQL(dsValcoll.Tables("VALCOLL").Rows(nI).Item("alv_descamp")) & ", " & _
                        CLN__STD.NTSCInt(dsValcoll.Tables("VALCOLL").Rows(nI).Item("avl_sottolotto"))
                    strValues = strValues & ")"
                    Me.Execute(strSQL & strValues)
                Next
            End If
            '------------------------------------------------VALCOLL FINE------------------------------------

            bOk = True
        Catch ex As Exception
            ' Any failure, from the deletes through the last insert, is logged and reported as a
            ' False return instead of an exception.
            Dim strErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            bOk = False
        End Try

        Return bOk

    End Function

    ''' <summary>
    ''' Finds the collaudi key linked to one lavcent row. keycoll is matched on every document-row
    ''' field, including the sub-row cm_rigaa and the phase cm_fase.
    ''' </summary>
    Public Overridable Function RitornaChiaveCollaudiDaLavcent(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
        ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer, ByVal lRigaa As Integer, ByVal nFase As Integer, _
        ByRef nAnnocoll As Integer, ByRef lProgrcoll As Integer) As Boolean

        Dim dt As New DataTable
        Dim strSQL As String = ""
        Try
            ' Both outputs are zeroed first, so a False return leaves them at 0 and 0.
            nAnnocoll = 0 : lProgrcoll = 0

            strSQL = "SELECT cm_annocoll, cm_progrcoll" & _
                " FROM keycoll" & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND cm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                " AND cm_anno = " & nAnno & _
                " AND cm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                " AND cm_numdoc = " & lNumdoc & _
                " AND cm_riga = " & lRiga & _
                " AND cm_rigaa = " & lRigaa & _
                " AND cm_fase = " & nFase
            ' There is no ORDER BY. If several keycoll rows match, the first one returned supplies
            ' the key.
            dt = Me.OpenRecordset(strSQL)
            If dt.Rows.Count = 0 Then Return False
            nAnnocoll = CLN__STD.NTSCInt(dt.Rows(0).Item("cm_annocoll"))
            lProgrcoll = CLN__STD.NTSCInt(dt.Rows(0).Item("cm_progrcoll"))

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dt.Clear() : dt.Dispose()
        End Try
    End Function

End Class
