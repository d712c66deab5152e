' Builds the text for each PDF bookmark of one form page, keyed by codes from "C001-" to "C072-".
' The text comes from three sources: the first row of dttTesta, the number passed in nProg, and up
' to ten rows of dttQuadro. Each dttQuadro row fills seven consecutive bookmarks from its columns
' C003 to C009. Some fields are run through GeneraPdf_AddSpaceSep and some dates are formatted
' first. The alignment code is handed back to the caller through the ByRef nAllign. Any exception
' is routed to the shared error handling, and the call then either throws or returns the text
' built so far.
Imports System.Data.OleDb

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Imports SytaVan.CLN__STD


Partial Public Class CLEEFSPES
    Inherits CLE__BASE

#Region "EEFSPES"

    ''' <summary>
    ''' Called once per bookmark, so filling a page means calling it for each code with the same
    ''' tables and nProg. The result is chosen purely by the bookmark string. nLen is not read here.
    ''' dttTesta and dttQuadro are passed ByRef but are only read, never reassigned.
    ''' </summary>
    Public Overridable Function GeneraPdf_SostituisciTestoNE(ByVal strBookmark As String, ByVal nLen As Integer, ByRef nAllign As Integer, ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable, ByVal nProg As Integer) As String
        ' Starting empty means an unknown bookmark, a missing dttQuadro row or a failed conversion
        ' all return "" rather than Nothing.
        Dim strTesto As String = ""
        Try

            ' nAllign is ByRef, so it is reset here so that a value left from the caller's
            ' previous bookmark never carries over. Only the cases that set 2 change it.
            nAllign = 0
            ' Matching is exact and there is no Case Else. "C001" without the trailing dash, or a
            ' code above "C072-", falls through and returns "" with nAllign 0.
            Select Case strBookmark
                Case "C001-"
                    ' Row 0 is read without a count check. If dttTesta is empty, the index error
                    ' goes to the Catch block and the method returns "".
                    strTesto = NTSCStr(dttTesta.Rows(0).Item("spt_codfis"))
                Case "C002-"
                    ' The progressive number is formatted with the default integer format, so 3
                    ' gives "3" before spacing. It is the only header field that sets nAllign to
                    ' 2.
                    strTesto = GeneraPdf_AddSpaceSep(nProg.ToString)
                    nAllign = 2
                Case "C003-"
                    ' The first dttQuadro group (C003- to C009-) reads row 0 without a guard,
                    ' unlike later groups, so an empty dttQuadro also ends in the Catch block.
                    strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(0).Item("C003")))
                Case "C004-"
                    strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(0).Item("C004")))
                Case "C005-"
                    ' The date is written as day, month and four-digit year, so 5 March 2021
                    ' becomes "05032021". A value that formats as "01011900" is replaced by ""
                    ' before spacing, which leaves the bookmark blank instead of printing that
                    ' date.
                    strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(0).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                Case "C006-"
                    strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(0).Item("C006")).ToString("ddMMyyyy").Replace("01011900", ""))
                Case "C007-"
                    ' Column C007 is taken as plain text. It is neither spaced nor given an
                    ' alignment, so nAllign stays 0.
                    strTesto = NTSCStr(dttQuadro.Rows(0).Item("C007"))
                Case "C008-"
                    strTesto = NTSCStr(dttQuadro.Rows(0).Item("C008"))
                    ' Columns C008 and C009 are also unspaced but return nAllign 2. Every later
                    ' group repeats this pattern for its last two bookmarks.
                    nAllign = 2
                Case "C009-"
                    strTesto = NTSCStr(dttQuadro.Rows(0).Item("C009"))
                    nAllign = 2
                Case "C010-"
                    ' From here, row n of dttQuadro feeds codes C(3+7n) to C(9+7n), each guarded
                    ' by Rows.Count > n. With two rows, for example, codes "C017-" and above
                    ' return "". Worked example: "C012-" gives (12-3)/7 = 1 remainder 2, the third
                    ' field of the group, which is the C005 date of row 1.
                    If dttQuadro.Rows.Count > 1 Then
                        ' The group order is the same for every row. Fields one and two are spaced
                        ' C003 and C004, three and four are dates from C005 and C006, then come
                        ' C007, C008 and C009.
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(1).Item("C003")))
                    End If
                Case "C011-"
                    If dttQuadro.Rows.Count > 1 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(1).Item("C004")))
                    End If
                Case "C012-"
                    If dttQuadro.Rows.Count > 1 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(1).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C013-"
                    If dttQuadro.Rows.Count > 1 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(1).Item("C006")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C014-"
                    If dttQuadro.Rows.Count > 1 Then
                        strTesto = NTSCStr(dttQuadro.Rows(1).Item("C007"))
                    End If
                Case "C015-"
                    If dttQuadro.Rows.Count > 1 Then
                        strTesto = NTSCStr(dttQuadro.Rows(1).Item("C008"))
                        nAllign = 2
                    End If
                Case "C016-"
                    If dttQuadro.Rows.Count > 1 Then
                        strTesto = NTSCStr(dttQuadro.Rows(1).Item("C009"))
                        nAllign = 2
                    End If
                Case "C017-"
                    ' Row 2 needs at least three rows in dttQuadro. The condition uses the same
                    ' index as the row it reads, so it cannot go out of range.
                    If dttQuadro.Rows.Count > 2 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(2).Item("C003")))
                    End If
                Case "C018-"
                    If dttQuadro.Rows.Count > 2 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(2).Item("C004")))
                    End If
                Case "C019-"
                    If dttQuadro.Rows.Count > 2 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(2).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C020-"
                    If dttQuadro.Rows.Count > 2 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(2).Item("C006")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C021-"
                    If dttQuadro.Rows.Count > 2 Then
                        strTesto = NTSCStr(dttQuadro.Rows(2).Item("C007"))
                    End If
                Case "C022-"
                    If dttQuadro.Rows.Count > 2 Then
                        strTesto = NTSCStr(dttQuadro.Rows(2).Item("C008"))
                        nAllign = 2
                    End If
                Case "C023-"
                    If dttQuadro.Rows.Count > 2 Then
                        strTesto = NTSCStr(dttQuadro.Rows(2).Item("C009"))
                        nAllign = 2
                    End If
                Case "C024-"
                    ' Worked example: "C026-" gives (26-3)/7 = 3 remainder 2, the C005 date of row
                    ' 3. It needs at least four rows, and a value formatted as "01011900" still
                    ' comes back blank.
                    If dttQuadro.Rows.Count > 3 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(3).Item("C003")))
                    End If
                Case "C025-"
                    If dttQuadro.Rows.Count > 3 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(3).Item("C004")))
                    End If
                Case "C026-"
                    If dttQuadro.Rows.Count > 3 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(3).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C027-"
                    If dttQuadro.Rows.Count > 3 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(3).Item("C006")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C028-"
                    If dttQuadro.Rows.Count > 3 Then
                        strTesto = NTSCStr(dttQuadro.Rows(3).Item("C007"))
                    End If
                Case "C029-"
                    If dttQuadro.Rows.Count > 3 Then
                        strTesto = NTSCStr(dttQuadro.Rows(3).Item("C008"))
                        nAllign = 2
                    End If
                Case "C030-"
                    If dttQuadro.Rows.Count > 3 Then
                        strTesto = NTSCStr(dttQuadro.Rows(3).Item("C009"))
                        nAllign = 2
                    End If
                Case "C031-"
                    If dttQuadro.Rows.Count > 4 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(4).Item("C003")))
                    End If
                Case "C032-"
                    If dttQuadro.Rows.Count > 4 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(4).Item("C004")))
                    End If
                Case "C033-"
                    If dttQuadro.Rows.Count > 4 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(4).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C034-"
                    If dttQuadro.Rows.Count > 4 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(4).Item("C006")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C035-"
                    If dttQuadro.Rows.Count > 4 Then
                        strTesto = NTSCStr(dttQuadro.Rows(4).Item("C007"))
                    End If
                Case "C036-"
                    If dttQuadro.Rows.Count > 4 Then
                        strTesto = NTSCStr(dttQuadro.Rows(4).Item("C008"))
                        nAllign = 2
                    End If
                Case "C037-"
                    If dttQuadro.Rows.Count > 4 Then
                        strTesto = NTSCStr(dttQuadro.Rows(4).Item("C009"))
                        nAllign = 2
                    End If
                Case "C038-"
                    ' Row 5 covers codes C038- to C044-. The guard again matches the row index, so
                    ' a table of exactly five rows leaves all seven bookmarks empty.
                    If dttQuadro.Rows.Count > 5 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(5).Item("C003")))
                    End If
                Case "C039-"
                    If dttQuadro.Rows.Count > 5 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(5).Item("C004")))
                    End If
                Case "C040-"
                    If dttQuadro.Rows.Count > 5 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(5).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C041-"
                    If dttQuadro.Rows.Count > 5 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(5).Item("C006")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C042-"
                    If dttQuadro.Rows.Count > 5 Then
                        strTesto = NTSCStr(dttQuadro.Rows(5).Item("C007"))
                    End If
                Case "C043-"
                    If dttQuadro.Rows.Count > 5 Then
                        strTesto = NTSCStr(dttQuadro.Rows(5).Item("C008"))
                        nAllign = 2
                    End If
                Case "C044-"
                    If dttQuadro.Rows.Count > 5 Then
                        strTesto = NTSCStr(dttQuadro.Rows(5).Item("C009"))
                        nAllign = 2
                    End If
                Case "C045-"
                    If dttQuadro.Rows.Count > 6 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(6).Item("C003")))
                    End If
                Case "C046-"
                    If dttQuadro.Rows.Count > 6 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(6).Item("C004")))
                    End If
                Case "C047-"
                    If dttQuadro.Rows.Count > 6 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(6).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C048-"
                    If dttQuadro.Rows.Count > 6 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(6).Item("C006")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C049-"
                    If dttQuadro.Rows.Count > 6 Then
                        strTesto = NTSCStr(dttQuadro.Rows(6).Item("C007"))
                    End If
                Case "C050-"
                    If dttQuadro.Rows.Count > 6 Then
                        strTesto = NTSCStr(dttQuadro.Rows(6).Item("C008"))
                        nAllign = 2
                    End If
                Case "C051-"
                    If dttQuadro.Rows.Count > 6 Then
                        strTesto = NTSCStr(dttQuadro.Rows(6).Item("C009"))
                        nAllign = 2
                    End If
                Case "C052-"
                    ' Row 7 covers codes C052- to C058-, built with the same spacing, date and
                    ' alignment rules as row 0.
                    If dttQuadro.Rows.Count > 7 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(7).Item("C003")))
                    End If
                Case "C053-"
                    If dttQuadro.Rows.Count > 7 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(7).Item("C004")))
                    End If
                Case "C054-"
                    If dttQuadro.Rows.Count > 7 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(7).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C055-"
                    If dttQuadro.Rows.Count > 7 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(7).Item("C006")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C056-"
                    If dttQuadro.Rows.Count > 7 Then
                        strTesto = NTSCStr(dttQuadro.Rows(7).Item("C007"))
                    End If
                Case "C057-"
                    If dttQuadro.Rows.Count > 7 Then
                        strTesto = NTSCStr(dttQuadro.Rows(7).Item("C008"))
                        nAllign = 2
                    End If
                Case "C058-"
                    If dttQuadro.Rows.Count > 7 Then
                        strTesto = NTSCStr(dttQuadro.Rows(7).Item("C009"))
                        nAllign = 2
                    End If
                Case "C059-"
                    If dttQuadro.Rows.Count > 8 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(8).Item("C003")))
                    End If
                Case "C060-"
                    If dttQuadro.Rows.Count > 8 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(8).Item("C004")))
                    End If
                Case "C061-"
                    If dttQuadro.Rows.Count > 8 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(8).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C062-"
                    If dttQuadro.Rows.Count > 8 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(8).Item("C006")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C063-"
                    If dttQuadro.Rows.Count > 8 Then
                        strTesto = NTSCStr(dttQuadro.Rows(8).Item("C007"))
                    End If
                Case "C064-"
                    If dttQuadro.Rows.Count > 8 Then
                        strTesto = NTSCStr(dttQuadro.Rows(8).Item("C008"))
                        nAllign = 2
                    End If
                Case "C065-"
                    If dttQuadro.Rows.Count > 8 Then
                        strTesto = NTSCStr(dttQuadro.Rows(8).Item("C009"))
                        nAllign = 2
                    End If
                Case "C066-"
                    ' The last group reads row 9 for codes C066- to C072-. Rows with index 10 or
                    ' more are never read by this method, so one call can show at most ten
                    ' dttQuadro rows.
                    If dttQuadro.Rows.Count > 9 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(9).Item("C003")))
                    End If
                Case "C067-"
                    If dttQuadro.Rows.Count > 9 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(9).Item("C004")))
                    End If
                Case "C068-"
                    If dttQuadro.Rows.Count > 9 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(9).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C069-"
                    If dttQuadro.Rows.Count > 9 Then
                        strTesto = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(9).Item("C006")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C070-"
                    If dttQuadro.Rows.Count > 9 Then
                        strTesto = NTSCStr(dttQuadro.Rows(9).Item("C007"))
                    End If
                Case "C071-"
                    If dttQuadro.Rows.Count > 9 Then
                        strTesto = NTSCStr(dttQuadro.Rows(9).Item("C008"))
                        nAllign = 2
                    End If
                Case "C072-"
                    If dttQuadro.Rows.Count > 9 Then
                        strTesto = NTSCStr(dttQuadro.Rows(9).Item("C009"))
                        ' In each case strTesto is assigned before nAllign is set. If reading the
                        ' column throws, nAllign remains 0 along with the empty text.
                        nAllign = 2
                    End If
            End Select
        Catch Err As Exception

            ' If the shared error setting asks for it, the formatted error is raised as an
            ' NTSException and no value is returned to the caller.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            ' Otherwise the same formatted error is raised as a remote event and execution
            ' continues to the Return. Callers therefore cannot tell a failure from an empty field
            ' by the result alone.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try

        ' Each branch assigns strTesto in a single statement as its final step. After an exception
        ' the returned text is therefore the initial "", never a half-built value.
        Return strTesto
    End Function

#End Region

End Class
