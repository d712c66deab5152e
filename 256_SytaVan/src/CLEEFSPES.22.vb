' Reads fixed-width text files listed in a table and collects the "TU00" blocks in their detail
' lines into a flat table of strings and decimals, one row per group of blocks. Each line starting
' with "D" is cut into 75 slots of 24 characters. In each slot, a three-character code picks the
' target column, and the payload either replaces that column's value or, after a "+" marker,
' extends it. One row index runs across all files: block 001 opens rows, and every other code
' fills whichever row is current.
Imports SytaVan.CLN__STD
Imports SytaVan.CLDP__BDEFSPES
Imports SytaVan.CLDP__BEEFSPES
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts

Partial Public Class CLEEFSPES
    Inherits CLE__BASE
#Region "Generazione PDF assicurazione"
    ''' <summary>
    ''' Fills dttTU from every file named in the NomeFile column of dttFiles. dttTU is wiped and
    ''' given a fresh schema first, so any earlier rows or columns are lost. Returns True when all
    ''' files were read; on an error that is not rethrown it returns the Boolean default, False.
    ''' </summary>
    Public Overridable Function GeneraPdf_GetFileTU(ByRef dttFiles As System.Data.DataTable, ByRef dttTU As System.Data.DataTable) As Boolean
        Dim row As String = ""
        Dim z As Integer = 0
        Dim tu As String = ""
        ' Index of the current row in dttTU, with -1 meaning no row yet. The table is cleared
        ' above and each row added is paired with an increment, so this always equals Rows.Count -
        ' 1. It is not reset between files, so blocks at the start of one file can land in the
        ' last row of the previous file.
        Dim cont As Integer = -1
        Try
            dttTU.Clear()
            dttTU.Columns.Clear()

            ' Eleven text columns are followed by two Decimal columns. The Rows.Add calls below
            ' pass values by position in this order, so adding or reordering a column means
            ' changing every one of them.
            dttTU.Columns.Add("C003", GetType(String))
            dttTU.Columns.Add("C004", GetType(String))
            dttTU.Columns.Add("C005", GetType(String))
            dttTU.Columns.Add("C006", GetType(String))
            dttTU.Columns.Add("C007", GetType(String))
            dttTU.Columns.Add("C008", GetType(String))
            dttTU.Columns.Add("C009", GetType(String))
            dttTU.Columns.Add("C010", GetType(String))
            dttTU.Columns.Add("C011", GetType(String))
            dttTU.Columns.Add("C012", GetType(String))
            dttTU.Columns.Add("C013", GetType(String))
            dttTU.Columns.Add("C014", GetType(Decimal))
            dttTU.Columns.Add("C015", GetType(Decimal))

            For Each row1 As DataRow In dttFiles.Rows
                ' The Finally below closes each file even when parsing throws. That exception then
                ' reaches the outer Catch, so later files are not read.
                Dim objReader As New System.IO.StreamReader(row1("NomeFile").ToString)
                Try
                Do While objReader.EndOfStream = False
                    row = objReader.ReadLine()
                    ' Only detail lines beginning with "D" carry blocks; an empty line also fails
                    ' this test and is skipped.
                    If Not row.StartsWith("D") Then Continue Do
                    z = 0
                    ' Slots start at character 89 and are 24 wide, so slot z spans 89+24z to
                    ' 112+24z, and the last one (z = 74) ends at character 1888. Substring throws
                    ' if a D line is shorter than 1889 characters, ending the whole call. z is
                    ' reset per line and rises with i, so the two always match.
                    For i As Integer = 0 To 74
                        tu = row.Substring(89 + (24 * z), 24)
                        ' The code sits at characters 5 to 7; codes other than 001 to 013 fall
                        ' through the Select and are ignored.
                        If tu.StartsWith("TU00") Then
                            Select Case tu.Substring(5, 3).ToUpper
                                Case "001"
                                    ' Only block 001 opens a new row, unless it is a continuation.
                                    ' Every other code writes into the current row, so 001 must come
                                    ' before the fields that belong to its group.
                                    If tu.Substring(8, 1) <> "+" OrElse cont = -1 Then
                                        ' Eleven empty strings and two zero decimals, matching the
                                        ' column order set up above.
                                        dttTU.Rows.Add("", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                                        cont += 1
                                    End If
                                    ' Character 8 is the continuation marker. With "+", the
                                    ' trimmed text from character 9 is appended to the stored
                                    ' value, so a long value can span several slots; for example,
                                    ' "ABC" followed by "+DEF" gives "ABCDEF", with no space kept
                                    ' between them. Without "+", the text from character 8
                                    ' replaces the value.
                                    If tu.Substring(8, 1) = "+" Then
                                        dttTU.Rows(cont)("C003") = NTSCStr(dttTU.Rows(cont)("C003")) & tu.Substring(9).Trim
                                    Else
                                        dttTU.Rows(cont)("C003") = tu.Substring(8).Trim
                                    End If
                                Case "002"
                                    ' Codes other than 001 open a row only when none exists yet.
                                    ' Blocks seen before any 001 therefore fill row 0, and a
                                    ' following 001 without "+" starts row 1.
                                    If cont = -1 Then
                                        dttTU.Rows.Add("", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                                        cont += 1
                                    End If
                                    If tu.Substring(8, 1) = "+" Then
                                        dttTU.Rows(cont)("C004") = NTSCStr(dttTU.Rows(cont)("C004")) & tu.Substring(9).Trim
                                    Else
                                        dttTU.Rows(cont)("C004") = tu.Substring(8).Trim
                                    End If
                                Case "003"
                                    If cont = -1 Then
                                        dttTU.Rows.Add("", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                                        cont += 1
                                    End If
                                    ' Dates are rebuilt from characters 16 to 23 without
                                    ' validation: AABBCCCC becomes AA/BB/CCCC, and characters 8 to
                                    ' 15 are not read. Codes 009 and 010 use the same layout.
                                    dttTU.Rows(cont)("C005") = tu.Substring(16, 2) & "/" & tu.Substring(18, 2) & "/" & tu.Substring(20, 4)
                                Case "004"
                                    If cont = -1 Then
                                        dttTU.Rows.Add("", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                                        cont += 1
                                    End If
                                    If tu.Substring(8, 1) = "+" Then
                                        dttTU.Rows(cont)("C006") = NTSCStr(dttTU.Rows(cont)("C006")) & tu.Substring(9).Trim
                                    Else
                                        dttTU.Rows(cont)("C006") = tu.Substring(8).Trim
                                    End If
                                Case "005"
                                    If cont = -1 Then
                                        dttTU.Rows.Add("", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                                        cont += 1
                                    End If
                                    ' Codes 005, 007 and 011 have no continuation handling, so a
                                    ' "+" at character 8 is stored as part of the text.
                                    dttTU.Rows(cont)("C007") = tu.Substring(8).Trim
                                Case "006"
                                    If cont = -1 Then
                                        dttTU.Rows.Add("", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                                        cont += 1
                                    End If
                                    If tu.Substring(8, 1) = "+" Then
                                        dttTU.Rows(cont)("C008") = NTSCStr(dttTU.Rows(cont)("C008")) & tu.Substring(9).Trim
                                    Else
                                        dttTU.Rows(cont)("C008") = tu.Substring(8).Trim
                                    End If
                                Case "007"
                                    If cont = -1 Then
                                        dttTU.Rows.Add("", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                                        cont += 1
                                    End If
                                    dttTU.Rows(cont)("C009") = tu.Substring(8).Trim
                                Case "008"
                                    If cont = -1 Then
                                        dttTU.Rows.Add("", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                                        cont += 1
                                    End If
                                    If tu.Substring(8, 1) = "+" Then
                                        dttTU.Rows(cont)("C010") = NTSCStr(dttTU.Rows(cont)("C010")) & tu.Substring(9).Trim
                                    Else
                                        dttTU.Rows(cont)("C010") = tu.Substring(8).Trim
                                    End If
                                Case "009"
                                    If cont = -1 Then
                                        dttTU.Rows.Add("", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                                        cont += 1
                                    End If
                                    dttTU.Rows(cont)("C011") = tu.Substring(16, 2) & "/" & tu.Substring(18, 2) & "/" & tu.Substring(20, 4)
                                Case "010"
                                    If cont = -1 Then
                                        dttTU.Rows.Add("", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                                        cont += 1
                                    End If
                                    dttTU.Rows(cont)("C012") = tu.Substring(16, 2) & "/" & tu.Substring(18, 2) & "/" & tu.Substring(20, 4)
                                Case "011"
                                    If cont = -1 Then
                                        dttTU.Rows.Add("", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                                        cont += 1
                                    End If
                                    dttTU.Rows(cont)("C013") = tu.Substring(8).Trim
                                Case "012"
                                    If cont = -1 Then
                                        dttTU.Rows.Add("", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                                        cont += 1
                                    End If
                                    ' Codes 012 and 013 fill the two Decimal columns from the
                                    ' trimmed text after character 7, converted by NTSCDec.
                                    dttTU.Rows(cont)("C014") = NTSCDec(tu.Substring(8).Trim)
                                Case "013"
                                    If cont = -1 Then
                                        dttTU.Rows.Add("", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                                        cont += 1
                                    End If
                                    dttTU.Rows(cont)("C015") = NTSCDec(tu.Substring(8).Trim)
                            End Select
                        End If
                        z += 1
                    Next
                Loop
                Finally
                objReader.Close()
                objReader.Dispose()
                objReader = Nothing
                End Try
            Next
            ' Marks every loaded row as unchanged, so the table's row state shows no pending
            ' additions to callers.
            dttTU.AcceptChanges()

            Return True
        Catch ex As Exception
            ' When GestErrorCallThrow returns True, the error is rethrown as an NTSException and
            ' the next line is not reached.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' Otherwise the error is reported through a remote event and execution leaves the
            ' function, which then returns False.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function


#End Region
End Class
