' Builds a table of FE entries from the text files listed in dttFiles. Only lines starting with
' "D" are parsed, each as 75 fixed-width 24-character fields beginning at offset 89. A field
' tagged "FE00" carries a three-character code: codes 001–003 open a new output row, and codes
' 004–011 fill columns of the most recently opened row. Rows from all files go into the one table
' in reading order, and errors pass to the shared error handling.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD

Partial Public Class CLEEFSPES

    Inherits CLE__BASE

    ''' <summary>
    ''' Returns True on success; after a handled exception that is not rethrown, the result keeps
    ''' its default False.
    ''' </summary>
    Public Overridable Function GeneraPdf_GetFileFE(ByRef dttFiles As DataTable, ByRef dttFE As DataTable) As Boolean


        ' Index of the last added row; -1 means none yet, so a code 004–011 met before any 001–003
        ' indexes row -1 and the exception is caught below.
        Dim lFe As Integer = -1
        Dim lCf As Integer
        Dim StringaRiga As String = ""
        Dim lPosiz As Integer = 0
        Dim stringaPosiz As String = ""
        Dim stringaValore As String


        Dim drFile As DataRow
        Try

            ' Rows and columns are both cleared, so the schema is rebuilt on every call. The
            ' default values passed to Rows.Add below follow this column order and these types.
            dttFE.Clear()
            dttFE.Columns.Clear()
            dttFE.Columns.Add("C003", GetType(String))
            dttFE.Columns.Add("C004", GetType(String))
            dttFE.Columns.Add("C005", GetType(Integer))
            dttFE.Columns.Add("C006", GetType(Integer))
            dttFE.Columns.Add("C007", GetType(String))
            dttFE.Columns.Add("C008", GetType(Integer))
            dttFE.Columns.Add("C009", GetType(String))
            dttFE.Columns.Add("C010", GetType(String))
            dttFE.Columns.Add("C011", GetType(String))
            dttFE.Columns.Add("C012", GetType(Decimal))
            dttFE.Columns.Add("C013", GetType(Decimal))

            For Each drFile In dttFiles.Rows

                ' NomeFile must hold a readable path. lFe is not reset per file, so indexing
                ' continues across files.
                Dim srFile As New StreamReader(drFile("NomeFile").ToString)
                Try
                Do While Not srFile.EndOfStream

                    StringaRiga = srFile.ReadLine
                    If Not StringaRiga.StartsWith("D") Then Continue Do

                    ' Field offset is 89 + 24 * lCf: lCf 0 starts at 89, and lCf 74 starts at 1865
                    ' and ends at 1889, so a shorter "D" line makes Substring throw.
                    For lCf = 0 To 74

                        stringaPosiz = StringaRiga.Substring(89 + 24 * lCf, 24)

                        If stringaPosiz.StartsWith("FE00") Then

                            ' Characters 5–7 hold the code and the value starts at character 8.
                            stringaValore = stringaPosiz.Substring(5, 3).ToUpper

                            If stringaValore = "001" Then ' COD I.V.E. : solo M.D.O.
                                ' Adds a row of defaults first and then sets the one coded column
                                ' on it.
                                dttFE.Rows.Add("", "", 0, 0, "", 0, "", "", "", 0.0, 0.0)
                                lFe = lFe + 1
                                dttFE.Rows(lFe)("C003") = stringaPosiz.Substring(8).Trim

                            ElseIf stringaValore = "002" Then ' COD I.V.E. : solo materiali
                                dttFE.Rows.Add("", "", 0, 0, "", 0, "", "", "", 0.0, 0.0)
                                lFe = lFe + 1
                                dttFE.Rows(lFe)("C004") = stringaPosiz.Substring(8).Trim

                            ElseIf stringaValore = "003" Then  ' Indicazioni aggiuntive LSU + FIA
                                dttFE.Rows.Add("", "", 0, 0, "", 0, "", "", "", 0.0, 0.0)
                                lFe = lFe + 1
                                dttFE.Rows(lFe)("C005") = stringaPosiz.Substring(8).Trim

                            ElseIf stringaValore = "004" Then  ' Flag Calcolo rischio
                                dttFE.Rows(lFe)("C006") = NTSCInt(stringaPosiz.Substring(8).Trim)

                            ElseIf stringaValore = "005" Then  ' cod. Rischio campo FIA
                                dttFE.Rows(lFe)("C007") = stringaPosiz.Substring(8).Trim

                            ElseIf stringaValore = "006" Then  ' Convenzionale
                                dttFE.Rows(lFe)("C008") = NTSCInt(stringaPosiz.Substring(8).Trim)

                            ElseIf stringaValore = "007" Then  ' Data Esecuzione (gg/mm/aaaa)
                                ' Characters 16–23 are split 2/2/4 and joined with slashes.
                                dttFE.Rows(lFe)("C009") = stringaPosiz.Substring(16, 2) & "/" & stringaPosiz.Substring(18, 2) & "/" & stringaPosiz.Substring(20, 4)

                            ElseIf stringaValore = "008" Then  ' Data Emissione bolletta
                                dttFE.Rows(lFe)("C010") = stringaPosiz.Substring(16, 2) & "/" & stringaPosiz.Substring(18, 2) & "/" & stringaPosiz.Substring(20, 4)

                            ElseIf stringaValore = "009" Then  ' Rif. Bolletta
                                dttFE.Rows(lFe)("C011") = stringaPosiz.Substring(8).Trim

                            ElseIf stringaValore = "010" Then  ' Tempo Totale di esecuzione effettivo:
                                dttFE.Rows(lFe)("C012") = NTSCDec(stringaPosiz.Substring(8).Trim)

                            ElseIf stringaValore = "011" Then  ' Minuti dell'ultima unità di tempo (15') che è rimasta parzialmente inutilizzata (Dal 2014)
                                dttFE.Rows(lFe)("C013") = NTSCDec(stringaPosiz.Substring(8).Trim)

                            End If

                        End If
                    Next
                Loop
                Finally
                ' Runs even when parsing throws, so the file is closed before the exception
                ' reaches the outer handler.
                srFile.Close()
                srFile.Dispose()
                srFile = Nothing
                End Try
            Next

            ' Marks all rows as unchanged, so callers see no pending additions.
            dttFE.AcceptChanges()
            GeneraPdf_GetFileFE = True

        Catch ex As Exception

            ' Rethrows only when GestErrorCallThrow allows it; otherwise the error is raised as a
            ' remote event and the function returns False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))


        End Try


    End Function


End Class
