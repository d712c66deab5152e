' Removes the inspection records linked to a document's rows when the document is deleted or its
' rows change, and reads the document's saved stock-movement rows that this check needs.
' DeleteDocCOLLAUDI builds a keycoll filter from the first TESTA row. In edit mode it narrows that
' filter to the rows whose article, phase or quantity no longer match CORPO. It then deletes
' valcoll, collsotl and collaudi through a join on keycoll before deleting keycoll itself.
' GetMovmagAttualeDaTestata supplies the saved movmag rows and lets a custom class take over the
' call first.
Imports System.Math
Imports SytaVan.CLE__CLN_TAB
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Reflection
Imports SytaVan.CLS_ntsutility

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    ''' <summary>
    ''' Returns True when there is nothing to do or the deletes ran. Returns False if the reason
    ''' lookup fails, and also after an exception, because the result is then never set.
    ''' </summary>
    Public Overridable Function DeleteDocCOLLAUDI(ByVal strState As String _
                                                  , ByRef ds As DataSet _
                                                  , ByVal bModSQ As Boolean _
                                                  , ByRef dbConn As DbConnection) As Boolean
        Dim strSQLCommand As String = ""
        Dim strMessErr As String = ""
        Dim strWhere As String = ""
        Dim dtOldMovmag As New DataTable
        Dim rows() As DataRow = Nothing
        Dim AggModello As Boolean = False

        Try

            Dim row As DataRow

            ' With bModSQ False the method touches no table and still reports success.
            If bModSQ = False Then
                DeleteDocCOLLAUDI = True
                Exit Function
            End If

            ' The filter ties keycoll to the document by company, type, year, series and number,
            ' all read from the first TESTA row, so TESTA must hold at least one row.
            strWhere = " WHERE keycoll.codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) _
                & " AND cm_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) _
                & " AND cm_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) _
                & " AND cm_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) _
                & " AND cm_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)

            ' In state "D" the filter stays document-wide, so every linked row is removed.
            If strState = "D" Then
                'rimuovo tutto
            Else
                'Determinazione della stringa WHEREx la modifica documento
                dtOldMovmag = GetMovmagAttualeDaTestata(ds, dbConn)

                ' Compares each saved movement row with the CORPO row of the same number. A row
                ' missing from CORPO, or with a different article, phase or quantity, is queued
                ' for unlinking. For example, saved rows 1, 2 and 3, with row 2's quantity changed
                ' and row 3 removed, give "2, 3, ".
                For Each row In dtOldMovmag.Rows
                    rows = ds.Tables("CORPO").Select("ec_riga = " & NTSCInt(row("mm_riga")))
                    If rows.Length = 0 Then
                        strMessErr = strMessErr & NTSCInt(row("mm_riga")).ToString & ", "
                    Else
                        If NTSCStr(rows(0).Item("ec_codart")) <> NTSCStr(row("mm_codart")) _
                            Or Not (NTSCInt(rows(0).Item("ec_fase")) = NTSCInt(row("mm_fase"))) _
                            Or NTSCDec(rows(0).Item("ec_quant")) <> NTSCDec(row("mm_quant")) _
                            Then
                            strMessErr = strMessErr & NTSCInt(row("mm_riga")).ToString & ", "
                        End If

                    End If
                Next row
                dtOldMovmag.Clear()

                'qualche riga non c'è piu
                If strMessErr.Trim = "" Then
                    ' When every saved row still matches, all links are kept and nothing is
                    ' deleted.
                    DeleteDocCOLLAUDI = True
                    Exit Function
                Else
                    ' Drops the trailing ", ", so "2, 3, " becomes "2, 3" and the filter gains "
                    ' AND cm_riga IN (2, 3)".
                    strMessErr = strMessErr.Substring(0, strMessErr.Length - 2)

                    strWhere = strWhere & " AND cm_riga IN (" & strMessErr & ")"
                End If


            End If

            AggModello = True
            ' Reuses dtOldMovmag to read the document's reason code from TABCAUM. A failed lookup
            ' ends the method with False before any delete runs.
            If Not ValCodiceDb(ds.Tables("TESTA").Rows(0).Item("et_causale").ToString, ds.Tables("TESTA").Rows(0).Item("codditt").ToString, "TABCAUM", "N", "", dtOldMovmag, "", "", "") Then
                Return False
            End If
            If dtOldMovmag.Rows.Count > 0 Then
                ' A nonzero tb_causec leaves the valcoll, collsotl and collaudi rows in place, and
                ' only keycoll is cleared below.
                If NTSCInt(dtOldMovmag.Rows(0).Item("tb_causec")) <> 0 Then
                    AggModello = False
                End If
            End If
            dtOldMovmag.Clear()


            If AggModello = True Then

                ' The three child deletes find their rows by joining on keycoll, so they must run
                ' before the keycoll rows are deleted, or they would match nothing.
                strSQLCommand = "DELETE valcoll " _
                        & " FROM valcoll" _
                        & " INNER JOIN keycoll ON valcoll.codditt = keycoll.codditt " _
                        & " AND valcoll.alv_annocoll = keycoll.cm_annocoll " _
                        & " AND valcoll.alv_progrcoll = keycoll.cm_progrcoll " _
                        & strWhere
                Execute(strSQLCommand, , dbConn)


                strSQLCommand = "DELETE collsotl " _
                        & " FROM collsotl" _
                        & " INNER JOIN keycoll ON collsotl.codditt = keycoll.codditt " _
                        & " AND collsotl.csl_annocoll = keycoll.cm_annocoll " _
                        & " AND collsotl.csl_progrcoll = keycoll.cm_progrcoll " _
                        & strWhere
                Execute(strSQLCommand, , dbConn)

                strSQLCommand = "DELETE collaudi " _
                        & " FROM collaudi" _
                        & " INNER JOIN keycoll ON collaudi.codditt = keycoll.codditt " _
                        & " AND collaudi.ce_annocoll = keycoll.cm_annocoll " _
                        & " AND collaudi.ce_progrcoll = keycoll.cm_progrcoll " _
                        & strWhere
                Execute(strSQLCommand, , dbConn)

            End If

            'eliminazione collegamento ultimo
            strSQLCommand = "DELETE FROM keycoll" & strWhere
            ' Every path that reaches this line deletes the keycoll rows matched by the filter,
            ' whatever tb_causec holds.
            Execute(strSQLCommand, , dbConn)

            DeleteDocCOLLAUDI = True


        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            'Chiusura oggetti
            dtOldMovmag.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Delegates to the overload with no connection, so the query takes that overload's branch that
    ''' calls OpenRecordset without a connection.
    ''' </summary>
    <Obsolete> Public Overridable Function GetMovmagAttualeDaTestata(ByRef ds As DataSet _
                                                                    ) As DataTable
        Try

            GetMovmagAttualeDaTestata = GetMovmagAttualeDaTestata(ds, Nothing)


        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Returns the document's saved movmag rows ordered by row number. On error GestErr runs and
    ''' the result is Nothing.
    ''' </summary>
    Public Overridable Function GetMovmagAttualeDaTestata(ByRef ds As DataSet _
                                                       , ByRef dbConn As DbConnection) As DataTable
        Try
            Dim ret As Object = Nothing
            Dim args As New ArrayList(New Object() {ds, dbConn})

            ' When a custom class handles this method, its possibly changed arguments are copied
            ' back to ds and dbConn, and its result is returned instead of running the query.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), args, ret) Then
                ds = CType(args(0), DataSet)
                dbConn = CType(args(1), DbConnection)
                Return CType(ret, DataTable)
            End If

            Dim strSQLCommand As String

            strSQLCommand = "SELECT mm_riga, mm_codart, mm_fase, mm_quant, mm_flelab" _
                & " FROM movmag" _
                & " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) _
                & " AND mm_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) _
                & " AND mm_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) _
                & " AND mm_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) _
                & " AND mm_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString) _
                & " ORDER BY mm_riga"

            ' The caller's connection is passed only when one is given, so the read can share it.
            ' Otherwise OpenRecordset is called without a connection.
            If Not dbConn Is Nothing Then
                GetMovmagAttualeDaTestata = OpenRecordset(strSQLCommand, dbConn:=dbConn)
            Else
                GetMovmagAttualeDaTestata = OpenRecordset(strSQLCommand)
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

End Class
