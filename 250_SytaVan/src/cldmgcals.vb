' Maintains the price-list table listini and the last-update stamp an_ultagg of the matching
' accounts in anagra, working only through SQL strings passed to OpenRecordset and Execute. The
' Get methods select rows by the same filters that the ElaboraListiniErrori and
' ElaboraListiniVecchi deletions use, so a caller can list the rows before removing them.
' ElaboraListino, VerificaListiniSuccessivi and PortaAScadenzaListini change validity periods,
' either for one row or for every row that shares its nine-column key. Whenever account lists
' change, the account's an_ultagg is set to the server time. The overloads without lCoddest pass
' 0, and several full overloads first offer the call to a custom override.
Imports System
Imports System.Data
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' Every public method is Overridable and handles errors the same way: the exception, this instance
''' and the last SQL text go to GestError, and the result is rethrown as NTSException, so the
''' failing statement travels with the error.
''' </summary>
Public Class CLDMGCALS
    Inherits CLD__BASE

    ''' <summary>
    ''' Closes the validity gap that dtrTmp leaves in its key, where the key is company, article,
    ''' codlavo, account, destination, currency, codtpro, list number and phase. The rows that
    ''' expire the day before dtrTmp starts get a new expiry: the day before the next list that
    ''' starts after dtrTmp's expiry, or the default far-future date when there is no such list.
    ''' Returns True or throws.
    ''' </summary>
    Public Overridable Function ElaboraListini(strDitta As String, _
                                                dtrTmp As System.Data.DataRow) As Boolean
        Dim strSQL As String = ""
        ' Expiry used when no later list exists for the key, so the predecessor stays open-ended.
        Dim dtData As Date = New Date(2099, 12, 31)
        Dim lrec As DataTable
        Dim strWhere As String
        Try
            With dtrTmp
                ' codditt and lc_codart are quoted by CStrSQL; the other seven key columns are
                ' numeric and are inserted as bare text by NTSCStr. The same fragment filters both
                ' the SELECT and the UPDATE, so both statements see exactly the same key.
                strWhere = " WHERE codditt = " & CStrSQL(strDitta) & _
                              "   AND lc_codart = " & CStrSQL(.Item("lc_codart")) & _
                              "   AND lc_codlavo = " & NTSCStr(.Item("lc_codlavo")) & _
                              "   AND lc_conto = " & NTSCStr(.Item("lc_conto")) & _
                              "   AND lc_coddest = " & NTSCStr(.Item("lc_coddest")) & _
                              "   AND lc_codvalu = " & NTSCStr(.Item("lc_codvalu")) & _
                              "   AND lc_codtpro = " & NTSCStr(.Item("lc_codtpro")) & _
                              "   AND lc_listino = " & NTSCStr(.Item("lc_listino")) & _
                              "   AND lc_fase = " & NTSCStr(.Item("lc_fase"))
                
                ' Earliest start among lists of the same key that begin strictly after dtrTmp's
                ' own expiry. dtrTmp itself can't match, because its start is not after its
                ' expiry.
                strSQL = "SELECT MIN(lc_datagg) AS dtagg FROM listini" & strWhere & _
                              "   AND lc_datagg > " & CDataSQL(NTSCDate(.Item("lc_datscad")))
                lrec = OpenRecordset(strSQL)


                ' MIN over no rows still returns one row holding NULL, so the DBNull test is what
                ' detects "no later list".
                If lrec.Rows.Count > 0 AndAlso Not IsDBNull(lrec.Rows(0).Item("dtagg")) Then
                    ' Example with day numbers: dtrTmp runs from day 10 to day 20 and the next
                    ' list starts on day 31. The predecessor then expires on day 30, and days 10
                    ' to 30 are covered by it again.
                    dtData = NTSCDate(lrec.Rows(0).Item("dtagg")).AddDays(-1)
                End If

                ' Only rows whose expiry is exactly dtrTmp's start minus one day are changed. That
                ' makes them the immediate predecessors, and other periods of the key are left
                ' alone.
                strSQL = "UPDATE listini " & _
                        "  SET lc_datscad = " & CDataSQL(dtData) & _
                        strWhere & _
                        "   AND lc_datscad = " & CDataSQL(NTSCDate(.Item("lc_datagg")).AddDays(-1))

                Execute(strSQL)

            End With

            ' Account 0 marks a generic list with no anagra row, so the timestamp is touched only
            ' for real accounts.
            If NTSCInt(dtrTmp.Item("lc_conto")) <> 0 Then
                UpdateTimeStampConto(strDitta, NTSCInt(dtrTmp.Item("lc_conto")))
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function


    ''' <summary>
    ''' Same as the full overload with destination 0. That value matters only when stredConto is
    ''' non-zero.
    ''' </summary>
    Public Overridable Function ElaboraListiniErrori(strDitta As String, _
                                  strQuery As String, _
                                  bopTipolist0 As Boolean, _
                                  stredDtinval As String, _
                                  stredCodvalu As String, _
                                  stredCodlavo As String, _
                                  bopTipolist1 As Boolean, _
                                  stredConto As String, _
                                  bedCodtpro As Boolean, _
                                  stredCodtpro As String, _
                                  bopUltimaFase As Boolean, _
                                  bopSoloFase As Boolean, _
                                  stredFase As String, _
                                  stredListino As String, _
                                  bopTipolist2 As Boolean, _
                                  ByRef lRecords As Integer) As Boolean
        Try
            Return ElaboraListiniErrori(strDitta, strQuery, bopTipolist0, stredDtinval, stredCodvalu, stredCodlavo, _
                                        bopTipolist1, stredConto, bedCodtpro, stredCodtpro, bopUltimaFase, bopSoloFase, stredFase, stredListino, _
                                        bopTipolist2, lRecords, 0)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Deletes every list that starts exactly on stredDtinval and matches the currency, codlavo and
    ''' optional filters. It first stamps the accounts that own the account lists about to go.
    ''' lRecords receives the value Execute returns for the DELETE.
    ''' </summary>
    Public Overridable Function ElaboraListiniErrori(strDitta As String, _
                                  strQuery As String, _
                                  bopTipolist0 As Boolean, _
                                  stredDtinval As String, _
                                  stredCodvalu As String, _
                                  stredCodlavo As String, _
                                  bopTipolist1 As Boolean, _
                                  stredConto As String, _
                                  bedCodtpro As Boolean, _
                                  stredCodtpro As String, _
                                  bopUltimaFase As Boolean, _
                                  bopSoloFase As Boolean, _
                                  stredFase As String, _
                                  stredListino As String, _
                                  bopTipolist2 As Boolean, _
                                  ByRef lRecords As Integer, ByVal lCoddest As Integer) As Boolean
        Dim strSQL As String = ""
        Dim strWhere As String = ""

        Try
            Dim oRet As Object = Nothing
            Dim args As New ArrayList(New Object() {strDitta, strQuery, bopTipolist0, stredDtinval, stredCodvalu, _
                                        stredCodlavo, bopTipolist1, stredConto, bedCodtpro, stredCodtpro, bopUltimaFase, bopSoloFase, _
                                        stredFase, stredListino, bopTipolist2, lRecords, lCoddest})

            ' A custom implementation can replace this method. args(15) is the lRecords slot, so
            ' the count it writes there is copied back to the ByRef parameter before its result is
            ' returned.
            If CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod(), args, oRet) Then
                lRecords = NTSCInt(args(15))

                Return CBool(oRet)
            End If

            ' strWhere starts empty and carries whatever TraduciWhere produces from strQuery. It
            ' is appended to both the UPDATE and the DELETE so that they touch the same rows.
            TraduciWhere(strQuery, strWhere)

            ' The stamp must run before the DELETE, because it finds the accounts by joining
            ' listini, and those rows no longer exist once they are deleted. Generic lists
            ' (bopTipolist0) skip it, because they have no account.
            If bopTipolist0 = False Then
                strSQL = "UPDATE anagra SET an_ultagg = GETDATE() FROM listini, artico " & _
                         "WHERE anagra.codditt = listini.codditt AND anagra.an_conto = listini.lc_conto" & _
                         " AND artico.codditt = listini.codditt AND artico.ar_codart = listini.lc_codart" & _
                         " AND anagra.codditt = " & CStrSQL(strDitta)

                ' Only account lists (lc_conto <> 0, lc_listino 0) can point to an anagra row.
                ' lc_tipo follows the same bopTipolist1 and bopTipolist2 conditions as the DELETE.
                strSQL &= " AND lc_datagg = " & CDataSQL(stredDtinval) & _
                          " AND lc_codvalu = " & NTSCInt(stredCodvalu) & _
                          " AND lc_codlavo = " & NTSCInt(stredCodlavo) & _
                          " AND lc_conto <> 0 AND lc_listino = 0"

                ' The two type flags append their conditions independently, both here and in the
                ' DELETE, so the two statements stay aligned whatever combination is passed.
                If bopTipolist1 Then
                    strSQL &= " AND lc_tipo = 'C'"
                End If

                If bopTipolist2 Then
                    strSQL &= " AND lc_tipo = 'F'"
                End If

                ' A destination is matched only when a specific account is given. Without an
                ' account, lists for all destinations of all accounts qualify.
                If NTSCInt(stredConto) <> 0 Then
                    strSQL &= " AND lc_conto = " & NTSCInt(stredConto) & _
                            " AND lc_coddest = " & lCoddest.ToString
                End If

                If bedCodtpro Then
                    strSQL &= " AND lc_codtpro = " & NTSCInt(stredCodtpro)
                End If

                ' Keeps only rows whose phase equals the article's last phase, taken from the
                ' artico row it is joined with.
                If bopUltimaFase Then
                    strSQL &= " AND ar_ultfase = lc_fase"
                End If

                If bopSoloFase Then
                    strSQL &= " AND lc_fase = " & NTSCInt(stredFase)
                End If

                strSQL &= strWhere
                Execute(strSQL)
            End If

            ' Uses the DELETE ... FROM join form, so a listini row is removed only when its
            ' article exists in artico for the same company. Here strWhere follows the company
            ' condition directly rather than coming last.
            strSQL = "DELETE listini FROM artico WHERE listini.codditt = artico.codditt AND listini.lc_codart = artico.ar_codart AND listini.codditt = " & CStrSQL(strDitta) & strWhere

            ' Generic lists have a blank type and account 0. A non-zero stredListino narrows the
            ' deletion to that list number, and 0 means every generic list.
            If bopTipolist0 Then
                strSQL &= " AND lc_tipo = ' ' AND lc_conto = 0"

                If NTSCInt(stredListino) <> 0 Then
                    strSQL &= " AND lc_listino = " & NTSCInt(stredListino)
                End If

            End If

            ' Account lists are those with a non-zero account and list number 0, optionally
            ' narrowed by type, account and destination as in the stamp above.
            If bopTipolist0 = False Then
                If bopTipolist1 Then
                    strSQL &= " AND lc_tipo = 'C'"
                End If

                If bopTipolist2 Then
                    strSQL &= " AND lc_tipo = 'F'"
                End If

                strSQL &= " AND lc_conto <> 0 AND lc_listino = 0"

                If NTSCInt(stredConto) <> 0 Then
                    strSQL &= " AND lc_conto = " & NTSCInt(stredConto) & _
                            " AND lc_coddest = " & lCoddest.ToString
                End If

            End If

            ' Conditions shared by both kinds of list. Only lists that start on exactly this date
            ' are removed, not lists that merely cover it.
            strSQL &= " AND lc_datagg = " & CDataSQL(stredDtinval) & _
                      " AND lc_codvalu = " & NTSCInt(stredCodvalu) & _
                      " AND lc_codlavo = " & NTSCInt(stredCodlavo)

            If bedCodtpro Then
                strSQL &= " AND lc_codtpro = " & NTSCInt(stredCodtpro)
            End If

            If bopUltimaFase Then
                strSQL &= " AND ar_ultfase = lc_fase"
            End If

            If bopSoloFase Then
                strSQL &= " AND lc_fase = " & NTSCInt(stredFase)
            End If

            ' Execute's return value is passed back to the caller as the record count. The
            ' UPDATE's return above is discarded.
            lRecords = Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Deletes lists that expire on or before stredDtfival, with the same type, account and
    ''' optional filters as ElaboraListiniErrori. It has no custom hook and no overload without
    ''' lCoddest. Account owners are stamped first, and lRecords receives Execute's return for the
    ''' DELETE.
    ''' </summary>
    Public Overridable Function ElaboraListiniVecchi(strDitta As String, _
                                      strQuery As String, _
                                      bopTipolist0 As Boolean, _
                                      stredCodvalu As String, _
                                      stredCodlavo As String, _
                                      stredDtfival As String, _
                                      bopTipolist1 As Boolean, _
                                      stredConto As String, _
                                      bedCodtpro As Boolean, _
                                      stredCodtpro As String, _
                                      bopUltimaFase As Boolean, _
                                      bopSoloFase As Boolean, _
                                      stredFase As String, _
                                      stredListino As String, _
                                      bopTipolist2 As Boolean, _
                                      ByRef lRecords As Integer, ByVal lCoddest As Integer) As Boolean
        Dim strSQL As String = ""
        Dim strWhere As String = ""

        Try
            TraduciWhere(strQuery, strWhere)

            ' As in ElaboraListiniErrori, the stamp has to come before the DELETE because it
            ' locates accounts through the listini rows being removed.
            If bopTipolist0 = False Then
                strSQL = "UPDATE anagra SET an_ultagg = GETDATE() FROM listini, artico " & _
                         "WHERE anagra.codditt = listini.codditt AND anagra.an_conto = listini.lc_conto" & _
                         " AND artico.codditt = listini.codditt AND artico.ar_codart = listini.lc_codart" & _
                         " AND anagra.codditt = " & CStrSQL(strDitta)

                ' Here selection is by expiry (lc_datscad <= cutoff) instead of by start date, so
                ' every list that has ended by the cutoff qualifies.
                strSQL &= " AND lc_codvalu = " & NTSCInt(stredCodvalu) & _
                          " AND lc_codlavo = " & NTSCInt(stredCodlavo) & _
                          " AND lc_conto <> 0 AND lc_listino = 0" & _
                          " AND lc_datscad <= " & CDataSQL(stredDtfival)

                If bopTipolist1 Then
                    strSQL &= " AND lc_tipo = 'C'"
                End If

                If bopTipolist2 Then
                    strSQL &= " AND lc_tipo = 'F'"
                End If

                If NTSCInt(stredConto) <> 0 Then
                    strSQL &= " AND lc_conto = " & NTSCInt(stredConto) & _
                            " AND lc_coddest = " & lCoddest.ToString
                End If

                If bedCodtpro Then
                    strSQL &= " AND lc_codtpro = " & NTSCInt(stredCodtpro)
                End If

                If bopUltimaFase Then
                    strSQL &= " AND ar_ultfase = lc_fase"
                End If

                If bopSoloFase Then
                    strSQL &= " AND lc_fase = " & NTSCInt(stredFase)
                End If

                strSQL &= strWhere
                Execute(strSQL)
            End If

            ' Unlike ElaboraListiniErrori, strWhere is appended at the very end of this DELETE,
            ' after all the fixed conditions.
            strSQL = "DELETE listini FROM artico WHERE listini.codditt = artico.codditt AND listini.lc_codart = artico.ar_codart and listini.codditt = " & CStrSQL(strDitta)

            If bopTipolist0 Then
                strSQL &= " AND lc_tipo = ' ' AND lc_conto = 0"

                If NTSCInt(stredListino) <> 0 Then
                    strSQL &= " AND lc_listino = " & NTSCInt(stredListino)
                End If

            End If

            If bopTipolist0 = False Then
                If bopTipolist1 Then
                    strSQL &= " AND lc_tipo = 'C'"
                End If

                If bopTipolist2 Then
                    strSQL &= " AND lc_tipo = 'F'"
                End If

                strSQL &= " AND lc_conto <> 0 AND lc_listino = 0"

                If NTSCInt(stredConto) <> 0 Then
                    strSQL &= " AND lc_conto = " & NTSCInt(stredConto) & _
                            " AND lc_coddest = " & lCoddest.ToString
                End If

            End If

            ' This must be the same cutoff test as in the stamp above. Otherwise accounts would be
            ' stamped for rows that are not deleted, or the reverse.
            strSQL &= " AND lc_codvalu = " & NTSCInt(stredCodvalu) & _
                      " AND lc_codlavo = " & NTSCInt(stredCodlavo) & _
                      " AND lc_datscad <= " & CDataSQL(stredDtfival)

            If bedCodtpro Then
                strSQL &= " AND lc_codtpro = " & NTSCInt(stredCodtpro)
            End If

            If bopUltimaFase Then
                strSQL &= " AND ar_ultfase = lc_fase"
            End If

            If bopSoloFase Then
                strSQL &= " AND lc_fase = " & NTSCInt(stredFase)
            End If

            strSQL &= strWhere
            ' The count Execute returns for the DELETE goes back through the ByRef parameter.
            lRecords = Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Delegates with destination 0. Errors raised here are logged without SQL text, because the
    ''' inner call has already reported its own.
    ''' </summary>
    Public Overridable Function GetListini(strDitta As String, _
                                strQuery As String, _
                                bopTipolist0 As Boolean, _
                                stredListino As String, _
                                bopTipolist1 As Boolean, _
                                bopTipolist2 As Boolean, _
                                stredConto As String, _
                                stredCodvalu As String, _
                                stredCodlavo As String, _
                                stredDtinval As String, _
                                bedCodtpro As Boolean, _
                                stredCodtpro As String, _
                                bopUltimaFase As Boolean, _
                                bopSoloFase As Boolean, _
                                stredFase As String, _
                                ByRef ds As System.Data.DataSet) As Boolean
        Try
            Return GetListini(strDitta, strQuery, bopTipolist0, stredListino, bopTipolist1, bopTipolist2, stredConto, stredCodvalu, _
                    stredCodlavo, stredDtinval, bedCodtpro, stredCodtpro, bopUltimaFase, bopSoloFase, stredFase, ds, 0)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Returns, in table LISTINI of ds, the key columns, start and expiry of the lists that
    ''' ElaboraListiniErrori would delete for the same arguments: lists starting exactly on
    ''' stredDtinval. The result is read from the DBAZI database.
    ''' </summary>
    Public Overridable Function GetListini(strDitta As String, _
                                strQuery As String, _
                                bopTipolist0 As Boolean, _
                                stredListino As String, _
                                bopTipolist1 As Boolean, _
                                bopTipolist2 As Boolean, _
                                stredConto As String, _
                                stredCodvalu As String, _
                                stredCodlavo As String, _
                                stredDtinval As String, _
                                bedCodtpro As Boolean, _
                                stredCodtpro As String, _
                                bopUltimaFase As Boolean, _
                                bopSoloFase As Boolean, _
                                stredFase As String, _
                                ByRef ds As System.Data.DataSet, ByVal lCoddest As Integer) As Boolean
        Dim strSQL As String = ""

        Try
            Dim oRet As Object = Nothing
            Dim args As New ArrayList(New Object() {strDitta, strQuery, bopTipolist0, stredListino, bopTipolist1, bopTipolist2, stredConto, stredCodvalu, _
                                        stredCodlavo, stredDtinval, bedCodtpro, stredCodtpro, bopUltimaFase, bopSoloFase, _
                                        stredFase, ds, lCoddest})

            ' Custom override hook. args(15) holds the DataSet, which is passed back through ds.
            If CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod(), args, oRet) Then
                ds = CType(args(15), DataSet)

                Return CBool(oRet)
            End If

            ' The SELECT list omits lc_tipo and lc_progr. A row from this result therefore can't
            ' be used where lc_progr is needed, as in PortaAScadenzaListini.
            strSQL = "SELECT listini.lc_codart, listini.lc_codlavo, listini.lc_conto, listini.lc_codvalu, listini.lc_codtpro," & _
                        " listini.lc_listino, listini.lc_datagg, listini.lc_fase, listini.lc_datscad, listini.lc_coddest " & _
                        " FROM listini INNER JOIN artico ON (listini.codditt = artico.codditt)" & _
                        " AND (listini.lc_codart = artico.ar_codart)" & _
                        " WHERE listini.codditt = " & CStrSQL(strDitta)

            ' Generic lists, with an optional list-number filter where 0 means all.
            If bopTipolist0 Then
                strSQL &= " AND lc_tipo = ' ' AND lc_conto = 0"

                If NTSCInt(stredListino) <> 0 Then
                    strSQL &= " AND lc_listino = " & NTSCInt(stredListino)
                End If

            End If

            If bopTipolist0 = False Then
                If bopTipolist1 Then
                    strSQL &= " AND lc_tipo = 'C'"
                End If

                If bopTipolist2 Then
                    strSQL &= " AND lc_tipo = 'F'"
                End If

                ' Account lists, optionally for one account and destination.
                strSQL &= " AND lc_conto <> 0 AND lc_listino = 0"

                If NTSCInt(stredConto) <> 0 Then
                    strSQL &= " AND lc_conto = " & NTSCInt(stredConto) & _
                            " AND lc_coddest = " & lCoddest.ToString
                End If

            End If

            ' Start-date equality makes this the same selection as the deletion in
            ' ElaboraListiniErrori.
            strSQL &= " AND lc_codvalu = " & NTSCInt(stredCodvalu) & _
                      " AND lc_codlavo = " & NTSCInt(stredCodlavo) & _
                      " AND lc_datagg = " & CDataSQL(stredDtinval)

            If bedCodtpro Then
                strSQL &= " AND lc_codtpro = " & NTSCInt(stredCodtpro)
            End If

            If bopUltimaFase Then
                strSQL &= " AND ar_ultfase = lc_fase"
            End If

            If bopSoloFase Then
                strSQL &= " AND lc_fase = " & NTSCInt(stredFase)
            End If

            ' Here TraduciWhere receives the whole statement rather than an empty fragment, so the
            ' user query is applied after all the fixed filters.
            TraduciWhere(strQuery, strSQL)
            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "LISTINI")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Delegates with destination 0 and logs failures without SQL text.
    ''' </summary>
    Public Overridable Function GetListiniVecchi(strDitta As String, _
                                      strQuery As String, _
                                      bopTipolist0 As Boolean, _
                                      stredCodvalu As String, _
                                      stredCodlavo As String, _
                                      stredDtfival As String, _
                                      bopTipolist1 As Boolean, _
                                      stredConto As String, _
                                      bedCodtpro As Boolean, _
                                      stredCodtpro As String, _
                                      bopUltimaFase As Boolean, _
                                      bopSoloFase As Boolean, _
                                      stredFase As String, _
                                      stredListino As String, _
                                      bopTipolist2 As Boolean, _
                                      ByRef dsListini As System.Data.DataSet) As Boolean
        Try
            Return GetListiniVecchi(strDitta, strQuery, bopTipolist0, stredCodvalu, stredCodlavo, stredDtfival, bopTipolist1, stredConto, bedCodtpro, _
                stredCodtpro, bopUltimaFase, bopSoloFase, stredFase, stredListino, bopTipolist2, dsListini, 0)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Selects into table LISTINI of dsListini the lists expiring on or before stredDtfival, the
    ''' same rows that ElaboraListiniVecchi deletes, with a custom override hook whose DataSet comes
    ''' back from args(15).
    ''' </summary>
    Public Overridable Function GetListiniVecchi(strDitta As String, _
                                      strQuery As String, _
                                      bopTipolist0 As Boolean, _
                                      stredCodvalu As String, _
                                      stredCodlavo As String, _
                                      stredDtfival As String, _
                                      bopTipolist1 As Boolean, _
                                      stredConto As String, _
                                      bedCodtpro As Boolean, _
                                      stredCodtpro As String, _
                                      bopUltimaFase As Boolean, _
                                      bopSoloFase As Boolean, _
                                      stredFase As String, _
                                      stredListino As String, _
                                      bopTipolist2 As Boolean, _
                                      ByRef dsListini As System.Data.DataSet, ByVal lCoddest As Integer) As Boolean
        Dim strSQL As String = ""
        Dim strWhere As String = ""

        Try
            Dim oRet As Object = Nothing
            Dim args As New ArrayList(New Object() {strDitta, strQuery, bopTipolist0, stredCodvalu, stredCodlavo, stredDtfival, bopTipolist1, stredConto, bedCodtpro, _
                stredCodtpro, bopUltimaFase, bopSoloFase, stredFase, stredListino, bopTipolist2, dsListini, lCoddest})

            If CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod(), args, oRet) Then
                dsListini = CType(args(15), DataSet)

                Return CBool(oRet)
            End If

            TraduciWhere(strQuery, strWhere)

            ' The join condition is repeated in the WHERE clause, which leaves the result
            ' unchanged. lc_datscad is not among the returned columns.
            strSQL = "SELECT listini.lc_codart, listini.lc_codlavo, listini.lc_conto, listini.lc_codvalu, listini.lc_codtpro," & _
                        " listini.lc_listino, listini.lc_datagg, listini.lc_fase, listini.lc_coddest FROM listini INNER JOIN artico" & _
                        " ON (listini.codditt = artico.codditt) AND" & _
                        " (listini.lc_codart = artico.ar_codart)" & _
                        " WHERE listini.codditt = artico.codditt AND" & _
                        " listini.lc_codart = artico.ar_codart and listini.codditt = " & CStrSQL(strDitta)

            If bopTipolist0 Then
                strSQL &= " AND lc_tipo = ' ' AND lc_conto = 0"

                If NTSCInt(stredListino) <> 0 Then
                    strSQL &= " AND lc_listino = " & NTSCInt(stredListino)
                End If

            End If

            If bopTipolist0 = False Then
                If bopTipolist1 Then
                    strSQL &= " AND lc_tipo = 'C'"
                End If

                If bopTipolist2 Then
                    strSQL &= " AND lc_tipo = 'F'"
                End If

                strSQL &= " AND lc_conto <> 0 AND lc_listino = 0"

                If NTSCInt(stredConto) <> 0 Then
                    strSQL &= " AND lc_conto = " & NTSCInt(stredConto) & _
                            " AND lc_coddest = " & lCoddest.ToString
                End If

            End If

            ' The expiry cutoff matches ElaboraListiniVecchi, so this works as its preview.
            strSQL &= " AND lc_codvalu = " & NTSCInt(stredCodvalu) & _
                      " AND lc_codlavo = " & NTSCInt(stredCodlavo) & _
                      " AND lc_datscad <= " & CDataSQL(stredDtfival)

            If bedCodtpro Then
                strSQL &= " AND lc_codtpro = " & NTSCInt(stredCodtpro)
            End If

            If bopUltimaFase Then
                strSQL &= " AND ar_ultfase = lc_fase"
            End If

            If bopSoloFase Then
                strSQL &= " AND lc_fase = " & NTSCInt(stredFase)
            End If

            strSQL &= strWhere
            ' strWhere is appended last, as in the DELETE of ElaboraListiniVecchi.
            dsListini = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "LISTINI")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Stamps the account's anagra row with the database server's current time (GETDATE). lConto is
    ''' inserted as a number, and if no row matches nothing changes and no error is raised.
    ''' </summary>
    Public Overridable Function UpdateTimeStampConto(strDitta As String, _
                                      lConto As Integer) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "UPDATE anagra SET an_ultagg = GETDATE() WHERE codditt = " & _
                            CStrSQL(strDitta) & " AND an_conto = " & lConto

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Tells whether moving the row's expiry to dtNewDtScad would run into another list of the same
    ''' nine-column key. Example with day numbers: the row expires on day 20, the new expiry is day
    ''' 40 and another list starts on day 31, so the result is True. A list starting on day 41 would
    ''' give False.
    ''' </summary>
    Public Overridable Function VerificaListiniSuccessivi(dtrListino As DataRow, dtNewDtScad As Date) As Boolean
        Dim strSQL As String = ""

        Try
            With dtrListino
                ' The company comes from the row itself, unlike ElaboraListino, which receives it
                ' as a parameter. Starts on or before the current expiry are not checked, so only
                ' the extension interval is tested.
                strSQL = "SELECT lc_datagg FROM listini WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                              "   AND lc_codart = " & CStrSQL(.Item("lc_codart")) & _
                              "   AND lc_codlavo = " & NTSCStr(.Item("lc_codlavo")) & _
                              "   AND lc_conto = " & NTSCStr(.Item("lc_conto")) & _
                              "   AND lc_coddest = " & NTSCStr(.Item("lc_coddest")) & _
                              "   AND lc_codvalu = " & NTSCStr(.Item("lc_codvalu")) & _
                              "   AND lc_codtpro = " & NTSCStr(.Item("lc_codtpro")) & _
                              "   AND lc_listino = " & NTSCStr(.Item("lc_listino")) & _
                              "   AND lc_fase = " & NTSCStr(.Item("lc_fase")) & _
                              "   AND lc_datagg > " & CDataSQL(NTSCDate(.Item("lc_datscad"))) & _
                              "   AND lc_datagg <= " & CDataSQL(dtNewDtScad)

                ' True when at least one list starts inside that interval.
                Return OpenRecordset(strSQL).Rows.Count > 0
            End With

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Sets the expiry of exactly one row, identified by company and lc_progr, to dtScad. Other
    ''' rows of the key are not adjusted, and VerificaListiniSuccessivi can be called first to
    ''' detect overlaps. The account is then stamped.
    ''' </summary>
    Public Overridable Function PortaAScadenzaListini(strDitta As String, _
                                  dtrTmp As System.Data.DataRow, dtScad As Date) As Boolean
        Dim strSQL As String = ""

        Try
            With dtrTmp
                ' lc_progr is quoted via CStrSQL, the same way codditt and lc_codart are quoted
                ' elsewhere.
                strSQL = "UPDATE listini " & _
                        "  SET lc_datscad = " & CDataSQL(dtScad) & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        "   AND lc_progr = " & CStrSQL(.Item("lc_progr"))

                Execute(strSQL)
            End With

            ' Only account lists have an anagra row to stamp.
            If NTSCInt(dtrTmp.Item("lc_conto")) <> 0 Then
                UpdateTimeStampConto(strDitta, NTSCInt(dtrTmp.Item("lc_conto")))
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Delegates with destination 0 and logs failures without SQL text.
    ''' </summary>
    Public Overridable Function GetListiniAgg(strDitta As String, _
                                strQuery As String, _
                                bopTipolist0 As Boolean, _
                                stredListino As String, _
                                bopTipolist1 As Boolean, _
                                bopTipolist2 As Boolean, _
                                stredConto As String, _
                                stredCodvalu As String, _
                                stredCodlavo As String, _
                                stredDtinval As String, _
                                bedCodtpro As Boolean, _
                                stredCodtpro As String, _
                                bopUltimaFase As Boolean, _
                                bopSoloFase As Boolean, _
                                stredFase As String, _
                                ByRef ds As System.Data.DataSet) As Boolean
        Try
            Return GetListiniAgg(strDitta, strQuery, bopTipolist0, stredListino, bopTipolist1, bopTipolist2, stredConto, stredCodvalu, _
                    stredCodlavo, stredDtinval, bedCodtpro, stredCodtpro, bopUltimaFase, bopSoloFase, stredFase, ds, 0)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Returns every column of the lists that are valid at the current moment, with the same type,
    ''' account and optional filters as GetListini, in table LISTINI of ds. A custom override can
    ''' replace the query, and its DataSet is read back from args(15).
    ''' </summary>
    Public Overridable Function GetListiniAgg(strDitta As String, _
                                strQuery As String, _
                                bopTipolist0 As Boolean, _
                                stredListino As String, _
                                bopTipolist1 As Boolean, _
                                bopTipolist2 As Boolean, _
                                stredConto As String, _
                                stredCodvalu As String, _
                                stredCodlavo As String, _
                                stredDtinval As String, _
                                bedCodtpro As Boolean, _
                                stredCodtpro As String, _
                                bopUltimaFase As Boolean, _
                                bopSoloFase As Boolean, _
                                stredFase As String, _
                                ByRef ds As System.Data.DataSet, ByVal lCoddest As Integer) As Boolean
        Dim strSQL As String = ""

        Try
            Dim oRet As Object = Nothing
            Dim args As New ArrayList(New Object() {strDitta, strQuery, bopTipolist0, stredListino, bopTipolist1, bopTipolist2, stredConto, stredCodvalu, _
                                        stredCodlavo, stredDtinval, bedCodtpro, stredCodtpro, bopUltimaFase, bopSoloFase, _
                                        stredFase, ds, lCoddest})

            If CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod(), args, oRet) Then
                ds = CType(args(15), DataSet)

                Return CBool(oRet)
            End If

            ' listini.* is selected so that the rows carry every field, including lc_progr, unlike
            ' the column lists of the other Get methods.
            strSQL = "SELECT listini.* " & _
                        " FROM listini " & _
                        "   INNER JOIN artico ON listini.codditt = artico.codditt AND listini.lc_codart = artico.ar_codart " & _
                        " WHERE listini.codditt = " & CStrSQL(strDitta)

            If bopTipolist0 Then
                strSQL &= " AND lc_tipo = ' ' AND lc_conto = 0"

                If NTSCInt(stredListino) <> 0 Then
                    strSQL &= " AND lc_listino = " & NTSCInt(stredListino)
                End If

            End If

            If bopTipolist0 = False Then
                If bopTipolist1 Then
                    strSQL &= " AND lc_tipo = 'C'"
                End If

                If bopTipolist2 Then
                    strSQL &= " AND lc_tipo = 'F'"
                End If

                strSQL &= " AND lc_conto <> 0 AND lc_listino = 0"

                If NTSCInt(stredConto) <> 0 Then
                    strSQL &= " AND lc_conto = " & NTSCInt(stredConto) & _
                            " AND lc_coddest = " & lCoddest.ToString
                End If

            End If

            ' Validity is tested with the application's current time (Now) between start and
            ' expiry, both ends included. stredDtinval is accepted but not used in this query.
            strSQL &= " AND lc_codvalu = " & NTSCInt(stredCodvalu) & _
                      " AND lc_codlavo = " & NTSCInt(stredCodlavo) & _
                      " AND " & _
                      CDataSQL(Now) & " BETWEEN lc_datagg AND lc_datscad "

            If bedCodtpro Then
                strSQL &= " AND lc_codtpro = " & NTSCInt(stredCodtpro)
            End If

            If bopUltimaFase Then
                strSQL &= " AND ar_ultfase = lc_fase"
            End If

            If bopSoloFase Then
                strSQL &= " AND lc_fase = " & NTSCInt(stredFase)
            End If

            ' As in GetListini, the user query is translated onto the full statement after the
            ' fixed filters.
            TraduciWhere(strQuery, strSQL)
            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "LISTINI")

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

End Class
