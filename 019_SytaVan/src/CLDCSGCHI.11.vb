' Reads and updates rows of one company (the codditt column) through SQL text built by
' concatenation, with string values passed through CStrSQL. One method sets the ap_conferm flag of
' attprevc rows to 'N' for a key. It makes the same change on the matching rows of the ATTPREVC
' and ATTIVIT tables in a dataset owned by the caller, so that the in-memory copy agrees with the
' database. Two lookups return the tb_aliq value of tabciva, one reached from an article and one
' from the account tied to a lead. Any error is rethrown as NTSException together with the last
' SQL text built.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDCSGCHI
    Inherits CLD__BASE

#Region " AggiornaAttivitaLegataOfferta "
    ''' <summary>
    ''' A nonzero lCodattp resets that one activity unconditionally. A zero lCodattp resets each
    ''' activity of lCodchia still flagged 'S' that no testoff row references through td_codattp.
    ''' For example, if codes 5 and 7 are confirmed and testoff has a row with td_codattp 7, only 5
    ''' becomes 'N'. The ds parameter must hold both named tables, or the error path is taken.
    ''' </summary>
    Public Overridable Overloads Function AggiornaAttivitaLegataOfferta(ByVal strDitta As String, _
                                        ByVal lCodchia As Integer, _
                                        ByVal lCodattp As Integer, _
                                        ByRef ds As System.Data.DataSet) As Boolean

        ' rec is created before the Try so that Finally can clear and dispose it even on the
        ' nonzero branch, which never fills it.
        Dim rec As DataTable = New DataTable

        Dim lCont As Integer = 0
        Dim lCont2 As Integer = 0

        Dim strSQL As String
        strSQL = ""

        Try

            If lCodattp <> 0 Then
                ' The database is changed first and the dataset rows afterwards, so a failed
                ' UPDATE leaves the in-memory rows as they were.
                strSQL = "UPDATE attprevc SET ap_conferm = 'N' WHERE codditt = " & CStrSQL(strDitta) & " AND ap_codchia = " & lCodchia & " AND ap_codattp = " & lCodattp
                Execute(strSQL)
                ' Only the first row with a matching code is changed in each table, because Exit
                ' For stops the loop there.
                For lCont = 0 To ds.Tables("ATTPREVC").Rows.Count - 1
                    With ds.Tables("ATTPREVC").Rows(lCont)
                        If NTSCInt(.Item("ap_codattp")) = lCodattp Then
                            Dim bAccept As Boolean = (.RowState = DataRowState.Unchanged)
                            .Item("ap_conferm") = "N"
                            ' The database row is already updated, so the edit is accepted rather
                            ' than left pending for a later save. Only a row with no other pending
                            ' change is accepted, so other edits stay pending.
                            If bAccept Then .AcceptChanges()
                            Exit For
                        End If
                    End With
                Next
                ' ATTIVIT carries its own copy of ap_conferm, so it needs the same change as
                ' ATTPREVC.
                For lCont = 0 To ds.Tables("ATTIVIT").Rows.Count - 1
                    With ds.Tables("ATTIVIT").Rows(lCont)
                        If NTSCInt(.Item("ap_codattp")) = lCodattp Then
                            Dim bAccept As Boolean = (.RowState = DataRowState.Unchanged)
                            .Item("ap_conferm") = "N"
                            If bAccept Then .AcceptChanges()
                            Exit For
                        End If
                    End With
                Next
            Else
                ' Only rows already flagged 'S' are candidates. With none, nothing changes and
                ' True is still returned.
                strSQL = "SELECT ap_codattp FROM attprevc WHERE codditt = " & CStrSQL(strDitta) & " AND ap_codchia = " & lCodchia & " AND ap_conferm = 'S'"
                rec = OpenRecordset(strSQL)
                If rec.Rows.Count > 0 Then
                    For lCont2 = 0 To rec.Rows.Count - 1
                        With rec.Rows(lCont2)
                            ' This is only an existence check, because the td_tipork value is
                            ' never read.
                            strSQL = "SELECT td_tipork FROM testoff WHERE codditt = " & CStrSQL(strDitta) & " AND td_codattp = " & NTSCInt(.Item("ap_codattp"))
                            ' An activity that is still referenced by an offer row keeps its
                            ' confirmation.
                            If OpenRecordset(strSQL).Rows.Count = 0 Then
                                strSQL = "UPDATE attprevc SET ap_conferm = 'N' WHERE codditt = " & CStrSQL(strDitta) & " AND ap_codchia = " & lCodchia & " AND ap_codattp = " & NTSCInt(.Item("ap_codattp"))
                                Execute(strSQL)
                                ' This mirrors the database change on the dataset rows, keeping
                                ' pending edits the same way as the nonzero branch.
                                For lCont = 0 To ds.Tables("ATTPREVC").Rows.Count - 1
                                    If NTSCInt(ds.Tables("ATTPREVC").Rows(lCont).Item("ap_codattp")) = NTSCInt(.Item("ap_codattp")) Then
                                        Dim bAccept As Boolean = (ds.Tables("ATTPREVC").Rows(lCont).RowState = DataRowState.Unchanged)
                                        ds.Tables("ATTPREVC").Rows(lCont).Item("ap_conferm") = "N"
                                        If bAccept Then ds.Tables("ATTPREVC").Rows(lCont).AcceptChanges()
                                        Exit For
                                    End If
                                Next

                                For lCont = 0 To ds.Tables("ATTIVIT").Rows.Count - 1
                                    If NTSCInt(ds.Tables("ATTIVIT").Rows(lCont).Item("ap_codattp")) = NTSCInt(.Item("ap_codattp")) Then
                                        Dim bAccept As Boolean = (ds.Tables("ATTIVIT").Rows(lCont).RowState = DataRowState.Unchanged)
                                        ds.Tables("ATTIVIT").Rows(lCont).Item("ap_conferm") = "N"
                                        If bAccept Then ds.Tables("ATTIVIT").Rows(lCont).AcceptChanges()
                                        Exit For
                                    End If
                                Next
                            End If
                        End With
                    Next
                End If
            End If

            Return True
        Catch e As Exception
            ' strSQL holds the last statement built, so the error report shows the query that was
            ' running, or an empty string if none was built yet.
            Throw New NTSException(GestError(e, Me, strSQL, MyBase.oApp.InfoError))
        Finally
            rec.Clear()
            rec.Dispose()
        End Try

    End Function
#End Region

#Region " GetAliquotaArticolo "
    ''' <summary>
    ''' The query joins artico.ar_codiva to tabciva. dAliquota stays 0 when the article is missing
    ''' or its code has no tabciva row, so that case looks the same as a stored rate of zero. The
    ''' function returns True whenever it does not throw.
    ''' </summary>
    Public Overridable Overloads Function GetAliquotaArticolo(ByVal strDitta As String, ByVal strCodArt As String, ByRef dAliquota As Decimal) As Boolean
        Dim rec As Data.DataTable = New DataTable
        Dim strSQL As String = ""
        Try
            dAliquota = 0
            strSQL = " SELECT tb_aliq " & _
                    " FROM artico " & _
                    " INNER JOIN tabciva ON ar_codiva = tb_codciva " & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND ar_codart = " & CStrSQL(strCodArt)

            rec = OpenRecordset(strSQL)
            If rec.Rows.Count > 0 Then
                ' If more than one row comes back, only the first is used.
                dAliquota = NTSCDec(rec.Rows(0).Item("tb_aliq"))
            End If
            Return True
        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, MyBase.oApp.InfoError))
        Finally
            rec.Clear()
            rec.Dispose()
        End Try
    End Function
#End Region

#Region " GetAliquotaLead "
    ''' <summary>
    ''' The query goes from the lead to its account (le_conto to an_conto in the same company) and
    ''' then to tabciva through an_codese. Unlike GetAliquotaArticolo, a result of -1 marks that no
    ''' row was found, which is distinct from a stored zero.
    ''' </summary>
    Public Overridable Overloads Function GetAliquotaLead(ByVal strDitta As String, ByVal nCodLead As Integer, ByRef dAliquota As Decimal) As Boolean
        Dim rec As Data.DataTable = New DataTable
        Dim strSQL As String = ""
        Try
            dAliquota = -1
            ' codditt is qualified with the table name because both leads and anagra have that
            ' column.
            strSQL = "SELECT tb_aliq " & _
                    " FROM leads " & _
                    " INNER JOIN anagra ON leads.codditt = anagra.codditt AND le_conto = an_conto " & _
                    " INNER JOIN tabciva ON an_codese = tb_codciva " & _
                    " WHERE leads.codditt = " & CStrSQL(strDitta) & _
                    "  AND leads.le_codlead = " & nCodLead & " "

            rec = OpenRecordset(strSQL)
            If rec.Rows.Count > 0 Then
                dAliquota = NTSCDec(rec.Rows(0).Item("tb_aliq"))
            End If
            Return True
        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, MyBase.oApp.InfoError))
        Finally
            rec.Clear()
            rec.Dispose()
        End Try
    End Function
#End Region

End Class
