' Reads, counts and deletes rows of the sbslog table, each time building SQL over a date range
' with the same event-type, device-name and user filters. Apri and Apri_CountRk share one WHERE
' clause, so the count matches Apri's rows except that Apri stops at 2000. Cancella uses its own
' exact day bounds and no sb_child exclusions. Each method wraps any failure in an NTSException
' carrying the SQL text.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Object
Imports System
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Public Class CLD__SBSL
    Inherits CLD__BASE

    Public Overridable Function Apri(ByVal strDitta As String, _
                                    ByVal strDtStart As String, _
                                    ByVal strDtEnd As String, _
                                    ByVal strDeviceName As String, _
                                    ByVal strUser As String, _
                                    ByVal strTipoEventi As String, _
                                    ByRef dsOut As DataSet) As Boolean
    Dim strSQL As String = ""
        Try
            ' The window is widened to seven days before the start and one day after the end. For
            ' a single day D, rows run from D-7 to D+1. The xx_ columns are returned as
            ' placeholders: xx_data copies sb_ultagg, xx_durata is 0.0, xx_evento is empty and
            ' xx_disconn is 'N'.
            strSQL = "SELECT TOP 2000 sbslog.*, sb_ultagg as xx_data, 0.0 as xx_durata, '' as xx_evento,  'N' as xx_disconn FROM sbslog " & _
                            " Where sb_ultagg >= " & CDataSQL(NTSCDate(strDtStart).AddDays(-7)) & _
                            " AND sb_ultagg <= " & CDataSQL(NTSCDate(strDtEnd).AddDays(1)) & _
                            " AND sb_child <> 'NTSUIMSGBOX' AND sb_child <> 'FRM__MENU_X' AND sb_child <> 'FRMMENU'"
            ' "A" drops events A and X, while "P" keeps only those two. Any other value adds no
            ' event filter.
            Select Case strTipoEventi
                Case "A"
                    strSQL = strSQL & "AND sb_evento NOT IN ('A', 'X')"
                Case "P"
                    strSQL = strSQL & "AND sb_evento IN ('A', 'X')"
            End Select

            ' Device and user filters are added only when the value is not blank after trimming.
            ' The values are quoted through CStrSQL rather than joined in as raw text.
            If Not strDeviceName.Trim = "" Then
                strSQL &= " AND sb_devicename = " & CStrSQL(strDeviceName)
            End If
            If Not strUser.Trim = "" Then
                strSQL &= " AND sb_user = " & CStrSQL(strUser)
            End If

            dsOut = OpenRecordset(strSQL, DBTIPO.DBAZI, "SBSLOG")
            Return True
        Catch ex As Exception
            ' GestError receives the SQL text so it can be reported along with the error.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Repeats Apri's WHERE clause without TOP 2000, so the result can be larger than the number of
    ''' rows Apri returns.
    ''' </summary>
    Public Overridable Function Apri_CountRk(ByVal strDitta As String, _
                                    ByVal strDtStart As String, _
                                    ByVal strDtEnd As String, _
                                    ByVal strDeviceName As String, _
                                    ByVal strUser As String, _
                                    ByVal strTipoEventi As String) As Integer
        Dim strSQL As String = ""
        Dim oDST As New DataTable
        Try
            Try
                strSQL = "SELECT count(*) as NREC FROM sbslog " & _
                                " Where sb_ultagg >= " & CDataSQL(NTSCDate(strDtStart).AddDays(-7)) & _
                                " AND sb_ultagg <= " & CDataSQL(NTSCDate(strDtEnd).AddDays(1)) & _
                                " AND sb_child <> 'NTSUIMSGBOX' AND sb_child <> 'FRM__MENU_X' AND sb_child <> 'FRMMENU'"
                Select Case strTipoEventi
                    Case "A"
                        strSQL = strSQL & "AND sb_evento NOT IN ('A', 'X')"
                    Case "P"
                        strSQL = strSQL & "AND sb_evento IN ('A', 'X')"
                End Select

                If Not strDeviceName.Trim = "" Then
                    strSQL &= " AND sb_devicename = " & CStrSQL(strDeviceName)
                End If
                If Not strUser.Trim = "" Then
                    strSQL &= " AND sb_user = " & CStrSQL(strUser)
                End If
                oDST = OpenRecordset(strSQL, DBTIPO.DBAZI)

                ' The count is read from the first row's NREC column, and the method falls back to
                ' 0 if no row comes back.
                If oDST.Rows.Count > 0 Then
                    Return NTSCInt(oDST.Rows(0)("NREC"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            End Try
        Finally
            ' Runs on both the return path and the exception path, emptying the table filled by
            ' OpenRecordset.
            oDST.Clear()
        End Try
    End Function
    Public Overridable Function Cancella(ByVal strDitta As String, _
                                    ByVal strDtStart As String, _
                                    ByVal strDtEnd As String, _
                                    ByVal strDeviceName As String, _
                                    ByVal strUser As String, _
                                    ByVal strTipoEventi As String) As Boolean
    Dim strSQL As String = ""

        Try
            ' The bounds here are not widened: they run from 00:00:00 on the start day to 23:59:59
            ' on the end day. The sb_child exclusions are also absent, so rows that Apri hides are
            ' deleted as well.
            strSQL = "DELETE FROM sbslog " & _
                " Where sb_ultagg >= " & CDataOraSQL(strDtStart & " 00:00:00") & _
                " AND sb_ultagg <= " & CDataOraSQL(strDtEnd & " 23:59:59")
            Select Case strTipoEventi
                Case "A"
                    strSQL = strSQL & "AND sb_evento NOT IN ('A', 'X')"
                Case "P"
                    strSQL = strSQL & "AND sb_evento IN ('A', 'X')"
            End Select

            If Not strDeviceName.Trim = "" Then
                strSQL &= " AND sb_devicename = " & CStrSQL(strDeviceName)
            End If
            If Not strUser.Trim = "" Then
                strSQL &= " AND sb_user = " & CStrSQL(strUser)
            End If

            Execute(strSQL, DBTIPO.DBAZI)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function
End Class
