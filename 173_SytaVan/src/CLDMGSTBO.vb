' Builds SQL for selecting and printing documents stored as a header table plus a matching row
' table, and supports CRM visibility and saved filters. The header table name comes in as
' strTabella, and the row table name is always derived from it by replacing its first four
' characters with "mov". CheckReports loads the matching document keys into a DataSet table named
' after strTabella; ApriDettaglio then reads one of those rows by position and loads that
' document's header and rows. GetQueryStampaPDF returns the same filter set as SQL text in four
' shapes instead of running it. In the CRM mode selected by bIs15, RiempiTTSUBQCRM must first fill
' TTSUBQCRM for the instance id that the other queries then filter on.
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports SytaVan.CLE_VARGEN


''' <summary>
''' Every public method is Overridable, so a derived class can replace any single query. The larger
''' builders also ask for a custom implementation before building their own SQL.
''' </summary>
Public Class CLDMGSTBO
    Inherits CLD__BASE

    ''' <summary>
    ''' Loads the full header and the rows of the document at index nPosition of
    ''' ds.Tables(strTabella). That table must already hold tm_conto, tm_tipork, tm_anno, tm_serie
    ''' and tm_numdoc, as CheckReports loads them. The header lands in ds under strDettaglioTesta
    ''' and the rows under strDettaglioRighe. Any error, including an nPosition outside the table,
    ''' is rethrown as NTSException together with the last SQL text.
    ''' </summary>
    Public Overridable Function ApriDettaglio(ByVal strDitta As String, ByVal strTabella As String, ByRef ds As DataSet, _
                                    ByVal nPosition As Integer, ByVal strDettaglioTesta As String, _
                                    ByVal strDettaglioRighe As String) As Boolean
        Dim strSQL As String = ""
        Dim strTableRighe As String

        Try
            ' Example: strTabella "testmag" gives Substring(4) = "mag", and so "movmag". A name
            ' shorter than four characters throws here and reaches the Catch with an empty strSQL.
            strTableRighe = "mov" & strTabella.Substring(4)

            ' The header query reads the document key back from the selected row. tm_totdocnoomag
            ' is computed in SQL as tm_totdoc minus tm_totomag, so 1200 and 200 give 1000. Both
            ' joins are INNER, so a header whose tm_conto has no anagra row, or whose tm_codpaga
            ' has no tabpaga row, returns nothing.
            strSQL = "SELECT tm_riferim, tm_datdoc, tm_numpar, tm_alfpar, tm_datpar, tm_codpaga, tm_scont1, tm_scont2, tm_scopag," & _
                      " tm_totdoc, tm_flfatt, tm_totomag, (tm_totdoc - tm_totomag) As tm_totdocnoomag, an_descr1, tb_despaga" & _
                      " FROM (" & strTabella & _
                      " INNER JOIN anagra ON (" & strTabella & ".codditt = anagra.codditt) AND (" & strTabella & ".tm_conto = anagra.an_conto)) INNER JOIN tabpaga ON " & strTabella & ".tm_codpaga = tabpaga.tb_codpaga" & _
                      " WHERE " & strTabella & ".codditt = " & CStrSQL(strDitta) & _
                              " AND tm_conto = " & CStrSQL(ds.Tables(strTabella).Rows(nPosition)("tm_conto")) & _
                              " AND tm_tipork = " & CStrSQL(ds.Tables(strTabella).Rows(nPosition)("tm_tipork")) & _
                              " AND tm_anno = " & NTSCInt(ds.Tables(strTabella).Rows(nPosition)("tm_anno")) & _
                              " AND tm_serie = " & CStrSQL(ds.Tables(strTabella).Rows(nPosition)("tm_serie")) & _
                              " AND tm_numdoc = " & NTSCInt(ds.Tables(strTabella).Rows(nPosition)("tm_numdoc"))
            ' The result is stored in ds under strDettaglioTesta, which is where the count check
            ' below reads it.
            OpenRecordset(strSQL, , strDettaglioTesta, ds)

            ' The rows query matches on codditt, tipork, anno, serie and numdoc, but not on the
            ' account. All three joins are LEFT, so a row with no matching tabciva, artfasi or
            ' analotti entry still appears, with NULL descriptions. The analotti field alo_lottox
            ' comes back as xx_lottox, and rows are ordered by mm_riga.
            strSQL = "SELECT mm_causale, mm_codart, mm_descr, mm_quant, mm_prezzo, mm_scont1, mm_scont2, mm_scont3, mm_scont4, mm_scont5, mm_scont6, mm_codiva, tb_desciva, mm_fase, af_descr, mm_lotto, mm_commeca, mm_subcommeca, analotti.alo_lottox as xx_lottox" & _
                      " FROM ((" & strTableRighe & _
                      " LEFT JOIN tabciva ON " & strTableRighe & ".mm_codiva = tabciva.tb_codciva) LEFT JOIN artfasi ON " & strTableRighe & ".codditt = artfasi.codditt AND " & strTableRighe & ".mm_codart = artfasi.af_codart AND " & strTableRighe & ".mm_fase = artfasi.af_fase) LEFT JOIN analotti ON " & strTableRighe & ".codditt = analotti.codditt AND " & strTableRighe & ".mm_codart = analotti.alo_codart AND " & strTableRighe & ".mm_lotto = analotti.alo_lotto" & _
                      " WHERE " & strTableRighe & ".codditt = " & CStrSQL(strDitta) & _
                              " AND mm_tipork = " & CStrSQL(ds.Tables(strTabella).Rows(nPosition)("tm_tipork")) & _
                              " AND mm_anno = " & NTSCInt(ds.Tables(strTabella).Rows(nPosition)("tm_anno")) & _
                              " AND mm_serie = " & CStrSQL(ds.Tables(strTabella).Rows(nPosition)("tm_serie")) & _
                              " AND mm_numdoc = " & NTSCInt(ds.Tables(strTabella).Rows(nPosition)("tm_numdoc")) & _
                      " ORDER BY mm_riga"
            OpenRecordset(strSQL, , strDettaglioRighe, ds)

            ' And is used, not AndAlso, so both counts are evaluated and both tables must exist in
            ' ds. A header with no rows, or rows with no header, still counts as found; False
            ' comes only when both are empty.
            If ds.Tables(strDettaglioTesta).Rows.Count = 0 And ds.Tables(strDettaglioRighe).Rows.Count = 0 Then Return False
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL))
        End Try
    End Function

    ''' <summary>
    ''' Forwards every argument unchanged and passes 0 for nCodlsel, so no listsel restriction is
    ''' applied. This overload has no custom-function check of its own; that check happens in the
    ''' overload it calls.
    ''' </summary>
    Public Overridable Function CheckReports(ByVal strDitta As String, ByRef ds As DataSet, ByVal strTabella As String, _
                        ByVal nDaconto As Integer, ByVal nAconto As Integer, ByVal nAnno As Integer, ByVal strSerie As String, _
                        ByVal dateDatini As Date, ByVal dateDatfin As Date, ByVal nDanumdoc As Integer, ByVal nAnumdoc As Integer, _
                        ByVal nCommecaini As Integer, ByVal nCommecafin As Integer, ByVal bSeldocumenti As Boolean, _
                        ByVal strTipork As String, ByVal nTipobf As Integer, ByVal nCoddest As Integer, ByVal nCodagen As Integer, _
                        ByVal nCodagen2 As Integer, ByVal bBolleFatturateEntrambe As Boolean, ByVal opBolleFatturate As Boolean, _
                        ByVal bVistatiEntrambi As Boolean, ByVal bVistati As Boolean, ByVal bFlcontEntrambe As Boolean, _
                        ByVal bFlcont As Boolean, ByVal strCodcfam As String, ByVal bModTCO As Boolean, ByVal bSelAnnoStag As Boolean, _
                        ByVal nAnnotco As Integer, ByVal nCodstag As Integer, ByVal strQuery As String, ByVal bFlevas As Boolean, _
                        ByVal nTippaga As Integer, ByVal bModuloCRM As Boolean, ByVal bAmm As Boolean, ByVal strAccvis As String, _
                        ByVal strAccmod As String, ByVal strRegvis As String, ByVal strRegmod As String, ByVal bIsCRMUser As Boolean, _
                        ByVal lCodorgaOperat As Integer, ByVal nTiporeport As Integer, ByVal bCaricaDatiPerGriglia As Boolean, _
                        ByVal bIs15 As Boolean, ByVal nCodcageAccdito As Integer, ByVal lIITtsubqcrm As Integer) As Boolean
        Try
            Return CheckReports(strDitta, ds, strTabella, nDaconto, nAconto, nAnno, strSerie, dateDatini, dateDatfin, nDanumdoc, nAnumdoc, nCommecaini, _
                        nCommecafin, bSeldocumenti, strTipork, nTipobf, nCoddest, nCodagen, nCodagen2, bBolleFatturateEntrambe, _
                        opBolleFatturate, bVistatiEntrambi, bVistati, bFlcontEntrambe, bFlcont, strCodcfam, bModTCO, bSelAnnoStag, _
                        nAnnotco, nCodstag, strQuery, bFlevas, nTippaga, bModuloCRM, bAmm, strAccvis, strAccmod, _
                        strRegvis, strRegmod, bIsCRMUser, lCodorgaOperat, nTiporeport, bCaricaDatiPerGriglia, bIs15, nCodcageAccdito, lIITtsubqcrm, 0)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me))
        End Try
    End Function

    ''' <summary>
    ''' Builds and runs the document selection query and replaces ds with a new DataSet. Its table
    ''' strTabella holds one row per matching document key plus tm_flagiva_1. Range and flag
    ''' arguments left at their "no filter" sentinels add no predicate. The method always returns
    ''' True when it completes; errors are rethrown as NTSException with the SQL built so far.
    ''' </summary>
    Public Overridable Function CheckReports(ByVal strDitta As String, ByRef ds As DataSet, ByVal strTabella As String, _
                        ByVal nDaconto As Integer, ByVal nAconto As Integer, ByVal nAnno As Integer, ByVal strSerie As String, _
                        ByVal dateDatini As Date, ByVal dateDatfin As Date, ByVal nDanumdoc As Integer, ByVal nAnumdoc As Integer, _
                        ByVal nCommecaini As Integer, ByVal nCommecafin As Integer, ByVal bSeldocumenti As Boolean, _
                        ByVal strTipork As String, ByVal nTipobf As Integer, ByVal nCoddest As Integer, ByVal nCodagen As Integer, _
                        ByVal nCodagen2 As Integer, ByVal bBolleFatturateEntrambe As Boolean, ByVal opBolleFatturate As Boolean, _
                        ByVal bVistatiEntrambi As Boolean, ByVal bVistati As Boolean, ByVal bFlcontEntrambe As Boolean, _
                        ByVal bFlcont As Boolean, ByVal strCodcfam As String, ByVal bModTCO As Boolean, ByVal bSelAnnoStag As Boolean, _
                        ByVal nAnnotco As Integer, ByVal nCodstag As Integer, ByVal strQuery As String, ByVal bFlevas As Boolean, _
                        ByVal nTippaga As Integer, ByVal bModuloCRM As Boolean, ByVal bAmm As Boolean, ByVal strAccvis As String, _
                        ByVal strAccmod As String, ByVal strRegvis As String, ByVal strRegmod As String, ByVal bIsCRMUser As Boolean, _
                        ByVal lCodorgaOperat As Integer, ByVal nTiporeport As Integer, ByVal bCaricaDatiPerGriglia As Boolean, _
                        ByVal bIs15 As Boolean, ByVal nCodcageAccdito As Integer, ByVal lIITtsubqcrm As Integer, _
                        ByVal nCodlsel As Integer) As Boolean
        Dim strSQL As String = ""
        Dim strTableRighe As String = ""
        Dim alParam As ArrayList
        Dim objRet As Object = Nothing
        Dim i As Integer

        ' alParam holds the arguments in declaration order, so a custom implementation finds ds at
        ' index 1. Inserting a parameter would shift every later index.
        Try
            'SE CUSTOM ESEGUO LA STORED
            alParam = New ArrayList(New Object() {strDitta, ds, strTabella, nDaconto, nAconto, nAnno, strSerie, dateDatini, dateDatfin, nDanumdoc, nAnumdoc, nCommecaini, nCommecafin, bSeldocumenti, strTipork, nTipobf, nCoddest, nCodagen, nCodagen2, bBolleFatturateEntrambe, opBolleFatturate, bVistatiEntrambi, bVistati, bFlcontEntrambe, bFlcont, strCodcfam, bModTCO, bSelAnnoStag, nAnnotco, nCodstag, strQuery, bFlevas, nTippaga, bModuloCRM, bAmm, strAccvis, strAccmod, strRegvis, strRegmod, bIsCRMUser, lCodorgaOperat, nTiporeport, bCaricaDatiPerGriglia, bIs15, nCodcageAccdito, lIITtsubqcrm, nCodlsel})
            ' When a custom implementation handles the call, its DataSet is read back from alParam
            ' slot 1 and its result from objRet. None of the SQL below runs in that case.
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), alParam, objRet) Then
                ds = CType(alParam.Item(1), DataSet)
                Return CBool(objRet)
            End If


            ' The row table is LEFT JOINed below, so predicates on its columns can be evaluated,
            ' including any that arrive through strQuery.
            strTableRighe = "mov" & strTabella.Substring(4)

            ' The grid variant also LEFT JOINs artfasi on the row table; otherwise both branches
            ' produce the same FROM clause. The row join repeats a header once per row, so the
            ' GROUP BY added at the end collapses the result back to one line per document.
            If bCaricaDatiPerGriglia Then
                strSQL = "SELECT tm_conto, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_flagiva_1  FROM " & strTabella & _
                            " LEFT JOIN " & strTableRighe & " ON " & strTabella & ".codditt = " & strTableRighe & ".codditt AND " & _
                                                        strTabella & ".tm_tipork = " & strTableRighe & ".mm_tipork AND " & _
                                                        strTabella & ".tm_anno = " & strTableRighe & ".mm_anno AND " & _
                                                        strTabella & ".tm_serie = " & strTableRighe & ".mm_serie AND " & _
                                                        strTabella & ".tm_numdoc = " & strTableRighe & ".mm_numdoc" & _
                                                        " INNER JOIN anagra ON " & strTabella & ".codditt = anagra.codditt AND " & strTabella & ".tm_conto = anagra.an_conto" & _
                                                        " INNER JOIN tabpaga ON " & strTabella & ".tm_codpaga = tabpaga.tb_codpaga" & _
                                                        " LEFT JOIN artfasi ON " & strTableRighe & ".codditt = artfasi.codditt AND " & strTableRighe & ".mm_codart = artfasi.af_codart AND " & strTableRighe & ".mm_fase = artfasi.af_fase"
            Else
                strSQL = "SELECT tm_conto, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_flagiva_1 FROM " & strTabella
                strSQL = strSQL & " LEFT JOIN " & strTableRighe & " ON " & strTabella & ".codditt = " & strTableRighe & ".codditt AND " & _
                                                        strTabella & ".tm_tipork = " & strTableRighe & ".mm_tipork AND " & _
                                                        strTabella & ".tm_anno = " & strTableRighe & ".mm_anno AND " & _
                                                        strTabella & ".tm_serie = " & strTableRighe & ".mm_serie AND " & _
                                                        strTabella & ".tm_numdoc = " & strTableRighe & ".mm_numdoc" & _
                                                        " INNER JOIN anagra ON " & strTabella & ".codditt = anagra.codditt AND " & strTabella & ".tm_conto = anagra.an_conto" & _
                                                        " INNER JOIN tabpaga ON " & strTabella & ".tm_codpaga = tabpaga.tb_codpaga"
            End If


            ' TTSUBQCRM is joined only in the bIs15 CRM mode, the one case that later filters on
            ' TTSUBQCRM.instid. The join keys are conto and coddest, so a document whose
            ' destination has no TTSUBQCRM row drops out once that filter applies.
            If bModuloCRM And bIsCRMUser And bIs15 Then
                strSQL = strSQL & " LEFT JOIN TTSUBQCRM ON TTSUBQCRM.codditt = " & strTabella & ".codditt AND TTSUBQCRM.sc_conto = " & strTabella & ".tm_conto AND TTSUBQCRM.sc_coddest = " & strTabella & ".tm_coddest"
            End If
            ' codditt and tm_anno are always filtered, and every later predicate is appended with
            ' AND.
            strSQL = strSQL & " WHERE " & strTabella & ".codditt = " & CStrSQL(strDitta) & _
                                    " AND tm_anno = " & nAnno

            ' 0 and 999999999 are the whole-range sentinels, and the BETWEEN is added only when
            ' either end differs. Example: 0 to 999999999 adds nothing, while nDaconto 100 adds
            ' tm_conto BETWEEN 100 AND 999999999.
            If nDaconto <> 0 Or nAconto <> 999999999 Then
                strSQL = strSQL & " AND tm_conto BETWEEN " & nDaconto & " AND " & nAconto
            End If

            ' The date range is skipped only when it equals exactly 01/01/1900 to 31/12/2099, with
            ' both sides compared after NTSCDate.
            If NTSCDate(dateDatini) <> NTSCDate(IntSetDate("01/01/1900")) Or _
                 NTSCDate(dateDatfin) <> NTSCDate(IntSetDate("31/12/2099")) Then
                strSQL = strSQL & " AND tm_datdoc BETWEEN " & CDataSQL(dateDatini) & " AND " & CDataSQL(dateDatfin)
            End If

            ' The same sentinel rule applies to document numbers.
            If nDanumdoc <> 0 Or nAnumdoc <> 999999999 Then
                strSQL = strSQL & " AND tm_numdoc BETWEEN " & nDanumdoc & " AND " & nAnumdoc
            End If

            ' The same sentinel rule applies to tm_commeca.
            If nCommecaini <> 0 Or nCommecafin <> 999999999 Then
                strSQL = strSQL & " AND tm_commeca BETWEEN " & nCommecaini & " AND " & nCommecafin
            End If

            ' Only a positive nTippaga filters. tabpaga is always INNER JOINed in this method, so
            ' tb_tippaga is available.
            If nTippaga > 0 Then
                strSQL = strSQL & " AND tabpaga.tb_tippaga = " & nTippaga
            End If

            ' strTipork applies only when bSeldocumenti is set; otherwise documents of every
            ' tm_tipork are included.
            If bSeldocumenti Then
                strSQL = strSQL & " AND tm_tipork = " & CStrSQL(strTipork)
            End If

            ' An empty strSerie means any series. It is compared as given and not trimmed, unlike
            ' strCodcfam below.
            If strSerie <> "" Then
                strSQL = strSQL & " AND tm_serie = " & CStrSQL(strSerie)
            End If


            ' A zero in nTipobf, nCodagen, nCodagen2 or nCoddest means no filter on that column;
            ' any other value is an exact match.
            If nTipobf <> 0 Then
                strSQL = strSQL & " AND tm_tipobf = " & nTipobf
            End If

            If nCodagen <> 0 Then
                strSQL = strSQL & " AND tm_codagen = " & nCodagen
            End If

            If nCodagen2 <> 0 Then
                strSQL = strSQL & " AND tm_codagen2 = " & nCodagen2
            End If

            If nCoddest <> 0 Then
                strSQL = strSQL & " AND tm_coddest = " & nCoddest
            End If

            ' Each three-way choice uses an "Entrambe/Entrambi" flag. When that flag is set, no
            ' predicate is added; otherwise the companion flag picks 'S' or 'N'. Example:
            ' bBolleFatturateEntrambe False with opBolleFatturate True adds tm_flfatt = 'S'.
            If Not bBolleFatturateEntrambe Then
                If opBolleFatturate Then
                    strSQL = strSQL & " AND tm_flfatt = 'S'"
                Else
                    strSQL = strSQL & " AND tm_flfatt = 'N'"
                End If
            End If

            If Not bVistatiEntrambi Then
                If bVistati Then
                    strSQL = strSQL & " AND tm_vistato = 'S'"
                Else
                    strSQL = strSQL & " AND tm_vistato = 'N'"
                End If
            End If

            ' bFlevas is one-sided: True keeps only tm_flevas = 'N', and False adds nothing.
            If bFlevas Then
                strSQL = strSQL & " AND tm_flevas = 'N'"
            End If

            If Not bFlcontEntrambe Then
                If bFlcont Then
                    strSQL = strSQL & " AND tm_flcont = 'S'"
                Else
                    strSQL = strSQL & " AND tm_flcont = 'N'"
                End If
            End If


            ' nTiporeport narrows on tm_valuta and tm_scorpo only in the non-grid load. A value of
            ' 1 keeps valuta 0 with scorpo 'N', 2 keeps valuta above 0 with 'N', and 3 keeps
            ' valuta 0 with 'S'. Any other value adds nothing.
            If Not bCaricaDatiPerGriglia Then
                Select Case nTiporeport
                    Case 1
                        strSQL = strSQL & " AND tm_valuta = 0 AND tm_scorpo = 'N'"
                    Case 2
                        strSQL = strSQL & " AND tm_valuta > 0 AND tm_scorpo = 'N'"
                    Case 3
                        strSQL = strSQL & " AND tm_valuta = 0 AND tm_scorpo = 'S'"
                End Select
            End If


            ' A whitespace-only strCodcfam counts as empty.
            If Trim(strCodcfam) <> "" Then
                strSQL = strSQL & " AND tm_codcfam = " & CStrSQL(strCodcfam)
            End If

            ' Both flags are needed. Then tm_annotco and tm_codstag are each filtered only when
            ' their value is positive.
            If bModTCO And bSelAnnoStag Then
                If nAnnotco > 0 Then strSQL = strSQL & " AND tm_annotco = " & nAnnotco
                If nCodstag > 0 Then strSQL = strSQL & " AND tm_codstag = " & nCodstag
            End If

            ' A positive nCodlsel restricts tm_conto to the accounts listed in listsel under that
            ' code for the same codditt.
            If nCodlsel > 0 Then
                strSQL = strSQL & " AND tm_conto IN (SELECT lse_conto FROM listsel " & _
                                 "WHERE codditt = " & CStrSQL(strDitta) & _
                                 " AND lse_codlsel = " & nCodlsel & ")"
            End If

            ' Without bIs15, a parenthesized OR block keeps anagra rows of an_tipo 'C': all of
            ' them for strAccvis "T", otherwise only those in leads with le_coddest 0. "P" narrows
            ' by le_opinc = lCodorgaOperat and "C" by the integer list in strRegvis. With bAmm,
            ' any other an_tipo passes too. Example: "P" with bAmm gives AND ( (an_tipo = 'C' and
            ' an_conto IN (SELECT ... AND le_opinc = n)) OR an_tipo <> 'C').
            If bModuloCRM And bIsCRMUser Then
                If Not bIs15 Then
                    strSQL = strSQL & " AND ("
                    ' A strAccvis other than "T", "P" or "C" still takes the subquery, but with no
                    ' le_opinc restriction.
                    If strAccvis <> "T" Then
                        strSQL = strSQL & " (an_tipo = 'C' and an_conto IN " & _
                                            "(SELECT an_conto FROM anagra INNER JOIN leads ON anagra.codditt = leads.codditt AND anagra.an_conto = leads.le_conto " & _
                                            "WHERE anagra.codditt = " & CStrSQL(strDitta) & _
                                            " AND leads.le_coddest = 0"
                        Select Case strAccvis
                            Case "P"
                                strSQL = strSQL & " AND le_opinc = " & lCodorgaOperat
                            Case "C"
                                ' strRegvis is rebuilt through ListaInteriSQL, so every element is
                                ' written as an integer.
                                strSQL = strSQL & " AND le_opinc IN (" & ListaInteriSQL(strRegvis) & ")"
                        End Select
                        strSQL = strSQL & ")) "
                    Else
                        strSQL = strSQL & " an_tipo = 'C' "
                    End If

                    If bAmm Then
                        strSQL = strSQL & " OR an_tipo <> 'C'"
                    End If
                    strSQL = strSQL & ")"
                Else

                    ' In bIs15 mode, visibility comes from the TTSUBQCRM rows of this instance id,
                    ' filled beforehand by RiempiTTSUBQCRM with the same lIITtsubqcrm. A non-zero
                    ' nCodcageAccdito also keeps only documents where it appears as tm_codagen or
                    ' tm_codagen2.
                    If nCodcageAccdito <> 0 Then
                        strSQL = strSQL & " AND (tm_codagen = " & nCodcageAccdito & " OR tm_codagen2 = " & nCodcageAccdito & ")"
                    End If
                    strSQL = strSQL & " AND TTSUBQCRM.instid = " & lIITtsubqcrm
                End If
            End If

            ' The "testmag." and "movmag." prefixes are stripped from strQuery first. The call
            ' comes after every fixed predicate and before GROUP BY, so anything it adds to strSQL
            ' lands in the WHERE clause.
            TraduciWhere(strQuery.Replace("testmag.", "").Replace("movmag.", ""), strSQL)
            ' Grouping on the six selected columns turns the rows produced by the row join into
            ' one line per document. The grid keeps key order, while the other load lists
            ' tm_flagiva_1 descending.
            If bCaricaDatiPerGriglia Then
                strSQL &= " GROUP BY tm_conto, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_flagiva_1 ORDER BY tm_tipork, tm_anno, tm_serie, tm_numdoc"
            Else
                strSQL &= " GROUP BY tm_conto, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_flagiva_1 ORDER BY tm_flagiva_1 DESC"
            End If
            ' ds is replaced by the returned DataSet; tables the caller held in the old one are
            ' not carried over.
            ds = OpenRecordset(strSQL, , strTabella, Nothing)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL))
        End Try
    End Function

    ''' <summary>
    ''' Forwards everything and passes empty literals for the per-account and per-agent outputs. A
    ''' caller of this overload therefore receives only the main query and strQueryGetDocUnico. This
    ''' overload has no custom-function check.
    ''' </summary>
    Public Overridable Function GetQueryStampaPDF(ByVal strDitta As String, ByRef ds As DataSet, ByVal strTabella As String, _
                        ByVal nDaconto As Integer, ByVal nAconto As Integer, ByVal nAnno As Integer, ByVal strSerie As String, _
                        ByVal dateDatini As Date, ByVal dateDatfin As Date, ByVal nDanumdoc As Integer, ByVal nAnumdoc As Integer, _
                        ByVal nCommecaini As Integer, ByVal nCommecafin As Integer, ByVal bSeldocumenti As Boolean, _
                        ByVal strTipork As String, ByVal nTipobf As Integer, ByVal nCoddest As Integer, ByVal nCodagen As Integer, _
                        ByVal nCodagen2 As Integer, ByVal bBolleFatturateEntrambe As Boolean, ByVal opBolleFatturate As Boolean, _
                        ByVal bVistatiEntrambi As Boolean, ByVal bVistati As Boolean, ByVal bFlcontEntrambe As Boolean, _
                        ByVal bFlcont As Boolean, ByVal strCodcfam As String, ByVal bModTCO As Boolean, ByVal bSelAnnoStag As Boolean, _
                        ByVal nAnnotco As Integer, ByVal nCodstag As Integer, ByVal strQuery As String, ByVal bFlevas As Boolean, _
                        ByVal nTippaga As Integer, ByVal bModuloCRM As Boolean, ByVal bAmm As Boolean, ByVal strAccvis As String, _
                        ByVal strAccmod As String, ByVal strRegvis As String, ByVal strRegmod As String, ByVal bIsCRMUser As Boolean, _
                        ByVal lCodorgaOperat As Integer, ByRef strQueryGetDocUnico As String, ByVal bIs15 As Boolean, _
                        ByVal nCodcageAccdito As Integer, ByVal lIITtsubqcrm As Integer) As String
        Try
            Return GetQueryStampaPDF(strDitta, ds, strTabella, nDaconto, nAconto, nAnno, strSerie, dateDatini, dateDatfin, _
                            nDanumdoc, nAnumdoc, nCommecaini, nCommecafin, bSeldocumenti, strTipork, nTipobf, nCoddest, nCodagen, _
                            nCodagen2, bBolleFatturateEntrambe, opBolleFatturate, bVistatiEntrambi, bVistati, bFlcontEntrambe, _
                            bFlcont, strCodcfam, bModTCO, bSelAnnoStag, nAnnotco, nCodstag, strQuery, bFlevas, nTippaga, _
                            bModuloCRM, bAmm, strAccvis, strAccmod, strRegvis, strRegmod, bIsCRMUser, lCodorgaOperat, strQueryGetDocUnico, bIs15, nCodcageAccdito, lIITtsubqcrm, "", "")
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me))
        End Try
    End Function

    ''' <summary>
    ''' Checks for a custom implementation, then forwards with bUsaReportStandard False.
    ''' </summary>
    Public Overridable Function GetQueryStampaPDF(ByVal strDitta As String, ByRef ds As DataSet, ByVal strTabella As String, _
                        ByVal nDaconto As Integer, ByVal nAconto As Integer, ByVal nAnno As Integer, ByVal strSerie As String, _
                        ByVal dateDatini As Date, ByVal dateDatfin As Date, ByVal nDanumdoc As Integer, ByVal nAnumdoc As Integer, _
                        ByVal nCommecaini As Integer, ByVal nCommecafin As Integer, ByVal bSeldocumenti As Boolean, _
                        ByVal strTipork As String, ByVal nTipobf As Integer, ByVal nCoddest As Integer, ByVal nCodagen As Integer, _
                        ByVal nCodagen2 As Integer, ByVal bBolleFatturateEntrambe As Boolean, ByVal opBolleFatturate As Boolean, _
                        ByVal bVistatiEntrambi As Boolean, ByVal bVistati As Boolean, ByVal bFlcontEntrambe As Boolean, _
                        ByVal bFlcont As Boolean, ByVal strCodcfam As String, ByVal bModTCO As Boolean, ByVal bSelAnnoStag As Boolean, _
                        ByVal nAnnotco As Integer, ByVal nCodstag As Integer, ByVal strQuery As String, ByVal bFlevas As Boolean, _
                        ByVal nTippaga As Integer, ByVal bModuloCRM As Boolean, ByVal bAmm As Boolean, ByVal strAccvis As String, _
                        ByVal strAccmod As String, ByVal strRegvis As String, ByVal strRegmod As String, ByVal bIsCRMUser As Boolean, _
                        ByVal lCodorgaOperat As Integer, ByRef strQueryGetDocUnico As String, ByVal bIs15 As Boolean, _
                        ByVal nCodcageAccdito As Integer, ByVal lIITtsubqcrm As Integer, ByRef strQueryGetDocClienti As String, _
                        ByRef strQueryGetDocAgenti As String) As String
        Dim alParam As ArrayList
        Dim objRet As Object = Nothing

        Try
            'SE CUSTOM ESEGUO LA STORED
            alParam = New ArrayList(New Object() {strDitta, ds, strTabella, nDaconto, nAconto, nAnno, strSerie, _
                            dateDatini, dateDatfin, _
                            nDanumdoc, nAnumdoc, nCommecaini, nCommecafin, bSeldocumenti, strTipork, nTipobf, nCoddest, nCodagen, _
                            nCodagen2, bBolleFatturateEntrambe, opBolleFatturate, bVistatiEntrambi, bVistati, bFlcontEntrambe, _
                            bFlcont, strCodcfam, bModTCO, bSelAnnoStag, nAnnotco, nCodstag, strQuery, bFlevas, nTippaga, _
                            bModuloCRM, bAmm, strAccvis, strAccmod, strRegvis, strRegmod, bIsCRMUser, lCodorgaOperat, strQueryGetDocUnico, bIs15, nCodcageAccdito, lIITtsubqcrm, strQueryGetDocClienti, strQueryGetDocAgenti})
            ' A custom handler supplies ds, the three ByRef query texts at alParam indices 41, 45
            ' and 46, and the returned text. These indices follow the array order, so they must
            ' change if a parameter is inserted before them.
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), alParam, objRet) Then
                ds = CType(alParam.Item(1), DataSet)
                strQueryGetDocUnico = NTSCStr(alParam.Item(41))
                strQueryGetDocClienti = NTSCStr(alParam.Item(45))
                strQueryGetDocAgenti = NTSCStr(alParam.Item(46))
                Return NTSCStr(objRet)
            End If

            Return GetQueryStampaPDF(strDitta, ds, strTabella, nDaconto, nAconto, nAnno, strSerie, dateDatini, dateDatfin, _
                            nDanumdoc, nAnumdoc, nCommecaini, nCommecafin, bSeldocumenti, strTipork, nTipobf, nCoddest, nCodagen, _
                            nCodagen2, bBolleFatturateEntrambe, opBolleFatturate, bVistatiEntrambi, bVistati, bFlcontEntrambe, _
                            bFlcont, strCodcfam, bModTCO, bSelAnnoStag, nAnnotco, nCodstag, strQuery, bFlevas, nTippaga, _
                            bModuloCRM, bAmm, strAccvis, strAccmod, strRegvis, strRegmod, bIsCRMUser, lCodorgaOperat, strQueryGetDocUnico, bIs15, nCodcageAccdito, lIITtsubqcrm, strQueryGetDocClienti, strQueryGetDocAgenti, False)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me))
        End Try
    End Function

    ''' <summary>
    ''' Runs the same custom check, then forwards with nCodlsel 0.
    ''' </summary>
    Public Overridable Function GetQueryStampaPDF(ByVal strDitta As String, ByRef ds As DataSet, ByVal strTabella As String, _
                        ByVal nDaconto As Integer, ByVal nAconto As Integer, ByVal nAnno As Integer, ByVal strSerie As String, _
                        ByVal dateDatini As Date, ByVal dateDatfin As Date, ByVal nDanumdoc As Integer, ByVal nAnumdoc As Integer, _
                        ByVal nCommecaini As Integer, ByVal nCommecafin As Integer, ByVal bSeldocumenti As Boolean, _
                        ByVal strTipork As String, ByVal nTipobf As Integer, ByVal nCoddest As Integer, ByVal nCodagen As Integer, _
                        ByVal nCodagen2 As Integer, ByVal bBolleFatturateEntrambe As Boolean, ByVal opBolleFatturate As Boolean, _
                        ByVal bVistatiEntrambi As Boolean, ByVal bVistati As Boolean, ByVal bFlcontEntrambe As Boolean, _
                        ByVal bFlcont As Boolean, ByVal strCodcfam As String, ByVal bModTCO As Boolean, ByVal bSelAnnoStag As Boolean, _
                        ByVal nAnnotco As Integer, ByVal nCodstag As Integer, ByVal strQuery As String, ByVal bFlevas As Boolean, _
                        ByVal nTippaga As Integer, ByVal bModuloCRM As Boolean, ByVal bAmm As Boolean, ByVal strAccvis As String, _
                        ByVal strAccmod As String, ByVal strRegvis As String, ByVal strRegmod As String, ByVal bIsCRMUser As Boolean, _
                        ByVal lCodorgaOperat As Integer, ByRef strQueryGetDocUnico As String, ByVal bIs15 As Boolean, _
                        ByVal nCodcageAccdito As Integer, ByVal lIITtsubqcrm As Integer, ByRef strQueryGetDocClienti As String, _
                        ByRef strQueryGetDocAgenti As String, ByVal bUsaReportStandard As Boolean) As String
        Dim alParam As ArrayList
        Dim objRet As Object = Nothing

        Try
            'SE CUSTOM ESEGUO LA STORED
            alParam = New ArrayList(New Object() {strDitta, ds, strTabella, nDaconto, nAconto, nAnno, strSerie, _
                            dateDatini, dateDatfin, _
                            nDanumdoc, nAnumdoc, nCommecaini, nCommecafin, bSeldocumenti, strTipork, nTipobf, nCoddest, nCodagen, _
                            nCodagen2, bBolleFatturateEntrambe, opBolleFatturate, bVistatiEntrambi, bVistati, bFlcontEntrambe, _
                            bFlcont, strCodcfam, bModTCO, bSelAnnoStag, nAnnotco, nCodstag, strQuery, bFlevas, nTippaga, _
                            bModuloCRM, bAmm, strAccvis, strAccmod, strRegvis, strRegmod, bIsCRMUser, lCodorgaOperat, strQueryGetDocUnico, bIs15, nCodcageAccdito, lIITtsubqcrm, strQueryGetDocClienti, strQueryGetDocAgenti, bUsaReportStandard})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), alParam, objRet) Then
                ds = CType(alParam.Item(1), DataSet)
                strQueryGetDocUnico = NTSCStr(alParam.Item(41))
                strQueryGetDocClienti = NTSCStr(alParam.Item(45))
                strQueryGetDocAgenti = NTSCStr(alParam.Item(46))
                Return NTSCStr(objRet)
            End If

            Return GetQueryStampaPDF(strDitta, ds, strTabella, nDaconto, nAconto, nAnno, strSerie, dateDatini, dateDatfin, _
                            nDanumdoc, nAnumdoc, nCommecaini, nCommecafin, bSeldocumenti, strTipork, nTipobf, nCoddest, nCodagen, _
                            nCodagen2, bBolleFatturateEntrambe, opBolleFatturate, bVistatiEntrambi, bVistati, bFlcontEntrambe, _
                            bFlcont, strCodcfam, bModTCO, bSelAnnoStag, nAnnotco, nCodstag, strQuery, bFlevas, nTippaga, _
                            bModuloCRM, bAmm, strAccvis, strAccmod, strRegvis, strRegmod, bIsCRMUser, lCodorgaOperat, strQueryGetDocUnico, bIs15, nCodcageAccdito, lIITtsubqcrm, strQueryGetDocClienti, strQueryGetDocAgenti, bUsaReportStandard, 0)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me))
        End Try
    End Function

    ''' <summary>
    ''' Builds one shared FROM/WHERE tail from the filters and returns four SELECTs over it; nothing
    ''' is executed. The return value lists each distinct document. strQueryGetDocUnico,
    ''' strQueryGetDocClienti and strQueryGetDocAgenti receive one-line, per-account and per-agent
    ''' variants. All four expose the same columns (tipork, anno, serie, numero, conto, valuta,
    ''' scorpo, agente) and fill the ones a variant does not group on with constants.
    ''' </summary>
    Public Overridable Function GetQueryStampaPDF(ByVal strDitta As String, ByRef ds As DataSet, ByVal strTabella As String, _
                        ByVal nDaconto As Integer, ByVal nAconto As Integer, ByVal nAnno As Integer, ByVal strSerie As String, _
                        ByVal dateDatini As Date, ByVal dateDatfin As Date, ByVal nDanumdoc As Integer, ByVal nAnumdoc As Integer, _
                        ByVal nCommecaini As Integer, ByVal nCommecafin As Integer, ByVal bSeldocumenti As Boolean, _
                        ByVal strTipork As String, ByVal nTipobf As Integer, ByVal nCoddest As Integer, ByVal nCodagen As Integer, _
                        ByVal nCodagen2 As Integer, ByVal bBolleFatturateEntrambe As Boolean, ByVal opBolleFatturate As Boolean, _
                        ByVal bVistatiEntrambi As Boolean, ByVal bVistati As Boolean, ByVal bFlcontEntrambe As Boolean, _
                        ByVal bFlcont As Boolean, ByVal strCodcfam As String, ByVal bModTCO As Boolean, ByVal bSelAnnoStag As Boolean, _
                        ByVal nAnnotco As Integer, ByVal nCodstag As Integer, ByVal strQuery As String, ByVal bFlevas As Boolean, _
                        ByVal nTippaga As Integer, ByVal bModuloCRM As Boolean, ByVal bAmm As Boolean, ByVal strAccvis As String, _
                        ByVal strAccmod As String, ByVal strRegvis As String, ByVal strRegmod As String, ByVal bIsCRMUser As Boolean, _
                        ByVal lCodorgaOperat As Integer, ByRef strQueryGetDocUnico As String, ByVal bIs15 As Boolean, _
                        ByVal nCodcageAccdito As Integer, ByVal lIITtsubqcrm As Integer, ByRef strQueryGetDocClienti As String, _
                        ByRef strQueryGetDocAgenti As String, ByVal bUsaReportStandard As Boolean, ByVal nCodlsel As Integer) As String
        Dim strSQL As String = ""
        Dim alParam As ArrayList
        Dim objRet As Object = Nothing

        Try
            'SE CUSTOM ESEGUO LA STORED
            alParam = New ArrayList(New Object() {strDitta, ds, strTabella, nDaconto, nAconto, nAnno, strSerie, _
                            dateDatini, dateDatfin, _
                            nDanumdoc, nAnumdoc, nCommecaini, nCommecafin, bSeldocumenti, strTipork, nTipobf, nCoddest, nCodagen, _
                            nCodagen2, bBolleFatturateEntrambe, opBolleFatturate, bVistatiEntrambi, bVistati, bFlcontEntrambe, _
                            bFlcont, strCodcfam, bModTCO, bSelAnnoStag, nAnnotco, nCodstag, strQuery, bFlevas, nTippaga, _
                            bModuloCRM, bAmm, strAccvis, strAccmod, strRegvis, strRegmod, bIsCRMUser, lCodorgaOperat, strQueryGetDocUnico, bIs15, nCodcageAccdito, lIITtsubqcrm, strQueryGetDocClienti, strQueryGetDocAgenti, bUsaReportStandard, nCodlsel})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), alParam, objRet) Then
                ds = CType(alParam.Item(1), DataSet)
                strQueryGetDocUnico = NTSCStr(alParam.Item(41))
                strQueryGetDocClienti = NTSCStr(alParam.Item(45))
                strQueryGetDocAgenti = NTSCStr(alParam.Item(46))
                Return NTSCStr(objRet)
            End If

            Dim strTableRighe As String = "mov" & strTabella.Substring(4)

            ' tabpaga is joined only when a positive nTippaga needs tb_tippaga. CheckReports
            ' always INNER JOINs it, so there a missing tabpaga row drops a document; here that
            ' happens only when nTippaga is set.
            If nTippaga > 0 Then
                strSQL = " FROM " & strTabella & " INNER JOIN tabpaga ON " & strTabella & ".tm_codpaga = tabpaga.tb_codpaga"
            Else
                strSQL = " FROM " & strTabella
            End If

            strSQL = strSQL & " INNER JOIN anagra ON " & strTabella & ".codditt = anagra.codditt AND " & strTabella & ".tm_conto = anagra.an_conto"

            ' Unlike CheckReports, TTSUBQCRM is joined in both CRM modes. Being a LEFT JOIN, it
            ' changes nothing unless the bIs15 filter below uses it.
            If bModuloCRM AndAlso bIsCRMUser Then
                strSQL = strSQL & " LEFT JOIN TTSUBQCRM ON TTSUBQCRM.codditt = " & strTabella & ".codditt AND TTSUBQCRM.sc_conto = " & strTabella & ".tm_conto AND TTSUBQCRM.sc_coddest = " & strTabella & ".tm_coddest"
            End If

            ' For tm_tipork "D", "K" and "£" the row table is not joined. For every other value,
            ' including when bSeldocumenti is off, the INNER JOIN excludes documents without rows
            ' and can repeat a header; the GROUP BY clauses below absorb the repeats.
            If strTipork <> "D" AndAlso strTipork <> "K" AndAlso strTipork <> "£" Then
                strSQL = strSQL & " INNER JOIN " & strTableRighe & " ON " & strTableRighe & ".codditt = " & strTabella & ".codditt AND tm_tipork = mm_tipork AND mm_anno = tm_anno AND mm_serie = tm_serie AND mm_numdoc = tm_numdoc"
            End If

            strSQL = strSQL & " WHERE " & strTabella & ".codditt = " & CStrSQL(strDitta)
            If nTippaga > 0 Then
                strSQL = strSQL & " AND tabpaga.tb_tippaga = " & nTippaga
            End If

            ' Here the ranges are always applied, with no sentinel check. Callers must pass
            ' full-range values, such as 0 to 999999999 and wide boundary dates, to mean "all".
            strSQL = strSQL & " AND tm_anno = " & nAnno & " AND tm_conto BETWEEN " & nDaconto & " AND " & nAconto & _
                              " AND tm_datdoc BETWEEN " & CDataSQL(dateDatini) & " AND " & CDataSQL(dateDatfin) & _
                              " AND tm_numdoc BETWEEN " & nDanumdoc & " AND " & nAnumdoc & _
                              " AND tm_commeca BETWEEN " & nCommecaini & " AND " & nCommecafin

            ' The optional filters from here on follow the same rules as in CheckReports.
            ' nTiporeport has no counterpart; valuta and scorpo become output columns instead.
            If bSeldocumenti Then
                strSQL = strSQL & " AND tm_tipork = " & CStrSQL(strTipork)
            End If
            If strSerie <> "" Then
                strSQL = strSQL & " AND tm_serie = " & CStrSQL(strSerie)
            End If
            If nTipobf <> 0 Then
                strSQL = strSQL & " AND tm_tipobf = " & nTipobf
            End If

            If nCodagen <> 0 Then
                strSQL = strSQL & " AND tm_codagen = " & nCodagen
            End If

            If nCodagen2 <> 0 Then
                strSQL = strSQL & " AND tm_codagen2 = " & nCodagen2
            End If

            If nCoddest <> 0 Then
                strSQL = strSQL & " AND tm_coddest = " & nCoddest
            End If

            If Not bBolleFatturateEntrambe Then
                If opBolleFatturate Then
                    strSQL = strSQL & " AND tm_flfatt = 'S'"
                Else
                    strSQL = strSQL & " AND tm_flfatt = 'N'"
                End If
            End If

            If Not bVistatiEntrambi Then
                If bVistati Then
                    strSQL = strSQL & " AND tm_vistato = 'S'"
                Else
                    strSQL = strSQL & " AND tm_vistato = 'N'"
                End If
            End If

            If bFlevas Then
                strSQL = strSQL & " AND tm_flevas = 'N'"
            End If

            If Not bFlcontEntrambe Then
                If bFlcont Then
                    strSQL = strSQL & " AND tm_flcont = 'S'"
                Else
                    strSQL = strSQL & " AND tm_flcont = 'N'"
                End If
            End If

            If Trim(strCodcfam) <> "" Then
                strSQL = strSQL & " AND tm_codcfam = " & CStrSQL(strCodcfam)
            End If

            If bModTCO And bSelAnnoStag Then
                If nAnnotco > 0 Then strSQL = strSQL & " AND tm_annotco = " & nAnnotco
                If nCodstag > 0 Then strSQL = strSQL & " AND tm_codstag = " & nCodstag
            End If

            If nCodlsel > 0 Then
                ' This filters listsel as in CheckReports; the padding spaces inside the literal
                ' do not change the SQL.
                strSQL = strSQL & " AND tm_conto IN (SELECT lse_conto FROM listsel                   WHERE codditt = " & CStrSQL(strDitta) & _
                                   "                     AND lse_codlsel = " & nCodlsel & ")"
            End If

            ' This is the same visibility block as in CheckReports, with the same strAccvis, bAmm
            ' and bIs15 cases.
            If bModuloCRM And bIsCRMUser Then
                If Not bIs15 Then
                    strSQL = strSQL & " AND ("
                    If strAccvis <> "T" Then
                        strSQL = strSQL & " (an_tipo = 'C' and an_conto IN " & _
                                            "(SELECT an_conto FROM anagra INNER JOIN leads ON anagra.codditt = leads.codditt AND anagra.an_conto = leads.le_conto " & _
                                            "WHERE anagra.codditt = " & CStrSQL(strDitta) & _
                                            " AND leads.le_coddest = 0"
                        Select Case strAccvis
                            Case "P"
                                strSQL = strSQL & " AND le_opinc = " & lCodorgaOperat
                            Case "C"
                                strSQL = strSQL & " AND le_opinc IN (" & ListaInteriSQL(strRegvis) & ")"
                        End Select
                        strSQL = strSQL & "))"
                    Else
                        strSQL = strSQL & " an_tipo = 'C'"
                    End If
                    If bAmm Then
                        strSQL = strSQL & " OR an_tipo <> 'C'"
                    End If
                    strSQL = strSQL & ")"
                Else
                    If nCodcageAccdito <> 0 Then
                        strSQL = strSQL & " AND (tm_codagen = " & nCodcageAccdito & " OR tm_codagen2 = " & nCodcageAccdito & ")"
                    End If
                    strSQL = strSQL & " AND TTSUBQCRM.instid = " & lIITtsubqcrm
                End If
            End If
            ' Only "testmag." is stripped here, not "movmag.". Whatever TraduciWhere adds becomes
            ' part of the tail that all four queries reuse.
            TraduciWhere(Replace(strQuery, "testmag.", ""), strSQL)

            ' With bSeldocumenti and bUsaReportStandard both False, the text is SELECT TOP 1 ' '
            ' as tipork, 0 as anno, ' ' as serie, 0 as numero, 0 as conto, 0 as valuta, 'N' as
            ' scorpo, 0 as agente, followed by the tail. That is one placeholder row when anything
            ' matches. bSeldocumenti swaps in tm_tipork; bUsaReportStandard swaps in tm_valuta and
            ' tm_scorpo and drops TOP 1.
            strQueryGetDocUnico = "SELECT" & IIf(Not bSeldocumenti And Not bUsaReportStandard, " TOP 1", "").ToString & _
                                   NTSCStr(IIf(bSeldocumenti, " tm_tipork", " ' '")) & " as tipork, 0 as anno, ' ' as serie, 0 as numero, 0 as conto," & IIf(bUsaReportStandard, " tm_valuta", " 0").ToString & _
                                   " as valuta," & IIf(bUsaReportStandard, " tm_scorpo", " 'N'").ToString & _
                                   " as scorpo, 0 as agente " & strSQL
            ' With both flags set, the query gets GROUP BY tm_tipork, tm_valuta, tm_scorpo and the
            ' same ORDER BY. With only bUsaReportStandard, it gets GROUP BY tm_valuta, tm_scorpo;
            ' the ", " separator appears only after tm_tipork.
            If bSeldocumenti Or bUsaReportStandard Then
                strQueryGetDocUnico = strQueryGetDocUnico & " GROUP BY " & NTSCStr(IIf(bSeldocumenti, "tm_tipork", "")) & IIf(bUsaReportStandard, NTSCStr(IIf(bSeldocumenti, ", ", "")) & "tm_valuta, tm_scorpo ", "").ToString & _
                                                        " ORDER BY " & NTSCStr(IIf(bSeldocumenti, "tm_tipork", "")) & IIf(bUsaReportStandard, NTSCStr(IIf(bSeldocumenti, ", ", "")) & "tm_valuta, tm_scorpo ", "").ToString
            End If

            ' Returns one row per tm_conto, tm_valuta and tm_scorpo combination, led by tm_tipork
            ' when bSeldocumenti is set. The document fields and agente stay constant.
            strQueryGetDocClienti = " SELECT " & NTSCStr(IIf(bSeldocumenti, "tm_tipork", "' '")) & " as tipork, " & _
                                    " 0 as anno, ' ' as serie, 0 as numero, tm_conto as conto, tm_valuta as valuta, tm_scorpo as scorpo, 0 as agente" & strSQL & _
                                    " GROUP BY " & NTSCStr(IIf(bSeldocumenti, "tm_tipork, ", "")) & "tm_conto, tm_valuta, tm_scorpo  " & _
                                    "ORDER BY " & NTSCStr(IIf(bSeldocumenti, "tm_tipork, ", "")) & "tm_conto, tm_valuta, tm_scorpo "

            ' Has the same shape, grouped by tm_codagen instead of tm_conto, with conto fixed to
            ' 0.
            strQueryGetDocAgenti = " SELECT " & NTSCStr(IIf(bSeldocumenti, "tm_tipork", "' '")) & " as tipork, " & _
                                    " 0 as anno, ' ' as serie, 0 as numero, 0 as conto, tm_valuta as valuta, tm_scorpo as scorpo, tm_codagen as agente" & strSQL & _
                                    " GROUP BY " & NTSCStr(IIf(bSeldocumenti, "tm_tipork, ", "")) & "tm_codagen, tm_valuta, tm_scorpo  " & _
                                    "ORDER BY " & NTSCStr(IIf(bSeldocumenti, "tm_tipork, ", "")) & "tm_codagen, tm_valuta, tm_scorpo "

            ' Returns one row per document, ordered first by tm_valuta and tm_scorpo so documents
            ' sharing those values come together. DISTINCT repeats what the GROUP BY already
            ' ensures.
            Return " SELECT DISTINCT tm_tipork as tipork, tm_anno as anno, tm_serie as serie, tm_numdoc as numero, tm_conto as conto, tm_valuta as valuta, tm_scorpo as scorpo, tm_codagen as agente" & _
                       strSQL & _
                       " GROUP BY tm_valuta, tm_scorpo, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_codagen" & _
                       " ORDER BY tm_valuta, tm_scorpo, tm_tipork, tm_anno, tm_serie, tm_numdoc "
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL))
        End Try
    End Function

    ''' <summary>
    ''' Fills TTSUBQCRM for instance id lIITtsubqcrm with the leads, accounts and destinations
    ''' visible to the current user, using a single INSERT ... SELECT. Returns True once executed;
    ''' errors are rethrown as NTSException with the SQL.
    ''' </summary>
    Public Overridable Function RiempiTTSUBQCRM(ByVal strDitta As String, ByVal lIITtsubqcrm As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dttCheck As New DataTable()

        Try
            ' The current user's accdito row decides whether the extra UNION parts are added; only
            ' the first row returned is consulted.
            strSQL = "SELECT * FROM accdito WHERE codditt = " & CStrSQL(strDitta) & _
                      " AND opdi_opnome = " & CStrSQL(oApp.User.Nome)
            dttCheck = OpenRecordset(strSQL)

            ' The base set is the leads of this codditt whose le_codlead passes
            ' SubQueryFiltroLeadVis, inserted with their conto, destination and lead code.
            strSQL = "INSERT INTO TTSUBQCRM (codditt, instid, sc_conto, sc_coddest, sc_codlead)" & _
                        " SELECT " & CStrSQL(strDitta) & ", " & lIITtsubqcrm & ", le_conto, le_coddest, le_codlead" & _
                        " FROM leads WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND le_codlead IN " & SubQueryFiltroLeadVis(strDitta)

            If dttCheck.Rows.Count > 0 Then
                ' An opdi_amm of "S", in either case, also adds every anagra account of an_tipo
                ' 'F': once with destination 0 and once per destdiv destination, each with lead
                ' code 0. UNION drops rows repeated across the parts.
                If NTSCStr(dttCheck.Rows(0)("opdi_amm")).ToUpper = "S" Then
                    strSQL = strSQL & _
                            " UNION select " & CStrSQL(strDitta) & ", " & lIITtsubqcrm & ", an_conto, 0, 0 " & _
                            " FROM anagra " & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND an_tipo = 'F'"
                    strSQL = strSQL & _
                            " UNION select " & CStrSQL(strDitta) & ", " & lIITtsubqcrm & ", an_conto, dd_coddest, 0 " & _
                            " FROM anagra INNER JOIN destdiv ON anagra.codditt = destdiv.codditt AND " & _
                                                                " anagra.an_conto = destdiv.dd_conto " & _
                            " WHERE anagra.codditt = " & CStrSQL(strDitta) & _
                                " AND an_tipo = 'F'"
                End If
            End If

            ' With no accdito row, or opdi_amm other than "S", only the lead part is inserted.
            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL))
        Finally
            ' dttCheck is cleared whether the insert succeeds or throws.
            dttCheck.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Returns opdi_codcage from the current user's first accdito row. Errors go to GestError
    ''' instead of being rethrown; if that call returns, the function ends without a Return and
    ''' yields the Integer default 0.
    ''' </summary>
    Public Overridable Function RitornaCodcageAccidto(ByVal strDitta As String) As Integer
        Dim strSQL As String = ""
        Dim ds As New DataSet

        Try
            strSQL = "SELECT opdi_codcage FROM accdito WHERE codditt = " & CStrSQL(strDitta) & _
                      " AND opdi_opnome = " & CStrSQL(oApp.User.Nome)
            ds = OpenRecordset(strSQL, , "ACCDITO", Nothing)

            ' 0 is also the value for which the nCodcageAccdito filter in the query builders adds
            ' nothing.
            If ds.Tables("ACCDITO").Rows.Count = 0 Then
                Return 0
            End If

            Return NTSCInt(ds.Tables("ACCDITO").Rows(0)("opdi_codcage"))
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The temporary DataSet is cleared and disposed on every path, including the early
            ' Return 0.
            ds.Clear()
            ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads the accounts of listsel code nCodlsel and numbers them in progressivo from 1, in
    ''' lse_conto order. Example: accounts 20, 5 and 11 become 5→1, 11→2, 20→3. Returns False when
    ''' the list is empty. Errors go to GestError; if that call returns, the result is the Boolean
    ''' default False.
    ''' </summary>
    Public Overridable Function RitornaLISTSEL(ByVal strDitta As String, ByVal nCodlsel As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String
        Dim nIndice As Integer
        Try
            ' progressivo is selected as the constant 0 only to create a column that the loop
            ' overwrites.
            strSQL = "SELECT lse_conto, 0 AS progressivo FROM listsel WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND lse_codlsel = " & nCodlsel & _
                     " ORDER BY lse_conto"
            dttOut = OpenRecordset(strSQL)

            ' On an empty result the table is cleared and disposed, but dttOut still refers to it.
            If dttOut.Rows.Count = 0 Then
                dttOut.Clear()
                dttOut.Dispose()
                Return False
            End If

            For nIndice = 0 To dttOut.Rows.Count - 1
                dttOut.Rows(nIndice)("progressivo") = nIndice + 1
            Next
            ' AcceptChanges marks the renumbered rows as unchanged, so the numbering does not
            ' appear as pending edits.
            dttOut.AcceptChanges()
            Return True
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Returns the saved filters registered for strChild that are enabled for the current user and
    ''' company, with code as cod and description as val.
    ''' </summary>
    Public Overridable Function CaricaFiltri(ByVal strDitta As String, ByVal strChild As String, ByRef dttOut As DataTable) As Boolean
        'Carica i filtri in base alle preferenze d'uso del filtro,e a seconda del visual Basic chiamante
        Dim strSQL As String = ""
        Try

            ' A tb_filtriut of ' ' opens the filter to all users, 'S' limits it to the users in
            ' tb_users, and 'N' to everyone except them; tb_filtriditta and tb_ditte do the same
            ' for strDitta. The list is stripped of spaces and wrapped in ';' so only whole
            ' entries match: "U1; U2" becomes ";U1;U2;", which matches "%;U2;%" but not "%;U;%".
            ' Any other flag value excludes the filter.
            strSQL = "SELECT tb_codifil AS cod, tb_desifil AS val" & _
                        " FROM tabifil " & _
                        " WHERE tb_child = " & CStrSQL(strChild) & _
                        " AND (tb_filtriut = ' ' " & _
                        " OR (tb_filtriut = 'S' AND ';' + REPLACE(tb_users, ' ', '') + ';' LIKE " & CStrSQL("%;" & oApp.User.Nome & ";%") & ") " & _
                        " OR (tb_filtriut = 'N' AND ';' + REPLACE(tb_users, ' ', '') + ';' NOT LIKE " & CStrSQL("%;" & oApp.User.Nome & ";%") & ")) " & _
                        " AND (tb_filtriditta = ' ' " & _
                        " OR (tb_filtriditta = 'S' AND ';' + REPLACE(tb_ditte, ' ', '') + ';' LIKE " & CStrSQL("%;" & strDitta & ";%") & ") " & _
                        " OR (tb_filtriditta = 'N' AND ';' + REPLACE(tb_ditte, ' ', '') + ';' NOT LIKE " & CStrSQL("%;" & strDitta & ";%") & ")) "
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL))
        End Try
    End Function
    ''' <summary>
    ''' Loads every movifil line whose mo_codifil equals lCod for the given child and form. Lines
    ''' are ordered by mo_ordin, so they come back in their stored sequence. Errors are rethrown as
    ''' NTSException with the SQL.
    ''' </summary>
    Public Overridable Function LeggiFiltro(ByVal lCod As Integer, ByVal strChild As String, ByVal strForm As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT movifil.* " & _
                        " FROM movifil " & _
                        " WHERE mo_codifil = " & lCod & _
                        " AND mo_child = " & CStrSQL(strChild) & _
                        " AND mo_form = " & CStrSQL(strForm) & _
                        " ORDER BY mo_ordin"
            dttOut = OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL))
        End Try
    End Function

    ''' <summary>
    ''' Rewrites a comma-separated list so that each element is the integer NTSCInt gives for it,
    ''' formatted with the invariant culture. For example, " 3, 7 ,12" becomes "3,7,12". A blank or
    ''' whitespace-only input is returned unchanged.
    ''' </summary>
    Private Function ListaInteriSQL(ByVal strLista As String) As String
        If Trim(strLista) = "" Then Return strLista
        Dim arrVal As String() = strLista.Split(","c)
        For nInd As Integer = 0 To arrVal.Length - 1
            arrVal(nInd) = NTSCInt(Trim(arrVal(nInd))).ToString(System.Globalization.CultureInfo.InvariantCulture)
        Next
        Return String.Join(",", arrVal)
    End Function

End Class
