' Builds a summary table from fixed-width text files. Each file named in the NomeFile column of
' the input table is read line by line, and every line starting with "D" is cut into 75 slots of
' 24 characters. Slots tagged "FR00" carry a three-character code that either opens a new summary
' row or fills a field of the current one. Rows from all files accumulate in the same output
' table, and the row index is never reset between files. Failures are either rethrown or raised as
' a remote event, depending on GestErrorCallThrow.
Imports System.IO

Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLT__STD
Imports SytaVan.CLDBO__DataBase
Imports System.Security.Cryptography

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

#Region "Import Dati Veltatec rinnovo EVVANIX Feb 2020"
    Public Overridable Function GeneraPdf_GetFileFR(ByRef dttFiles As DataTable, ByRef dttFR As DataTable) As Boolean
        Dim sTmp As String = ""
        Dim iRow As Integer = 0
        Dim sTag As String = ""
        Dim iRowFR As Integer = -1
        Try
            ' Both rows and columns are dropped so the table always has exactly this nine-column
            ' schema, in the order that the positional Rows.Add below relies on.
            dttFR.Clear()
            dttFR.Columns.Clear()
            dttFR.Columns.Add("C003", GetType(System.String)) 'tipo Insieme
            dttFR.Columns.Add("C004", GetType(System.Int32)) 'identificativo Insieme
            dttFR.Columns.Add("C005", GetType(System.String)) 'data Consegna
            dttFR.Columns.Add("C006", GetType(System.String)) 'data Fine Consegna
            dttFR.Columns.Add("C007", GetType(System.Int32)) '#POD
            dttFR.Columns.Add("C008", GetType(System.Int32)) '#punti

            dttFR.Columns.Add("C009", GetType(System.Int32)) '#dati
            dttFR.Columns.Add("C010", GetType(System.Decimal)) 'Crc dei Dati
            dttFR.Columns.Add("C011", GetType(System.Decimal)) 'Crc del Record

            For Each dr As DataRow In dttFiles.Rows
                ' The Finally block closes the reader even when parsing a line throws, so the file
                ' is released before the error reaches the outer Catch.
                Dim sr As New StreamReader(dr.Item("NomeFile").ToString)
                Try
                While Not sr.EndOfStream
                    sTmp = sr.ReadLine
                    If Not sTmp.StartsWith("D") Then
                        Continue While
                    End If

                    iRow = 0
                    ' Slot iRow starts at column 89 + 24 * iRow, so the last slot (iRow 74) spans
                    ' columns 1865 to 1888; a "D" line shorter than 1889 characters makes
                    ' Substring throw.
                    While iRow <= 74
                        sTag = sTmp.Substring(89 + (24 * iRow), 24)
                        If sTag.StartsWith("FR00") Then
                            ' Within a slot, characters 0-3 hold "FR00", 5-7 the code and 8-23 the
                            ' value; character 4 is not read.
                            Select Case sTag.Substring(5, 3).ToUpper
                                Case "001"
                                    ' "001" adds a new row. Codes 002 to 009 fill whichever row
                                    ' was added last.
                                    dttFR.Rows.Add("", 0, "", "", 0, 0, 0, 0.0, 0.0)
                                    iRowFR += 1
                                    dttFR.Rows(iRowFR).Item("C003") = sTag.Substring(8).Trim 'tipo Insieme
                                Case "002"
                                    dttFR.Rows(iRowFR).Item("C004") = NTSCInt(sTag.Substring(8).Trim) 'identificativo Insieme
                                ' A code from 002 on, seen before any 001, leaves iRowFR at -1 and
                                ' the row lookup throws.
                                Case "003"
                                    ' Value characters 16-17, 18-19 and 20-23 are joined with
                                    ' slashes, so a slot ending in "01022020" gives "01/02/2020".
                                    dttFR.Rows(iRowFR).Item("C005") = sTag.Substring(16, 2) & "/" & sTag.Substring(18, 2) & "/" & sTag.Substring(20, 4) 'data Consegna
                                Case "004"
                                    dttFR.Rows(iRowFR).Item("C006") = sTag.Substring(16, 2) & "/" & sTag.Substring(18, 2) & "/" & sTag.Substring(20, 4) 'data Fine Consegna
                                Case "005"
                                    dttFR.Rows(iRowFR).Item("C007") = NTSCInt(sTag.Substring(8).Trim) '#POD
                                Case "006"
                                    dttFR.Rows(iRowFR).Item("C008") = NTSCInt(sTag.Substring(8).Trim) '#punti
                                Case "007"
                                    dttFR.Rows(iRowFR).Item("C009") = NTSCInt(sTag.Substring(8).Trim) '#dati
                                Case "008"
                                    dttFR.Rows(iRowFR).Item("C010") = NTSCDec(sTag.Substring(8).Trim) 'Crc dei Dati
                                Case "009"
                                    dttFR.Rows(iRowFR).Item("C011") = NTSCDec(sTag.Substring(8).Trim) 'Crc del Record
                            End Select
                        End If
                        iRow += 1
                    End While
                End While
                Finally
                sr.Close()
                sr.Dispose()
                sr = Nothing
                End Try
            Next
            ' Marks every added row as unchanged, so callers see no pending row states.
            dttFR.AcceptChanges()
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ' No exception leaves the method on this path; execution falls out of the
                ' function, which then returns False, the Boolean default.
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try
    End Function

#End Region
End Class
