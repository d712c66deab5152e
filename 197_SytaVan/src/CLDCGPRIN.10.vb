' Writes rows held in a DataSet to the database over the given connection: SCADEN rows for the key
' of the dtrPnIN row, and PRIANA and PRIANA2 rows for a given line number. Each writer builds one
' INSERT column list from the DataSet table's columns. It then selects the matching rows in memory
' and runs one INSERT per row. AggScaden first deletes the stored rows with the same key, and
' AggPriana2 runs a stored procedure after its inserts. Overloads that take fewer parameters pass
' default values to the fuller ones, and every error is rethrown as an NTSException built by
' GestError.
Imports System.Data.Common
Imports NetSalesPrimitives
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLDPRIMANO
Imports SytaVan.CLDIMPOESTERE

Partial Public Class CLDCGPRIN
    Inherits CLD__BASE

#Region "Private Enum"

#End Region
#Region "Public Functions"

    ''' <summary>
    ''' Passes lContoClientiCRB = 0, so the sc_fldis update in the fuller overload runs only for
    ''' rows where NTSCInt(pn_conto) is 0.
    ''' </summary>
    Public Overridable Function AggScaden(ByRef dbConn As DbConnection, _
                               ByVal strDitta As String, _
                               ByRef dtrPnIN As DataRow, _
                               ByVal strPnint As String, _
                               ByVal ds As DataSet) As Boolean
        Try
            Return AggScaden(dbConn, strDitta, dtrPnIN, strPnint, ds, 0)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me))
        End Try
    End Function


    Public Overridable Function AggScaden(ByRef dbConn As DbConnection, _
                                ByVal strDitta As String, _
                               ByRef dtrPnIN As DataRow, _
                               ByVal strPnint As String, _
                               ByVal ds As DataSet, _
                               ByVal lContoClientiCRB As Integer) As Boolean

        Dim dtrArr() As DataRow
        Dim i As Integer
        Dim M_SQL As String = ""
        Dim strValoreSQL As String = ""
        Dim strSQLstato As String = ""

        Try

            Dim oParam As Object = Nothing
            Dim args As ArrayList = New ArrayList(New Object() {dbConn, strDitta, dtrPnIN, strPnint, ds, lContoClientiCRB})

            ' If a custom function handles the call, the connection and row it may have replaced
            ' are copied back from args into the ByRef parameters. Its result is then returned and
            ' the standard logic is skipped.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), args, oParam) Then
                dbConn = CType(args(0), DbConnection)
                dtrPnIN = CType(args(2), DataRow)
                Return CBool(oParam)
            End If

            ' Any pn_scadenz value other than "S" returns True without touching the database.
            If dtrPnIN!pn_scadenz.ToString <> "S" Then
                Return True
            End If

            'DELETE
            M_SQL = "DELETE from SCADEN" _
                & " Where sc_conto = " & dtrPnIN!pn_conto.ToString _
                & " and sc_annpar = " & dtrPnIN!pn_annpar.ToString _
                & " and sc_alfpar = " & CStrSQL(dtrPnIN!pn_alfpar.ToString) _
                & " and sc_numpar = " & dtrPnIN!pn_numpar.ToString _
                & " and sc_integr = " & CStrSQL(strPnint) & " " _
                & " and codditt = " & CStrSQL(strDitta)

            ' Deleting first means a second call for the same conto/annpar/alfpar/numpar/integr
            ' key replaces the stored rows instead of adding duplicates.
            Execute(M_SQL, , dbConn)

            'INSERT
            M_SQL = "INSERT INTO scaden " & Me.GetQueryInsertField(ds.Tables("SCADEN"), "sc_")

            ' This is an in-memory DataTable.Select on the same key used by the DELETE. If it
            ' matches nothing, the loop is skipped and the method returns True after the delete
            ' alone.
            dtrArr = ds.Tables("SCADEN").Select("sc_conto = " & dtrPnIN!pn_conto.ToString _
                        & " and sc_annpar = " & dtrPnIN!pn_annpar.ToString _
                        & " and sc_alfpar = '" & dtrPnIN!pn_alfpar.ToString & "'" _
                        & " and sc_numpar = " & dtrPnIN!pn_numpar.ToString _
                        & " and sc_integr = '" & strPnint & "'")

            For i = 0 To dtrArr.Length - 1

                strValoreSQL = Me.GetQueryInsertValue(ds.Tables("SCADEN"), dtrArr(i), "sc_")

                Execute(M_SQL & " VALUES " & strValoreSQL, , dbConn)

                ' When the row's account equals lContoClientiCRB, each inserted row also sets
                ' sc_fldis = 'S' on the stored row whose sc_conto is this row's sc_controp and
                ' whose year, series, number, rata and integr match. For example, with
                ' lContoClientiCRB 0 and pn_conto 1500, no update runs.
                If lContoClientiCRB = NTSCInt(dtrPnIN!pn_conto) Then

                    strSQLstato = "UPDATE scaden SET sc_fldis = 'S' WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND sc_conto = " & dtrArr(i)!sc_controp.ToString _
                        & " AND sc_annpar = " & dtrArr(i)!sc_annpar.ToString _
                        & " AND sc_alfpar = " & CStrSQL(dtrArr(i)!sc_alfpar.ToString) _
                        & " AND sc_numpar = " & dtrArr(i)!sc_numpar.ToString _
                        & " AND sc_numrata = " & dtrArr(i)!sc_numrata.ToString _
                        & " AND sc_integr = " & CStrSQL(dtrArr(i)!sc_integr.ToString)

                    Execute(strSQLstato, , dbConn)

                End If
            Next

            Return True

        Catch ex As Exception
            ' M_SQL holds either the DELETE text or only the INSERT column part, so the UPDATE
            ' statement and the inserted values never reach GestError.
            Throw New NTSException(GestError(ex, Me, M_SQL))
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Aggiornamento DATI ANALITICI
    '---------------------------------------------------------------------------------------
    '
    Public Overridable Function AggPriana(ByRef dbConn As DbConnection, _
                               ByRef ds As DataSet, _
                               ByVal nPn_riga As Integer) As Boolean
        Dim dtrArr() As DataRow
        Dim i As Integer
        Dim strSQLAgg As String = ""
        Dim strValoreSQL As String = ""
        Dim lRec As Integer

        Try
            ' The column list is built once from the PRIANA table with the pa_ prefix and reused
            ' for each row's VALUES part.
            strSQLAgg = "INSERT INTO priana " & Me.GetQueryInsertField(ds.Tables("PRIANA"), "pa_")
            dtrArr = ds.Tables("PRIANA").Select("pa_riga = " & nPn_riga)
            For i = 0 To dtrArr.Length - 1
                strValoreSQL = Me.GetQueryInsertValue(ds.Tables("PRIANA"), dtrArr(i), "pa_")
                lRec = Execute(strSQLAgg & " VALUES " & strValoreSQL, , dbConn)
                ' A result of -1 from Execute stops the loop with a translated message. Rows
                ' already inserted stay, and the Catch below wraps the exception again.
                If lRec = -1 Then
                    Throw New NTSException(oApp.Tr(Me, 128002674798136128, "Attenzione non aggiornata la tabella dei mov. di C.A."))
                End If
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQLAgg))
        End Try
    End Function



    '---------------------------------------------------------------------------------------
    ' Aggiornamento DATI ANALITICI
    '---------------------------------------------------------------------------------------
    '
    Public Overridable Function AggPriana2(ByRef dbConn As DbConnection, _
                               ByRef ds As DataSet, _
                               ByVal nPn_riga As Integer) As Boolean
        Dim dtrArr() As DataRow
        Dim i As Integer
        Dim strSQLAgg As String = ""
        Dim strSQLBase As String = ""
        Dim strValoreSQL As String = ""
        Dim lRec As Integer
        Try

            ' Same pattern as AggPriana, on PRIANA2 with the pa2_ prefix. strSQLAgg is rebuilt per
            ' row, so an error reports the full failing statement.
            strSQLBase = "INSERT INTO priana2 " & Me.GetQueryInsertField(ds.Tables("PRIANA2"), "pa2_")
            dtrArr = ds.Tables("PRIANA2").Select("pa2_riga = " & nPn_riga)
            For i = 0 To dtrArr.Length - 1
                strValoreSQL = Me.GetQueryInsertValue(ds.Tables("PRIANA2"), dtrArr(i), "pa2_")
                strSQLAgg = strSQLBase & " VALUES " & strValoreSQL
                lRec = Execute(strSQLAgg, , dbConn)
                If lRec = -1 Then
                    Throw New NTSException(oApp.Tr(Me, 129230791789277344, "Si è verificato un errore in fase di scrittura nella tabella della contabilità analitica duplice contabile."))
                End If
            Next
            ' The second pass runs after every insert for the line, so the procedure sees the rows
            ' just written. It handles only the rows with pa2_rigarg = 1.
            dtrArr = ds.Tables("PRIANA2").Select("pa2_riga = " & nPn_riga & " AND pa2_rigarg = 1")
            For i = 0 To dtrArr.Length - 1
                ' Calls bussp_aggpria2comp with codditt, then NTSCInt(pa2_progr) in both the
                ' second and third positions, and TrovaNdec(0) last. Its result is not checked.
                strSQLAgg = "bussp_aggpria2comp " & _
                        CStrSQL(dtrArr(i)!codditt) & ", " & _
                        CLN__STD.NTSCInt(dtrArr(i)!pa2_progr).ToString & ", " & _
                        CLN__STD.NTSCInt(dtrArr(i)!pa2_progr).ToString & ", " & _
                        Me.TrovaNdec(0)
                Execute(strSQLAgg, , dbConn)
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQLAgg))
        End Try
    End Function

    Public Overridable Function RegStornoInded(ByRef dbConn As DbConnection, _
                               ByVal strDitta As String, _
                               ByRef ds As DataSet, _
                               ByVal dImporto As Decimal, _
                               ByVal dImpval As Decimal, _
                               ByVal dPerc As Decimal, _
                               ByVal nCodvalu As Integer, _
                               ByVal bAggevregstorniinded As Boolean, _
                               ByVal lRigaevregstorn As Integer, _
                               ByVal dImportorigaevstorn As Decimal, _
                               ByVal strSegnoContoCf As String) As Boolean
        Try
            ' Passes every argument unchanged and adds False as the final argument of the fuller
            ' overload.
            Return RegStornoInded(dbConn, strDitta, ds, dImporto, dImpval, dPerc, nCodvalu, bAggevregstorniinded, lRigaevregstorn, dImportorigaevstorn, strSegnoContoCf, False)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me))
        End Try
    End Function


#End Region

End Class
