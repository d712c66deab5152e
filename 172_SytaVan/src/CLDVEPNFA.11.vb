' Data-access routines of CLDVEPNFA that read scaden, anagra and testmag through SQL text built
' with CStrSQL, CDataSQL and CDblSQL and run by OpenRecordset. Two registration hooks do no work
' and return True, so a derived class can override them. The scaden readers first offer the call
' to a custom class through CheckInvokeCustomFunction and, if it answers, copy the ByRef output
' table back from the parameter list. The shorter overloads forward to fuller ones, filling the
' extra arguments with neutral defaults. Every method wraps a failure in NTSException through
' GestError, passing the SQL built so far.
Imports System.Data.SqlClient
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP

Partial Public Class CLDVEPNFA
    Inherits CLD__BASE


    ''' <summary>
    ''' Returns True and leaves every ByRef table, row and error string as passed. It differs from
    ''' CreaRegistrazione_PersAfterTrans only in also receiving dbConn, so an override can use the
    ''' caller's connection.
    ''' </summary>
    Public Overridable Function CreaRegistrazione_pers(ByVal strDitta As String, ByRef dttPN As DataTable, ByRef dttMO As DataTable, ByRef dttSC As DataTable, ByRef dttCA As DataTable, ByVal strDatreg As String, ByRef dtrTm As DataRow, ByVal strInt As String, ByVal strDatregfOld As String, ByVal lNumregfOld As Integer, ByVal strDatreginOld As String, ByVal lNumreginOld As Integer, ByVal strDatregomOld As String, ByVal lNumregomOld As Integer, ByVal bGestStanziamenti As Boolean, ByVal lContOld As Integer, ByVal nAnnoOld As Integer, ByVal strSerieOld As String, ByVal lNumdocOld As Integer, ByVal bStornaStanziamenti As Boolean, ByVal lNumregStanziamenti As Integer, ByVal nCauststanz As Integer, ByVal strCausaleStornoStanz As String, ByRef strErr As String, ByVal nAnnoDoc As Integer, ByVal strAlfdoc As String, ByVal lNumdoc As Integer, ByVal bAggProtP As Boolean, ByVal strAlfdocP As String, ByVal lNumdocP As Integer, ByVal bAggProtP2 As Boolean, ByVal strAlfdocP2 As String, ByVal lNumdocP2 As Integer, ByVal strTipoNumerazVendPerAcqIntra As String, ByRef dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""
        Try

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Same signature as CreaRegistrazione_pers but without dbConn. It returns True and changes
    ''' nothing.
    ''' </summary>
    Public Overridable Function CreaRegistrazione_PersAfterTrans(ByVal strDitta As String, ByRef dttPN As DataTable, ByRef dttMO As DataTable, ByRef dttSC As DataTable, ByRef dttCA As DataTable, ByVal strDatreg As String, ByRef dtrTm As DataRow, ByVal strInt As String, ByVal strDatregfOld As String, ByVal lNumregfOld As Integer, ByVal strDatreginOld As String, ByVal lNumreginOld As Integer, ByVal strDatregomOld As String, ByVal lNumregomOld As Integer, ByVal bGestStanziamenti As Boolean, ByVal lContOld As Integer, ByVal nAnnoOld As Integer, ByVal strSerieOld As String, ByVal lNumdocOld As Integer, ByVal bStornaStanziamenti As Boolean, ByVal lNumregStanziamenti As Integer, ByVal nCauststanz As Integer, ByVal strCausaleStornoStanz As String, ByRef strErr As String, ByVal nAnnoDoc As Integer, ByVal strAlfdoc As String, ByVal lNumdoc As Integer, ByVal bAggProtP As Boolean, ByVal strAlfdocP As String, ByVal lNumdocP As Integer, ByVal bAggProtP2 As Boolean, ByVal strAlfdocP2 As String, ByVal lNumdocP2 As Integer, ByVal strTipoNumerazVendPerAcqIntra As String) As Boolean
        Dim strSQL As String = ""
        Try

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetScadenFattura(ByVal strDitta As String, ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, ByVal bNonSaldate As Boolean, ByVal strIntegr As String, ByVal nCodvalu As Integer, ByRef dttOut As DataTable, ByVal strDatregSaldo As String, ByVal lNumregSaldo As Integer) As Boolean
        Try
            ' Passes nRata 0, which skips the sc_numrata filter in the full overload, so every
            ' instalment of the partita is returned.
            Return GetScadenFattura(strDitta, lConto, nAnnpar, strAlfpar, lNumpar, bNonSaldate, strIntegr, nCodvalu, dttOut, strDatregSaldo, lNumregSaldo, 0)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function


    Public Overridable Function GetScadenFattura(ByVal strDitta As String, ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, ByVal bNonSaldate As Boolean, ByVal strIntegr As String, ByVal nCodvalu As Integer, ByRef dttOut As DataTable, ByVal strDatregSaldo As String, ByVal lNumregSaldo As Integer, ByVal nRata As Integer) As Boolean
        Dim strSQL As String = ""

        Try

            ' The array order must match the signature: dttOut sits at index 8, and that is the
            ' slot read back when a custom class handles the call.
            Dim Parameters As New ArrayList(New Object() {strDitta, lConto, nAnnpar, strAlfpar, lNumpar, bNonSaldate, strIntegr, nCodvalu, dttOut, strDatregSaldo, lNumregSaldo, nRata})
            Dim bRes As Object = Nothing
            ' When the custom function runs, its result and output table replace the query below
            ' entirely.
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod(), Parameters, bRes) Then
                dttOut = Parameters.Item(8)
                Return bRes
            End If

            ' Selects the partita by company, account, year, series, number and sc_integr;
            ' optional filters are appended below.
            strSQL = "SELECT * FROM scaden WHERE codditt = " & CStrSQL(strDitta) & " AND sc_conto = " & lConto.ToString & " AND sc_annpar = " & nAnnpar.ToString & " AND sc_alfpar = " & CStrSQL(strAlfpar) & " AND sc_numpar = " & lNumpar.ToString & " AND sc_integr = " & CStrSQL(strIntegr)
            If nRata <> 0 Then
                strSQL = strSQL & " AND sc_numrata = " & nRata
            End If
            ' A currency code of -1 means no currency filter; 0 is still a real filter value.
            If nCodvalu <> -1 Then
                strSQL = strSQL & " AND sc_codvalu = " & nCodvalu
            End If
            If bNonSaldate = True Then
                ' Keeps rows with sc_codincdiff 0 that are unsettled, or settled by exactly the
                ' registration given. For example, date D with number 15 also returns rows marked
                ' paid by registration 15 on D. The sc_rgsaldato <> 0 test stops a number of 0
                ' from matching settled rows that carry no registration number.
                strSQL = strSQL & " AND sc_codincdiff = 0 AND (sc_flsaldato = 'N' OR (sc_flsaldato = 'S' and sc_dtsaldato = " & CDataSQL(strDatregSaldo) & " AND sc_rgsaldato = " & lNumregSaldo & " AND sc_rgsaldato <> 0))"
            End If

            dttOut = Me.OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetScadenNumMaxRata(ByVal strDitta As String, ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, ByVal strIntegr As String) As Integer
        'torna il numero massimo RATA inserita in scadenze

        Dim strSQL As String = ""
        ' Despite its name, this table only holds the MAX query result.
        Dim dttError As New DataTable
        Dim nNumRata As Integer = 0
        Try

            ' MAX returns a single row even when the partita has no instalments, so the result
            ' comes from how NTSCInt converts that column value.
            strSQL = "SELECT max(sc_numrata) as RATA FROM scaden " & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND sc_conto = " & lConto & _
                    " AND sc_annpar = " & nAnnpar & _
                    " AND sc_alfpar = " & CStrSQL(strAlfpar) & _
                    " AND sc_numpar = " & lNumpar & _
                    " AND sc_integr = " & CStrSQL(strIntegr)

            dttError = Me.OpenRecordset(strSQL)
            If dttError.Rows.Count > 0 Then
                ' nNumRata is replaced only when a row comes back; otherwise the initial 0 is
                ' returned.
                nNumRata = NTSCInt(dttError.Rows(0).Item("RATA"))
            End If
            dttError.Clear()

            Return nNumRata

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetContoPerWripn(ByVal strDitta As String, ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try

            ' Reads only the account's description and the flag columns listed; dttOut has no rows
            ' when the account is not in anagra for that company.
            strSQL = "SELECT an_conto, an_flci, an_partite, an_scaden, an_sosppr, an_accperi, an_tpsogiva, an_tipacq, an_descr1 " & _
                     " FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto = " & lConto.ToString

            dttOut = Me.OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function GetScadenFromDDTsFattDiffEm(ByVal strDitta As String, ByVal strTiporkFatt As String, ByVal nAnnFatt As Integer, ByVal strAlfFatt As String, ByVal lNumfat As Integer, ByRef dttOut As DataTable, ByVal strDatregSaldo As String, ByVal lNumregSaldo As Integer, ByVal strIntegr As String, ByVal nCodvalu As Integer) As Boolean
        Try
            ' "0" and False fall through both tests of the account choice, so plain tm_conto is
            ' used.
            Return GetScadenFromDDTsFattDiffEm(strDitta, strTiporkFatt, nAnnFatt, strAlfFatt, lNumfat, dttOut, strDatregSaldo, lNumregSaldo, strIntegr, nCodvalu, "0", False)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    Public Overridable Function GetScadenFromDDTsFattDiffEm(ByVal strDitta As String, ByVal strTiporkFatt As String, ByVal nAnnFatt As Integer, ByVal strAlfFatt As String, ByVal lNumfat As Integer, ByRef dttOut As DataTable, ByVal strDatregSaldo As String, ByVal lNumregSaldo As Integer, ByVal strIntegr As String, ByVal nCodvalu As Integer, ByVal strUsaContoFattDoc As String, ByVal bUsaContoFatt As Boolean) As Boolean
        Dim strSQL As String = ""
        Dim strFUORI As String = ""
        Dim dttError As New DataTable
        Dim dttPN As New DataTable
        Dim drwMT As DataRow
        Dim nCont As Integer = 0
        Try

            ' dttOut is at index 5 here, which is the index read back below.
            Dim Parameters As New ArrayList(New Object() {strDitta, strTiporkFatt, nAnnFatt, strAlfFatt, lNumfat, dttOut, strDatregSaldo, lNumregSaldo, strIntegr, nCodvalu, strUsaContoFattDoc, bUsaContoFatt})
            Dim bRes As Object = Nothing
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod(), Parameters, bRes) Then
                dttOut = Parameters.Item(5)
                Return bRes
            End If

            ' dttOut must already be a table, because it is cleared before use. Clear removes rows
            ' but keeps columns, which matters for the Clone check further down.
            dttOut.Clear()

            ' Chooses which account identifies the partita, aliased as tm_conto so the loop reads
            ' one column name. With "-1" or "2", tm_contfatt 2002 gives 2002 and tm_contfatt 0
            ' falls back to tm_conto. With bUsaContoFatt, an_contfatt from anagra is used the same
            ' way.
            If strUsaContoFattDoc = "-1" Or strUsaContoFattDoc = "2" Then
                strFUORI = "CASE WHEN tm_contfatt = 0 THEN tm_conto ELSE tm_contfatt END As tm_conto"
            ElseIf bUsaContoFatt Then
                strFUORI = "CASE WHEN an_contfatt = 0 THEN tm_conto ELSE an_contfatt END As tm_conto"
            Else
                strFUORI = "tm_conto"
            End If

            ' Finds testmag rows of type 'B' whose invoice key (type, year, series, number)
            ' matches. The inner join drops rows whose tm_conto has no anagra record for the
            ' company.
            strSQL = "SELECT " & strFUORI & ", tm_anno, tm_serie, tm_numdoc, tm_abbuono, tm_abbuonov " & _
                    " FROM testmag INNER JOIN anagra ON testmag.codditt = anagra.codditt AND testmag.tm_conto = anagra.an_conto " & _
                    " WHERE testmag.codditt = " & CStrSQL(strDitta) & _
                    " AND tm_tipork = 'B'" & _
                    " AND tm_tiporkfat = " & CStrSQL(strTiporkFatt) & _
                    " AND tm_annfat = " & nAnnFatt & _
                    " AND tm_alffat = " & CStrSQL(strAlfFatt) & _
                    " AND tm_numfat = " & lNumfat

            dttPN = Me.OpenRecordset(strSQL)

            For Each drwMT In dttPN.Rows
                ' For each matched document, reads its negative scaden amounts in the given
                ' currency under the same settlement rule as GetScadenFattura. Each row also gets
                ' that document's tm_abbuono and tm_abbuonov as literal columns.
                strSQL = "SELECT *, " & CDblSQL(NTSCDec(drwMT("tm_abbuono"))) & " as tm_abbuono, " & CDblSQL(NTSCDec(drwMT("tm_abbuonov"))) & " as tm_abbuonov " & _
                        " FROM scaden WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND sc_conto = " & drwMT("tm_conto").ToString & _
                        " AND sc_annpar = " & drwMT("tm_anno").ToString & _
                        " AND sc_alfpar = " & CStrSQL(drwMT("tm_serie")) & _
                        " AND sc_numpar = " & drwMT("tm_numdoc").ToString & _
                        " AND sc_integr = " & CStrSQL(strIntegr) & _
                        " AND sc_codvalu = " & nCodvalu & _
                        " AND sc_importo < 0 AND (sc_flsaldato = 'N' OR (sc_flsaldato = 'S' and sc_dtsaldato = " & CDataSQL(strDatregSaldo) & " AND sc_rgsaldato = " & lNumregSaldo & " AND sc_rgsaldato <> 0))"

                dttError = Me.OpenRecordset(strSQL)
                ' The schema is taken from the first result only while dttOut has no columns. A
                ' table passed in with columns keeps its own schema, and ImportRow copies only the
                ' columns whose names it shares.
                If dttOut.Columns.Count = 0 Then dttOut = dttError.Clone 'cosi siamo sicuri che ha anche le scadenze degli abbuoni (colonne aggiuntive)
                For nCont = 0 To dttError.Rows.Count - 1
                    dttOut.ImportRow(dttError.Rows(nCont)) 'importarle e' necessario per non avere stesso RIF = TRUE al load del detail
                Next
                ' Clearing the scratch table before the next document keeps rows from different
                ' documents apart.
                dttError.Clear()

            Next

            ' Marks all imported rows as Unchanged, so the caller receives a table without pending
            ' inserts.
            dttOut.AcceptChanges()

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            ' Runs on success and failure alike, emptying the working tables; dttOut is not
            ' touched here.
            dttPN.Clear()
            dttError.Clear()
        End Try
    End Function

    Public Overridable Function GetMovmagCA2(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal nControp As Integer, ByVal dDtIniz As String, ByVal dDtFin As String, ByRef dttOut As DataTable) As Boolean
        Try
            ' Forwards with "N", 0, Nothing and False for the four extra arguments of the fuller
            ' overload, whose result is returned unchanged.
            Return GetMovmagCA2(strDitta, strTipork, nAnno, strSerie, lNumdoc, nControp, dDtIniz, dDtFin, dttOut, "N", 0, Nothing, False)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

End Class
