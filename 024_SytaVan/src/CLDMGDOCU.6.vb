' Builds SQL against the stock movement, order and payment tables for one company code, and either
' runs it through OpenRecordset or returns it as a filter fragment for the caller to embed. The
' two balance queries group movement rows by the document row they refer back to, and keep only
' the groups whose signed quantity does not net to zero. The Clav lookups then read the header
' date and the row details of such a referenced document. Several methods begin with a
' custom-function check that can answer in place of the built-in code, and the shorter overloads
' only add a default last argument before delegating.
Imports System.Reflection

Partial Public Class CLDMGDOCU
    Inherits CLD__BASE


    '*** ApriSaldiClav
    Public Overridable Function ApriSaldiClav(ByVal strDitta As String, ByVal strCodart As String, ByVal bNew As Boolean, ByVal nMagClav As Integer, ByVal strTipo As String, ByVal nAnno As Integer, _
                                      ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lFase As Integer, ByRef dttOut As DataTable, ByVal lCommeca As Integer) As Boolean
        ' strSQL is declared outside Try so that the Catch block can pass the query text built so
        ' far to GestError.
        Dim strSQL As String = ""
        Dim nRecord As Integer = 0

        Try
            '                     /*******************/
            Dim oReturn As Object = Nothing
            ' The array follows the parameter order, so index 9 is dttOut; adding or reordering
            ' parameters means updating this array and the index read back below.
            Dim oParameters As New ArrayList(New Object() {strDitta, strCodart, bNew, nMagClav, strTipo, nAnno, strSerie, lNumdoc, lFase, dttOut, lCommeca})
            ' When CheckInvokeCustomFunction reports True, its oReturn becomes the result and the
            ' built-in query is skipped entirely.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oParameters, oReturn) Then
                ' dttOut is ByRef, so the table left in the parameter list must be copied back
                ' here, or the caller would keep its previous reference.
                dttOut = oParameters(9)
                Return oReturn
            End If
            '                     /*******************/

            strSQL = "SELECT " & CLN__STD.CStrSQL(strCodart) & " as mm_codart, " & nMagClav & " as mm_magaz, " _
                     & "movmag.mm_cltipo,  movmag.mm_clanno, movmag.mm_clserie, movmag.mm_clnum, movmag.mm_clriga, " _
                     & "min(tm_datdoc) as Datdoc,  Sum(movmag.mm_quant*keymag.km_carscar) as Somma, min(mIT.mm_ornum) as NumIT, " _
                     & " min(movmag.mm_commeca) as mm_commeca, min(co_descr1) as xx_commeca, " _
                     & " min(movmag.mm_subcommeca) as mm_subcommeca, min(movmag.mm_lotto) as mm_lotto, min(analotti.alo_lottox) as xx_lottox, " _
                     & " min(movmag.mm_descr) As mm_descr, min(movmag.mm_desint) as mm_desint, min(movmag.mm_note) as mm_note " _
                     & " FROM ((((movmag INNER JOIN keymag ON movmag.codditt = keymag.codditt AND movmag.mm_riga = keymag.km_riga AND " _
                     & " movmag.mm_numdoc = keymag.km_numdoc AND movmag.mm_serie = keymag.km_serie AND " _
                     & " movmag.mm_anno = keymag.km_anno AND movmag.mm_tipork = keymag.km_tipork) " _
                     & " LEFT JOIN testmag ON movmag.mm_cltipo = testmag.tm_tipork AND " _
                     & " movmag.mm_clanno = testmag.tm_anno AND movmag.mm_clserie = testmag.tm_serie AND " _
                     & " movmag.mm_clnum = testmag.tm_numdoc AND movmag.codditt = testmag.codditt) " _
                     & " LEFT JOIN movmag as mIT ON movmag.codditt = mIT.codditt AND movmag.mm_cltipo = mIT.mm_tipork AND " _
                     & " movmag.mm_clanno = mIT.mm_anno AND movmag.mm_clserie = mIT.mm_serie AND " _
                     & " movmag.mm_clnum = mIT.mm_numdoc AND movmag.mm_clriga = mIT.mm_riga) " _
                     & " LEFT JOIN commess ON movmag.codditt = commess.codditt " _
                     & " AND movmag.mm_commeca = commess.co_comme) " _
                     & " LEFT JOIN analotti ON movmag.codditt = analotti.codditt AND movmag.mm_codart = analotti.alo_codart AND movmag.mm_lotto = analotti.alo_lotto " _
                     & " WHERE km_codart = " & CLN__STD.CStrSQL(strCodart) _
                     & " AND km_magaz = " & nMagClav.ToString _
                     & " AND km_fase = " & lFase.ToString _
                     & " AND keymag.codditt = " & CLN__STD.CStrSQL(strDitta) _
                     & " AND movmag.mm_clnum <> 0 "

            ' A job order of zero adds no mm_commeca filter; any other value limits the balance to
            ' that job order.
            If lCommeca <> 0 Then
                strSQL = strSQL & " AND movmag.mm_commeca = " & lCommeca.ToString
            End If

            ' For a document already saved, its own movements are left out, so the balance shows
            ' what remains open without them. Type "T" is matched as "U" in this exclusion, and
            ' any other type is matched as given.
            If Not bNew Then
                strSQL = strSQL _
                         & " AND NOT (movmag.mm_tipork = " _
                         & CLN__STD.CStrSQL(IIf(strTipo = "T", "U", strTipo)) _
                         & " AND movmag.mm_anno = " & nAnno.ToString _
                         & " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) _
                         & " AND movmag.mm_numdoc = " & lNumdoc.ToString _
                         & ")"
            End If
            ' HAVING drops references that are fully balanced. For instance, quantity 10 with
            ' km_carscar 1 and quantity 10 with km_carscar -1 give Somma 0 and no output row,
            ' while 10 and -4 give Somma 6.
            strSQL = strSQL & " GROUP BY movmag.mm_cltipo, movmag.mm_clanno, movmag.mm_clserie, movmag.mm_clnum, movmag.mm_clriga " _
                     & " HAVING(Sum(movmag.mm_quant * keymag.km_carscar) <> 0)"

            ' The constant columns repeat the requested article and warehouse on every row. Rows
            ' are grouped on the mm_cl* reference (type, year, series, number, row) stored on each
            ' movement, and min() takes one value per group for the header date, the order number
            ' of the referenced row (alias mIT), the job order, the lot and the descriptions.
            ' Filtering uses keymag fields, so a movement counts only when its key row matches
            ' article, warehouse, phase and company; rows with mm_clnum 0 carry no reference and
            ' are excluded.
            dttOut = OpenRecordset(strSQL)

            ' The caller gets the rows through the ByRef dttOut; every path that does not throw
            ' returns True.
            Return True
        Catch ex As Exception
            ' Any failure, the query included, is rethrown as NTSException built by GestError with
            ' the SQL text attached.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally

        End Try

    End Function


    '*** ApriSaldiClavProd
    Public Overridable Function ApriSaldiClavProd(ByVal strDitta As String, ByVal strCodart As String, ByVal bNew As Boolean, ByVal nMagClav As Integer, ByVal strTipo As String, ByVal nAnno As Integer, _
                                      ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lFase As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim nRecord As Integer = 0

        Try
            ' This is the same balance as ApriSaldiClav but grouped on the mm_cc* reference
            ' fields. It has no job order, lot or description columns, no job order filter, and no
            ' custom-function check.
            strSQL = "SELECT " & CLN__STD.CStrSQL(strCodart) & " as mm_codart, " & nMagClav & " as mm_magaz, " _
                     & "movmag.mm_cctipo,  movmag.mm_ccanno, movmag.mm_ccserie, movmag.mm_ccnum, movmag.mm_ccriga, min(tm_datdoc) as Datdoc,  Sum(movmag.mm_quant*keymag.km_carscar) as Somma, min(mIT.mm_ornum) as NumIT " _
                     & " FROM ((movmag INNER JOIN keymag ON movmag.codditt = keymag.codditt AND movmag.mm_riga = keymag.km_riga AND " _
                     & " movmag.mm_numdoc = keymag.km_numdoc AND movmag.mm_serie = keymag.km_serie AND " _
                     & " movmag.mm_anno = keymag.km_anno AND movmag.mm_tipork = keymag.km_tipork) " _
                     & " LEFT JOIN testmag ON movmag.mm_cctipo = testmag.tm_tipork AND " _
                     & " movmag.mm_ccanno = testmag.tm_anno AND movmag.mm_ccserie = testmag.tm_serie AND " _
                     & " movmag.mm_ccnum = testmag.tm_numdoc AND movmag.codditt = testmag.codditt) " _
                     & " LEFT JOIN movmag as mIT ON movmag.codditt = mIT.codditt AND movmag.mm_cctipo = mIT.mm_tipork AND " _
                     & " movmag.mm_ccanno = mIT.mm_anno AND movmag.mm_ccserie = mIT.mm_serie AND " _
                     & " movmag.mm_ccnum = mIT.mm_numdoc AND movmag.mm_ccriga = mIT.mm_riga " _
                     & " WHERE km_codart = " & CLN__STD.CStrSQL(strCodart) _
                     & " AND km_magaz = " & nMagClav.ToString _
                     & " AND km_fase = " & lFase.ToString _
                     & " AND keymag.codditt = " & CLN__STD.CStrSQL(strDitta) _
                     & " AND movmag.mm_ccnum <> 0 "

            ' The document being edited is excluded as in ApriSaldiClav, including the mapping of
            ' type "T" to "U".
            If Not bNew Then
                strSQL = strSQL _
                         & " AND NOT (movmag.mm_tipork = " _
                         & CLN__STD.CStrSQL(IIf(strTipo = "T", "U", strTipo)) _
                         & " AND movmag.mm_anno = " & nAnno.ToString _
                         & " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) _
                         & " AND movmag.mm_numdoc = " & lNumdoc.ToString _
                         & ")"
            End If
            ' Groups whose signed quantity nets to zero are discarded, so only open references
            ' reach dttOut.
            strSQL = strSQL & " GROUP BY movmag.mm_cctipo, movmag.mm_ccanno, movmag.mm_ccserie, movmag.mm_ccnum, movmag.mm_ccriga " _
                     & " HAVING(Sum(movmag.mm_quant * keymag.km_carscar) <> 0)"

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally

        End Try

    End Function

    '** ClavGetTmDatdoc
    Public Overridable Function ClavGetTmDatdoc(ByVal strDitta As String, ByVal strClTipoDoc As String, _
                                                ByVal nClAnno As Integer, ByVal strClSerie As String, ByVal lClNumdoc As Integer, _
                                                Optional ByRef dttOut As DataTable = Nothing) As Date
        Try
            ' Passing -1 as the row selects the header-only branch of the full overload, so dttOut
            ' gets the testmag columns plus an empty xx_desconto.
            Return ClavGetTmDatdoc(strDitta, strClTipoDoc, nClAnno, strClSerie, lClNumdoc, -1, dttOut:=dttOut)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally
        End Try
    End Function

    '** ClavGetTmDatdoc
    Public Overridable Function ClavGetTmDatdoc(ByVal strDitta As String, ByVal strClTipoDoc As String, _
                                                ByVal nClAnno As Integer, ByVal strClSerie As String, ByVal lClNumdoc As Integer, ByVal lClRiga As Integer, _
                                                ByRef dttOut As DataTable) As Date
        ' nResult keeps the default Date value when no header matches; this is what the method
        ' returns for a missing document.
        Dim nResult As Date
        Dim strSQL As String = ""
        Try
            '                     /*******************/
            Dim oReturn As Object = Nothing
            ' Index 6 of this array is dttOut, which is read back below when the custom path
            ' answers.
            Dim oParameters As New ArrayList(New Object() {strDitta, strClTipoDoc, nClAnno, strClSerie, lClNumdoc, lClRiga, dttOut})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oParameters, oReturn) Then
                dttOut = oParameters(6)
                Return oReturn
            End If
            '                     /*******************/

            If dttOut Is Nothing Then
                ' dttOut is made non-null here, but it is then replaced by the table that
                ' OpenRecordset returns.
                dttOut = New DataTable
            End If

            nResult = Nothing
            strSQL = "SELECT * FROM testmag"
            ' With a specific row, the header is joined to that movement row through
            ' strJoinTestmagMovmag and enriched with job order, account name and lot descriptions.
            ' The WHERE added below tests mm_riga, so that join must expose movmag.
            If lClRiga <> -1 Then
                'NB.:in teoria non va bene la left join con la dstruct; pero' con i motori attuali (specialmente access)
                'questo e' l' unico modo per ereditare le informazioni della dstruct nella dttOut
                strSQL = "SELECT testmag.*, mm_lotto, alo_lottox as xx_lottox, mm_commeca, mm_subcommeca, mm_ubicaz, mm_descr, mm_desint, mm_note, co_descr1 as xx_commeca, an_descr1 as xx_desconto " _
                         & " FROM " & strJoinTestmagMovmag _
                         & " LEFT JOIN commess ON movmag.codditt = commess.codditt AND movmag.mm_commeca = commess.co_comme" _
                         & " LEFT JOIN anagra ON movmag.codditt = anagra.codditt AND testmag.tm_conto = anagra.an_conto" _
                         & " LEFT JOIN analotti ON movmag.codditt = analotti.codditt AND movmag.mm_codart = analotti.alo_codart AND movmag.mm_lotto = analotti.alo_lotto"
            Else
                ' The header-only query adds an empty xx_desconto so that both branches give
                ' callers that column.
                strSQL = "SELECT *, '' as xx_desconto FROM testmag"
            End If
            ' Both branches are filtered on the full header key: company, tm_tipork, tm_anno,
            ' tm_serie and tm_numdoc.
            strSQL = strSQL & " WHERE testmag.codditt = " & CLN__STD.CStrSQL(strDitta) _
                     & " AND tm_tipork = " & CLN__STD.CStrSQL(strClTipoDoc) _
                     & " AND tm_anno = " & nClAnno _
                     & " AND tm_serie = " & CLN__STD.CStrSQL(strClSerie) _
                     & " AND tm_numdoc = " & lClNumdoc.ToString
            If lClRiga <> -1 Then
                strSQL = strSQL & " AND mm_riga = " & lClRiga.ToString
            End If
            ' dttOut keeps every returned row; only the first row's tm_datdoc, converted by
            ' NTSCDate, becomes the result.
            dttOut = OpenRecordset(strSQL)
            If dttOut.Rows.Count > 0 Then
                nResult = CLN__STD.NTSCDate(dttOut.Rows(0)("tm_datdoc"))
            End If
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally

        End Try

        Return nResult
    End Function
    '*** ClavGetDatiRiga
    Public Overridable Function ClavGetDatiRiga(ByVal strDitta As String, ByVal strClTipoDoc As String, _
                                                ByVal nClAnno As Integer, ByVal strClSerie As String, ByVal lClNumdoc As Integer, ByVal lClRiga As Integer, _
                                                ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try

            ' dttOut is non-null even on the early return below, so callers can read Rows without
            ' a null check.
            If dttOut Is Nothing Then
                dttOut = New DataTable
            End If

            ' -1 means no row reference, so no query runs and False is returned with an empty
            ' table.
            If lClRiga = -1 Then
                Return False
            End If

            ' Reads every movmag column of one document row, adding job order and lot
            ' descriptions. The LEFT JOINs keep the row even when the job order or lot has no
            ' master record.
            strSQL = "SELECT movmag.*, co_descr1 AS xx_commeca, alo_lottox AS xx_lottox" _
                     & " FROM movmag" _
                     & " LEFT JOIN commess ON movmag.codditt = commess.codditt AND movmag.mm_commeca = commess.co_comme" _
                     & " LEFT JOIN analotti ON movmag.codditt = analotti.codditt AND movmag.mm_codart = analotti.alo_codart AND movmag.mm_lotto = analotti.alo_lotto" _
                     & " WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) _
                     & " AND mm_tipork = " & CLN__STD.CStrSQL(strClTipoDoc) _
                     & " AND mm_anno = " & nClAnno _
                     & " AND mm_serie = " & CLN__STD.CStrSQL(strClSerie) _
                     & " AND mm_numdoc = " & lClNumdoc.ToString _
                     & " AND mm_riga = " & lClRiga.ToString
            ' A missing row still returns True, so callers learn whether the row exists only from
            ' dttOut.Rows.Count.
            dttOut = OpenRecordset(strSQL)
            If dttOut.Rows.Count = 0 Then
                Return True
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally

        End Try
    End Function

    '*** LeggiLottoRiga
    Public Overridable Function LeggiLottoRiga(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer) As Integer
        Dim strSQL As String = ""
        Dim dttOut As DataTable
        Dim nReturn As Integer = 0
        Try
            ' Reads the lot number of one movement row, identified by the full document key plus
            ' the row number.
            strSQL = "SELECT mm_lotto FROM movmag WHERE" _
                     & " codditt = " & CLN__STD.CStrSQL(strDitta) _
                     & " AND mm_tipork = " & CLN__STD.CStrSQL(strTipoDoc) _
                     & " AND mm_anno = " & nAnno _
                     & " AND mm_serie = " & CLN__STD.CStrSQL(strSerie) _
                     & " AND mm_numdoc = " & lNumdoc.ToString _
                     & " AND mm_riga = " & lRiga.ToString
            dttOut = OpenRecordset(strSQL)
            ' When no row matches, the function returns 0, the starting value of nReturn.
            If dttOut.Rows.Count > 0 Then
                nReturn = CLN__STD.NTSCInt(dttOut.Rows(0)("mm_lotto"))
            End If
            ' The table is cleared once the value is read; only the integer leaves the method.
            dttOut.Clear()

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally

        End Try
        Return nReturn
    End Function

    '*** GetWhereStampaRegCassa
    Public Overridable Function GetWhereStampaRegCassa(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal bOrdini As Boolean) As String
        Dim strWhere As String = ""

        Try
            ' The fragment starts with a space and has no WHERE keyword. Its columns are
            ' table-qualified, so the caller's query must contain testord when bOrdini is True and
            ' testmag otherwise. For example, bOrdini True with number 12 ends in "AND
            ' testord.td_numord = 12".
            If bOrdini Then
                strWhere = " testord.td_tipork = " & CLN__STD.CStrSQL(strTipoDoc) _
                           & " AND testord.td_anno = " & nAnno _
                           & " AND testord.td_serie = " & CLN__STD.CStrSQL(strSerie) _
                           & " AND testord.td_numord = " & lNumdoc.ToString
            Else
                strWhere = " testmag.tm_tipork = " & CLN__STD.CStrSQL(strTipoDoc) _
                           & " AND testmag.tm_anno = " & nAnno _
                           & " AND testmag.tm_serie = " & CLN__STD.CStrSQL(strSerie) _
                           & " AND testmag.tm_numdoc = " & lNumdoc.ToString
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strWhere, oApp.InfoError, "", False))
        Finally

        End Try
        Return strWhere
    End Function

    '*** GetTotincaFromReincpag
    Public Overridable Function GetTotincaFromReincpag(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Decimal
        Dim dccTotinca As Decimal
        Dim strSQL As String = ""
        Dim dtb As New DataTable
        Try
            ' This starting value is returned unchanged when the document has no payment row with
            ' mmp_tipoentusc 'C', which lets callers tell that case apart from a real amount.
            dccTotinca = New Decimal(-999999999)

            ' Rows are sorted by mmp_riga and only the first row's mmp_importoda is used, so any
            ' further matching rows are ignored.
            strSQL = "SELECT mmp_importoda FROM reincpag WHERE" _
                         & " codditt = " & CLN__STD.CStrSQL(strDitta) _
                         & " AND mmp_tipork = " & CLN__STD.CStrSQL(strTipoDoc) _
                         & " AND mmp_anno = " & nAnno _
                         & " AND mmp_serie = " & CLN__STD.CStrSQL(strSerie) _
                         & " AND mmp_numdoc = " & lNumdoc _
                         & " AND mmp_tipoentusc = 'C' ORDER BY mmp_riga"

            dtb = OpenRecordset(strSQL)
            If dtb.Rows.Count > 0 Then
                dccTotinca = CLN__STD.NTSCDec(dtb.Rows(0)("mmp_importoda"))
            Else
                ' Exit Try leaves dccTotinca at its starting value; the Finally block still runs.
                Exit Try
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            ' The table is cleared on every exit path, including when an exception is thrown.
            dtb.Clear()
        End Try
        Return dccTotinca
    End Function

    '*** GetWhereHltd
    Public Overridable Function GetWhereHltd(ByVal strDitta As String, ByVal strTipork As String, ByVal bNonProporreEvasioneIPSuNotePrel As Boolean, ByVal bNonMostrareImpegniPrenotASaldo As Boolean, ByVal bDocEmesso As Boolean, ByVal bNoEvasioneOrdSospesi As Boolean, ByVal nValuta As Integer, ByVal lConto As Integer, ByVal strScorpo As String) As String
        Try
            ' Delegates with bEscudiDocRetail False, so retail documents are not excluded.
            Return GetWhereHltd(strDitta, strTipork, bNonProporreEvasioneIPSuNotePrel, bNonMostrareImpegniPrenotASaldo, bDocEmesso, bNoEvasioneOrdSospesi, nValuta, lConto, strScorpo, False)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally

        End Try
    End Function

    '*** GetWhereHltd
    Public Overridable Function GetWhereHltd(ByVal strDitta As String, ByVal strTipork As String, ByVal bNonProporreEvasioneIPSuNotePrel As Boolean, ByVal bNonMostrareImpegniPrenotASaldo As Boolean, ByVal bDocEmesso As Boolean, ByVal bNoEvasioneOrdSospesi As Boolean, ByVal nValuta As Integer, ByVal lConto As Integer, ByVal strScorpo As String, ByVal bEscudiDocRetail As Boolean) As String
        Dim strWhere As String = ""
        Try
            '                     /*******************/
            Dim oReturn As Object = Nothing
            ' The array follows the parameter order of this overload; the custom result, if any,
            ' is converted to a string with NTSCStr.
            Dim oParameters As New ArrayList(New Object() {strDitta, strTipork, bNonProporreEvasioneIPSuNotePrel, bNonMostrareImpegniPrenotASaldo, bDocEmesso, bNoEvasioneOrdSospesi, nValuta, lConto, strScorpo, bEscudiDocRetail})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oParameters, oReturn) Then
                Return CLN__STD.NTSCStr(oReturn)
            End If
            '                     /*******************/

            Select Case strTipork
                ' Each requested document type maps to the order header types it may draw from.
                ' Any type not listed here falls to Case Else, where bDocEmesso chooses between
                ' 'O'/'#' and 'R'/'X'/'#'.
                Case "T" 'fatture
                    strWhere = "td_tipork = 'H'"
                Case "U" 'note addebito
                    strWhere = "td_tipork = 'Y'"
                Case "W" 'evasioni x preparazioni di gruppo
                    If bNonProporreEvasioneIPSuNotePrel Then
                        strWhere = "(td_tipork = 'R' OR td_tipork = 'X')"
                    Else
                        strWhere = "(td_tipork = 'R' OR td_tipork = 'Y' OR td_tipork = 'X')"
                    End If
                    ' The EXISTS subquery names testord directly, so the caller's FROM must expose
                    ' the order header as testord. It keeps only orders that have at least one
                    ' movord row with mo_flevapre 'C'.
                    If bNonMostrareImpegniPrenotASaldo Then
                        strWhere = strWhere & " AND EXISTS (" _
                                 & " SELECT mo_flevapre FROM movord" _
                                 & " WHERE movord.codditt = " & CLN__STD.CStrSQL(strDitta) _
                                 & " AND testord.td_tipork = movord.mo_tipork AND " _
                                 & " testord.td_anno = movord.mo_anno AND testord.td_serie = movord.mo_serie AND " _
                                 & " testord.td_numord = movord.mo_numord AND movord.mo_flevapre = 'C')"
                    End If
                Case "Z" 'Movimenti del magazzino
                    strWhere = "(td_tipork = 'O' OR td_tipork = 'Y' OR td_tipork = 'X' OR td_tipork = '#')"
                Case Else 'ordini (o bolle)
                    If Not bDocEmesso Then
                        strWhere = "(td_tipork = 'O' OR td_tipork = '#')"
                    Else
                        strWhere = "(td_tipork = 'R' OR td_tipork = 'X' OR td_tipork = '#')"
                    End If
            End Select
            ' The optional filters below are each appended with a leading AND after the type
            ' condition.
            If bEscudiDocRetail Then
                strWhere = strWhere & " AND td_retail <> 'S'"
            End If
            If bNoEvasioneOrdSospesi Then
                strWhere = strWhere & " AND td_sospeso = 'N' "
            End If
            ' An account of zero adds no account filter.
            If lConto <> 0 Then
                strWhere = strWhere & " AND td_conto = " & lConto.ToString
            End If
            ' These conditions are always appended. For example, strTipork "T", lConto 0, no flags
            ' and nValuta 0 give "td_tipork = 'H' AND td_flevas <> 'S' AND td_valuta = 0 AND
            ' td_scorpo = " followed by the quoted strScorpo.
            strWhere = strWhere & " AND td_flevas <> 'S' AND td_valuta = " & nValuta _
                       & " AND td_scorpo = " & CLN__STD.CStrSQL(strScorpo)

            Return strWhere
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strWhere, oApp.InfoError, "", False))
        Finally

        End Try
    End Function

    '*** GetWhereHlmo
    Public Overridable Function GetWhereHlmo(ByVal strDitta As String, ByVal strTipork As String, ByVal strScorpo As String, ByVal lConto As Integer, ByVal nValuta As Integer, ByVal bNonProporreEvasioneIPSuNotePrel As Boolean, ByVal bDocEmesso As Boolean, ByVal bFiltroMagazRigheOrdini As Boolean, ByVal nFiltroMagazRigheOrdiniEscludiTipobf As Integer, ByVal bNoEvasioneOrdSospesi As Boolean, ByVal nMagaz As Integer, ByVal nMagaz2 As Integer, ByVal nTipobf As Integer) As String
        Try
            ' Delegates with bEscudiDocRetail False, so retail orders stay included.
            Return GetWhereHlmo(strDitta, strTipork, strScorpo, lConto, nValuta, bNonProporreEvasioneIPSuNotePrel, bDocEmesso, bFiltroMagazRigheOrdini, nFiltroMagazRigheOrdiniEscludiTipobf, bNoEvasioneOrdSospesi, nMagaz, nMagaz2, nTipobf, False)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally

        End Try
    End Function
    '*** GetWhereHlmo
    Public Overridable Function GetWhereHlmo(ByVal strDitta As String, ByVal strTipork As String, ByVal strScorpo As String, ByVal lConto As Integer, ByVal nValuta As Integer, ByVal bNonProporreEvasioneIPSuNotePrel As Boolean, ByVal bDocEmesso As Boolean, ByVal bFiltroMagazRigheOrdini As Boolean, ByVal nFiltroMagazRigheOrdiniEscludiTipobf As Integer, ByVal bNoEvasioneOrdSospesi As Boolean, ByVal nMagaz As Integer, ByVal nMagaz2 As Integer, ByVal nTipobf As Integer, ByVal bEscudiDocRetail As Boolean) As String
        Dim strWhere As String = ""
        Dim strPartWhere As String = ""
        Try

            '                     /*******************/
            Dim oReturn As Object = Nothing
            Dim oParameters As New ArrayList(New Object() {strDitta, strTipork, strScorpo, lConto, nValuta, bNonProporreEvasioneIPSuNotePrel, _
                                               bDocEmesso, bFiltroMagazRigheOrdini, nFiltroMagazRigheOrdiniEscludiTipobf, bNoEvasioneOrdSospesi, _
                                               nMagaz, nMagaz2, nTipobf, bEscudiDocRetail})
            ' When the custom function answers, its result is converted with NTSCStr and no
            ' fragment is built here.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oParameters, oReturn) Then
                Return CLN__STD.NTSCStr(oReturn)
            End If
            '                     /*******************/

            strWhere = ""
            ' The type mapping follows GetWhereHltd but works at row level: the W and Z cases also
            ' require mo_flevapre <> 'S'. The caller's query must therefore include movord columns
            ' alongside the td_ columns.
            Select Case strTipork
                Case "T" 'fatture
                    strPartWhere = "td_tipork = 'H'"
                Case "U" 'note addebito
                    strPartWhere = "td_tipork = 'Y'"
                Case "W" 'evasioni x preparazioni di gruppo
                    If bNonProporreEvasioneIPSuNotePrel Then
                        strPartWhere = "(td_tipork = 'R' OR td_tipork = 'X' ) AND mo_flevapre <> 'S'"
                    Else
                        strPartWhere = "(td_tipork = 'R' OR td_tipork = 'Y' OR td_tipork = 'X' ) AND mo_flevapre <> 'S'"
                    End If
                Case "Z" 'impegni del magazzino
                    strPartWhere = "(td_tipork = 'O' OR td_tipork = 'Y' OR td_tipork = 'X' OR td_tipork = '#') AND mo_flevapre <> 'S'"
                Case Else 'ordini (o bolle)
                    If Not bDocEmesso Then
                        strPartWhere = "(td_tipork = 'O' OR td_tipork = '#')"
                    Else
                        strPartWhere = "(td_tipork = 'R' OR td_tipork = 'X' OR td_tipork = '#')"
                    End If
            End Select
            ' Unlike GetWhereHltd, td_conto is always filtered, even when lConto is 0, and evasion
            ' is tested on the row flag mo_flevas rather than on the header.
            strWhere = strPartWhere & " AND td_conto = " & lConto &
                       " AND td_valuta = " & nValuta &
                       " AND td_scorpo = " & CLN__STD.CStrSQL(strScorpo) & " AND mo_flevas <> 'S'"

            If bEscudiDocRetail Then
                strWhere = strWhere & " AND td_retail <> 'S'"
            End If

            'Filtro per magazc
            If bFiltroMagazRigheOrdini = True Then

                ' With the warehouse filter on, rows must match nMagaz. They must also match
                ' nMagaz2 unless nTipobf equals the excluded value: for example, an excluded value
                ' of 3 with nTipobf 3 filters on mo_magaz only.
                strWhere = strWhere & " AND mo_magaz = " & nMagaz

                If nFiltroMagazRigheOrdiniEscludiTipobf <> nTipobf Then
                    strWhere = strWhere & " AND mo_magaz2 = " & nMagaz2
                End If

            End If

            ' Suspended orders are dropped only when requested; the condition ends with a trailing
            ' space.
            If bNoEvasioneOrdSospesi Then
                strWhere = strWhere & " AND td_sospeso = 'N' "
            End If

            Return strWhere
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strWhere, oApp.InfoError, "", False))
        Finally

        End Try
    End Function

End Class
