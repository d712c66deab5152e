' Reads every file listed in the NomeFile column of dttFiles and fills dttSE with one row per
' group of SE00 fields found in fixed-width lines starting with "D". Each such line is scanned as
' 75 slots of 24 characters from offset 89, and a three-character code inside each SE00 slot picks
' the target column. Codes 001 and 007 may open a new row, and every other code writes into the
' row indexed by numRecSE, which carries over from one file to the next. Errors are either
' rethrown or raised as a remote event, depending on GestErrorCallThrow.
Imports System.IO
Imports SytaVan.CLN__STD

Partial Public Class CLEEFSPES
    Inherits CLE__BASE


    ''' <summary>
    ''' Both tables are passed ByRef, but only their contents are changed. Returns True when every
    ''' file is parsed; when the error is raised as a remote event instead of thrown, the function
    ''' keeps its default value of False.
    ''' </summary>
    Public Overridable Function GeneraPdf_GetFileSE( _
                ByRef dttFiles As DataTable, _
                     ByRef dttSE As DataTable) _
                      As Boolean

        Try
            Dim row As DataRow
            Dim objFile As StreamReader
            Dim strRec As String = ""
            Dim strTipore As String = ""
            Dim numRec As Integer = 0
            ' Index of the current output row, where -1 means no row exists yet. It is not reset
            ' per file, so a group can continue across files.
            Dim numRecSE As Integer = -1
            ' Rows and columns are both cleared so the schema is rebuilt on every call: C003 to
            ' C016 are strings, and C017 and C018 are Decimal so the row-closing test below can
            ' compare them with zero.
            dttSE.Clear()
            dttSE.Columns.Clear()
            dttSE.Columns.Add("C003", GetType(String))
            dttSE.Columns.Add("C004", GetType(String))
            dttSE.Columns.Add("C005", GetType(String))
            dttSE.Columns.Add("C006", GetType(String))
            dttSE.Columns.Add("C007", GetType(String))
            dttSE.Columns.Add("C008", GetType(String))
            dttSE.Columns.Add("C009", GetType(String))
            dttSE.Columns.Add("C010", GetType(String))
            dttSE.Columns.Add("C011", GetType(String))
            dttSE.Columns.Add("C012", GetType(String))
            dttSE.Columns.Add("C013", GetType(String))
            dttSE.Columns.Add("C014", GetType(String))
            dttSE.Columns.Add("C015", GetType(String))
            dttSE.Columns.Add("C016", GetType(String))
            dttSE.Columns.Add("C017", GetType(Decimal))
            dttSE.Columns.Add("C018", GetType(Decimal))


            For Each row In dttFiles.Rows

                ' Opens the path held in NomeFile; a missing or unreadable file raises an
                ' exception that reaches the outer Catch.
                objFile = New StreamReader(row("NomeFile").ToString())
                Try
                Do While Not objFile.EndOfStream
                    strRec = objFile.ReadLine()
                    ' Lines that don't start with "D" are skipped without checking their length.
                    If Not strRec.StartsWith("D") Then
                        Continue Do
                    End If

                    ' The last slot starts at 89 + 24 * 74 = 1865 and ends at 1889, so each D line
                    ' must be at least 1889 characters long or Substring throws.
                    For numRec = 0 To 74
                        strTipore = strRec.Substring(89 + (24 * numRec), 24)
                        If strTipore.StartsWith("SE00") Then
                            ' The code is read from positions 5 to 7 of the slot; position 4 is
                            ' not checked.
                            Select Case strTipore.Substring(5, 3).ToUpper()

                                ' A new row is added when none exists yet or when the current row
                                ' already has a non-zero C017 or C018. For example, after code 015
                                ' sets C017 to 8, the next 001 adds a row and moves numRecSE to
                                ' it.
                                Case "001"
                                    'nome fornitore
                                    If (numRecSE = -1) OrElse _
                                       ((NTSCDec(dttSE.Rows(numRecSE)("C017")) <> 0) OrElse _
                                        (NTSCDec(dttSE.Rows(numRecSE)("C018")) <> 0)) Then
                                        'nuova riga
                                        dttSE.Rows.Add(New Object() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0})
                                        numRecSE += 1
                                    End If
                                    ' A "+" at position 8 marks a continuation: the text from
                                    ' position 9 is appended to the column's current value.
                                    ' Otherwise the column is overwritten with the trimmed text
                                    ' from position 8 on.
                                    If strTipore.Substring(8, 1) = "+" Then
                                        dttSE.Rows(numRecSE)("C003") = NTSCStr(dttSE.Rows(numRecSE)("C003")) & strTipore.Substring(9).Trim
                                    Else
                                        dttSE.Rows(numRecSE)("C003") = strTipore.Substring(8).Trim
                                    End If
                                ' This code and the others that don't open a row need an earlier
                                ' 001 or 007 slot; while numRecSE is -1, Rows(-1) throws.
                                Case "002"
                                    'COGNOME nome referente
                                    If strTipore.Substring(8, 1) = "+" Then
                                        dttSE.Rows(numRecSE)("C004") = NTSCStr(dttSE.Rows(numRecSE)("C004")) & strTipore.Substring(9).Trim
                                    Else
                                        dttSE.Rows(numRecSE)("C004") = strTipore.Substring(8).Trim
                                    End If
                                ' Characters 16 to 17, 18 to 19 and 20 to 23 are joined with
                                ' slashes in that order, so "AABBCCCC" at positions 16 to 23
                                ' becomes "AA/BB/CCCC".
                                Case "003"
                                    'data nascita referente
                                    dttSE.Rows(numRecSE)("C005") = strTipore.Substring(16, 2) & "/" & strTipore.Substring(18, 2) & "/" & strTipore.Substring(20, 4)
                                Case "004"
                                    'luogo nascita (comune con eventuale provincia) referente
                                    If strTipore.Substring(8, 1) = "+" Then
                                        dttSE.Rows(numRecSE)("C006") = NTSCStr(dttSE.Rows(numRecSE)("C006")) & strTipore.Substring(9).Trim
                                    Else
                                        dttSE.Rows(numRecSE)("C006") = strTipore.Substring(8).Trim
                                    End If
                                Case "005"
                                    'codice fisca referente
                                    dttSE.Rows(numRecSE)("C007") = strTipore.Substring(8).Trim
                                Case "006"
                                    dttSE.Rows(numRecSE)("C008") = strTipore.Substring(8).Trim
                                ' Uses the same row-opening rule as 001, so a group can begin with
                                ' either code.
                                Case "007"
                                    'indrizzo sede secondaria
                                    If (numRecSE = -1) OrElse _
                                       ((NTSCDec(dttSE.Rows(numRecSE)("C017")) <> 0) OrElse _
                                        (NTSCDec(dttSE.Rows(numRecSE)("C018")) <> 0)) Then
                                        'nuova riga
                                        dttSE.Rows.Add(New Object() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0})
                                        numRecSE += 1
                                    End If
                                    If strTipore.Substring(8, 1) = "+" Then
                                        dttSE.Rows(numRecSE)("C009") = NTSCStr(dttSE.Rows(numRecSE)("C009")) & strTipore.Substring(9).Trim
                                    Else
                                        dttSE.Rows(numRecSE)("C009") = strTipore.Substring(8).Trim
                                    End If
                                Case "008"
                                    'comune sede secondaria
                                    If strTipore.Substring(8, 1) = "+" Then
                                        dttSE.Rows(numRecSE)("C010") = NTSCStr(dttSE.Rows(numRecSE)("C010")) & strTipore.Substring(9).Trim
                                    Else
                                        dttSE.Rows(numRecSE)("C010") = strTipore.Substring(8).Trim
                                    End If
                                Case "009"
                                    'PR sede secondaria
                                    dttSE.Rows(numRecSE)("C011") = strTipore.Substring(8).Trim
                                Case "010"
                                    'email sede secondaria
                                    If strTipore.Substring(8, 1) = "+" Then
                                        dttSE.Rows(numRecSE)("C012") = NTSCStr(dttSE.Rows(numRecSE)("C012")) & strTipore.Substring(9).Trim
                                    Else
                                        dttSE.Rows(numRecSE)("C012") = strTipore.Substring(8).Trim
                                    End If
                                Case "011"
                                    'telefono sede secondaria 
                                    dttSE.Rows(numRecSE)("C013") = strTipore.Substring(8).Trim
                                Case "012"
                                    'data inizio 
                                    dttSE.Rows(numRecSE)("C014") = strTipore.Substring(16, 2) & "/" & strTipore.Substring(18, 2) & "/" & strTipore.Substring(20, 4)
                                Case "013"
                                    'data fine 
                                    dttSE.Rows(numRecSE)("C015") = strTipore.Substring(16, 2) & "/" & strTipore.Substring(18, 2) & "/" & strTipore.Substring(20, 4)
                                Case "014"
                                    If strTipore.Substring(8, 1) = "+" Then
                                        dttSE.Rows(numRecSE)("C016") = NTSCStr(dttSE.Rows(numRecSE)("C016")) & strTipore.Substring(9).Trim
                                    Else
                                        dttSE.Rows(numRecSE)("C016") = strTipore.Substring(8).Trim
                                    End If
                                ' Codes 015 and 016 are stored as Decimal through NTSCDec. A
                                ' non-zero value in either closes the row for the next 001 or 007,
                                ' while zero keeps the row open for more fields.
                                Case "015"
                                    'ore formativie 
                                    dttSE.Rows(numRecSE)("C017") = NTSCDec(strTipore.Substring(8).Trim)
                                Case "016"
                                    'ore formazione sicurezza
                                    dttSE.Rows(numRecSE)("C018") = NTSCDec(strTipore.Substring(8).Trim)

                            End Select


                        End If


                    Next

                Loop
                Finally
                ' Runs in Finally so the reader is closed even when a Substring or row-index error
                ' is thrown partway through the file.
                objFile.Close()
                objFile.Dispose()
                End Try
                objFile = Nothing
            Next

            ' Marks all the added rows as unchanged, so dttSE shows no pending changes to the
            ' caller.
            dttSE.AcceptChanges()


            GeneraPdf_GetFileSE = True

        Catch ex As Exception

            ' GestErrorCallThrow decides how the error is reported: it is thrown as an
            ' NTSException, or it is sent through ThrowRemoteEvent and the function returns False.
            ' In both cases dttSE may still hold the rows parsed before the failure.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try

    End Function

End Class
