' Reads each text file listed in the NomeFile column of dttFiles and turns tagged fields on lines
' starting with "D" into rows of dttNR. A field with code "001" adds a new row, and codes "002" to
' "005" fill in the most recently added row, so they must come after a "001". Errors go through
' the shared error handler.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports System.IO

Partial Public Class CLEEFSPES

    Public Overridable Function GeneraPdf_GetFileNR(ByRef dttFiles As DataTable, ByRef dttNR As DataTable) As Boolean
        Dim row As DataRow

        Dim r As StreamReader
        Dim rigaTxt As String = ""
        Dim i As Integer
        Dim sCampo As String = ""

        ' Starts at -1 so the first "001" gives index 0. It is not reset between files, so rows
        ' from all files build up in one table.
        Dim rIndex As Integer = -1

        i = 0
        rigaTxt = ""
        sCampo = ""

        Try
            ' dttNR is cleared and its five columns rebuilt on every call.
            dttNR.Clear()
            dttNR.Columns.Clear()
            dttNR.Columns.Add("C003", GetType(String))
            dttNR.Columns.Add("C004", GetType(String))
            dttNR.Columns.Add("C005", GetType(String))
            dttNR.Columns.Add("C006", GetType(Decimal))
            dttNR.Columns.Add("C007", GetType(Decimal))

            For Each row In dttFiles.Rows

                r = New StreamReader(row("NomeFile").ToString)

                Do While r.EndOfStream = False

                    rigaTxt = r.ReadLine()

                    If rigaTxt.StartsWith("D") = False Then
                        Continue Do
                    End If

                    ' Reads 75 fields of 24 characters from offset 89, so a D line must have at
                    ' least 89 + 75*24 = 1889 characters or Substring throws.
                    For i = 0 To 74
                        sCampo = rigaTxt.Substring(89 + 24 * i, 24)

                        If sCampo.StartsWith("NR00") Or sCampo.StartsWith("NR01") Then

                            Select Case sCampo.Substring(5, 3).ToUpper

                                Case "001"
                                    ' A code before any "001" would index row -1 and throw, which
                                    ' the Catch handles.
                                    dttNR.Rows.Add("", "", "", 0.0, 0.0)
                                    rIndex += 1

                                    dttNR.Rows(rIndex).Item("C003") = sCampo.Substring(8).Trim

                                Case "002"
                                    ' Characters 16-23 are split 2/2/4 with slashes, so "12345678"
                                    ' becomes "12/34/5678".
                                    dttNR.Rows(rIndex).Item("C004") = sCampo.Substring(16, 2) & "/" & sCampo.Substring(18, 2) & "/" & sCampo.Substring(20, 4)

                                Case "003"
                                    dttNR.Rows(rIndex).Item("C005") = sCampo.Substring(16, 2) & "/" & sCampo.Substring(18, 2) & "/" & sCampo.Substring(20, 4)

                                Case "004"
                                    dttNR.Rows(rIndex).Item("C006") = CLN__STD.NTSCDec(sCampo.Substring(8).Trim)
                                Case "005"
                                    dttNR.Rows(rIndex).Item("C007") = CLN__STD.NTSCDec(sCampo.Substring(8).Trim)

                            End Select

                        End If

                    Next

                Loop
                r.Close()
                r.Dispose()
                r = Nothing

            Next

            dttNR.AcceptChanges()

            Return True

        Catch ex As Exception

            ' Frees the file left open by a failed read; without a rethrow the function returns
            ' False.
            If r IsNot Nothing Then r.Dispose()

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

End Class
