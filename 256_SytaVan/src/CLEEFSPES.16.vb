' Maps a bookmark code to the text placed at that spot of a generated PDF, reading one header
' table and a detail table of up to ten rows. The caller asks for one bookmark per call and gets
' back the string, plus an alignment code through nAllign. Bookmarks C003 to C052 walk the detail
' rows five at a time. Dates are written as ddMMyyyy, and several values go through
' GeneraPdf_AddSpaceSep before they are returned. Errors are either rethrown or raised as a remote
' event, depending on GestErrorCallThrow.
Imports System.Math
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

#Region "Utilities specifiche per comunicazione con AgenziaEntrate"
    ''' <summary>
    ''' Returns the text for strBookmark and sets nAllign as a second output; the two tables are
    ''' only read, never changed. C001 comes from the header and C002 from nProg. From C003 on, the
    ''' detail row is (n - 3) \ 5 and the column is C003 plus (n - 3) Mod 5. So C024 gives 21, which
    ''' is row 4, column C004, and C052 gives 49, which is row 9, column C007. Any bookmark not
    ''' listed returns an empty string with nAllign 0.
    ''' </summary>
    Public Overridable Function GeneraPdf_SostituisciTestoNR(ByVal strBookmark As String, ByVal nLen As Integer, ByRef nAllign As Integer, _
                                                             ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable, ByVal nProg As Integer) As String

        ' Shared scratch value for the date cases; each date case assigns it before reading it.
        Dim dDate As Date

        ' Stays empty when the bookmark is not listed or its detail row does not exist, so such
        ' fields come out blank.
        Dim oRet As String = ""

        Try

            ' Reset on every call, so a caller that reuses one variable across bookmarks does not
            ' carry a 2 into a field whose case leaves nAllign untouched.
            nAllign = 0
            ' The match is on the whole code including the trailing dash, so "C024" without the
            ' dash falls through and returns an empty string.
            Select Case strBookmark
                ' Taken from the first row of dttTesta; an empty header table makes the row
                ' indexer throw, which ends in the Catch block below.
                Case "C001-"
                    oRet = NTSCStr(dttTesta.Rows(0)("spt_codfis"))
                Case "C002-"
                    ' The progressive number is turned into text before spacing, and this is the
                    ' only header bookmark that sets nAllign to 2.
                    oRet = GeneraPdf_AddSpaceSep(nProg.ToString)
                    nAllign = 2
                Case "C003-"
                    ' Row 0 bookmarks (C003 to C007) read Rows(0) with no count check, so an empty
                    ' detail table raises here and goes to the Catch block rather than returning
                    ' blank.
                    oRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(0)("C003")))
                Case "C004-"
                    dDate = NTSCDate(dttQuadro.Rows(0)("C004"))
                    ' Dates become eight digits, e.g. 5 March 2021 gives 05032021; a value that
                    ' formats as 01011900 is replaced by an empty string, so that date leaves the
                    ' field blank.
                    oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                Case "C005-"
                    dDate = NTSCDate(dttQuadro.Rows(0)("C005"))
                    oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                Case "C006-"
                    ' The C006 and C007 columns are copied as plain text without
                    ' GeneraPdf_AddSpaceSep and set nAllign to 2, and the same holds for those
                    ' columns in every later row.
                    oRet = NTSCStr(dttQuadro.Rows(0)("C006"))
                    nAllign = 2
                Case "C007-"
                    oRet = NTSCStr(dttQuadro.Rows(0)("C007"))
                    nAllign = 2
                Case "C008-"
                    ' From here each group of five bookmarks requires Rows.Count to be greater
                    ' than its row index. A table with 3 rows therefore fills C003 to C017 and
                    ' leaves C018 onward empty with nAllign still 0.
                    If dttQuadro.Rows.Count > 1 Then
                        oRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(1)("C003")))
                    End If
                Case "C009-"
                    If dttQuadro.Rows.Count > 1 Then
                        ' Same date rule as row 0, applied to the second row: format, blank the
                        ' 01011900 case, then space it out.
                        dDate = NTSCDate(dttQuadro.Rows(1)("C004"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C010-"
                    If dttQuadro.Rows.Count > 1 Then
                        dDate = NTSCDate(dttQuadro.Rows(1)("C005"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C011-"
                    If dttQuadro.Rows.Count > 1 Then
                        oRet = NTSCStr(dttQuadro.Rows(1)("C006"))
                        nAllign = 2
                    End If
                Case "C012-"
                    If dttQuadro.Rows.Count > 1 Then
                        oRet = NTSCStr(dttQuadro.Rows(1)("C007"))
                        nAllign = 2
                    End If
                Case "C013-"
                    ' Row 2 covers C013 to C017: (13 - 3) \ 5 = 2 and (17 - 3) \ 5 = 2, with
                    ' remainders 0 to 4 giving columns C003 to C007.
                    If dttQuadro.Rows.Count > 2 Then
                        oRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(2)("C003")))
                    End If
                Case "C014-"
                    If dttQuadro.Rows.Count > 2 Then
                        dDate = NTSCDate(dttQuadro.Rows(2)("C004"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C015-"
                    If dttQuadro.Rows.Count > 2 Then
                        dDate = NTSCDate(dttQuadro.Rows(2)("C005"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C016-"
                    If dttQuadro.Rows.Count > 2 Then
                        oRet = NTSCStr(dttQuadro.Rows(2)("C006"))
                        nAllign = 2
                    End If
                Case "C017-"
                    If dttQuadro.Rows.Count > 2 Then
                        oRet = NTSCStr(dttQuadro.Rows(2)("C007"))
                        nAllign = 2
                    End If
                Case "C018-"
                    If dttQuadro.Rows.Count > 3 Then
                        oRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(3)("C003")))
                    End If
                Case "C019-"
                    If dttQuadro.Rows.Count > 3 Then
                        dDate = NTSCDate(dttQuadro.Rows(3)("C004"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C020-"
                    If dttQuadro.Rows.Count > 3 Then
                        dDate = NTSCDate(dttQuadro.Rows(3)("C005"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C021-"
                    If dttQuadro.Rows.Count > 3 Then
                        oRet = NTSCStr(dttQuadro.Rows(3)("C006"))
                        nAllign = 2
                    End If
                Case "C022-"
                    If dttQuadro.Rows.Count > 3 Then
                        oRet = NTSCStr(dttQuadro.Rows(3)("C007"))
                        nAllign = 2
                    End If
                Case "C023-"
                    If dttQuadro.Rows.Count > 4 Then
                        oRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(4)("C003")))
                    End If
                Case "C024-"
                    If dttQuadro.Rows.Count > 4 Then
                        dDate = NTSCDate(dttQuadro.Rows(4)("C004"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C025-"
                    If dttQuadro.Rows.Count > 4 Then
                        dDate = NTSCDate(dttQuadro.Rows(4)("C005"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C026-"
                    If dttQuadro.Rows.Count > 4 Then
                        oRet = NTSCStr(dttQuadro.Rows(4)("C006"))
                        nAllign = 2
                    End If
                Case "C027-"
                    If dttQuadro.Rows.Count > 4 Then
                        oRet = NTSCStr(dttQuadro.Rows(4)("C007"))
                        nAllign = 2
                    End If
                Case "C028-"
                    ' Row 5 covers C028 to C032; the guard Rows.Count > 5 means at least six
                    ' detail rows are needed before any of these five fields is filled.
                    If dttQuadro.Rows.Count > 5 Then
                        oRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(5)("C003")))
                    End If
                Case "C029-"
                    If dttQuadro.Rows.Count > 5 Then
                        dDate = NTSCDate(dttQuadro.Rows(5)("C004"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C030-"
                    If dttQuadro.Rows.Count > 5 Then
                        dDate = NTSCDate(dttQuadro.Rows(5)("C005"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C031-"
                    If dttQuadro.Rows.Count > 5 Then
                        oRet = NTSCStr(dttQuadro.Rows(5)("C006"))
                        nAllign = 2
                    End If
                Case "C032-"
                    If dttQuadro.Rows.Count > 5 Then
                        oRet = NTSCStr(dttQuadro.Rows(5)("C007"))
                        nAllign = 2
                    End If
                Case "C033-"
                    If dttQuadro.Rows.Count > 6 Then
                        oRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(6)("C003")))
                    End If
                Case "C034-"
                    If dttQuadro.Rows.Count > 6 Then
                        dDate = NTSCDate(dttQuadro.Rows(6)("C004"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C035-"
                    If dttQuadro.Rows.Count > 6 Then
                        dDate = NTSCDate(dttQuadro.Rows(6)("C005"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C036-"
                    If dttQuadro.Rows.Count > 6 Then
                        oRet = NTSCStr(dttQuadro.Rows(6)("C006"))
                        nAllign = 2
                    End If
                Case "C037-"
                    If dttQuadro.Rows.Count > 6 Then
                        oRet = NTSCStr(dttQuadro.Rows(6)("C007"))
                        nAllign = 2
                    End If
                Case "C038-"
                    If dttQuadro.Rows.Count > 7 Then
                        oRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(7)("C003")))
                    End If
                Case "C039-"
                    If dttQuadro.Rows.Count > 7 Then
                        dDate = NTSCDate(dttQuadro.Rows(7)("C004"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C040-"
                    If dttQuadro.Rows.Count > 7 Then
                        dDate = NTSCDate(dttQuadro.Rows(7)("C005"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C041-"
                    If dttQuadro.Rows.Count > 7 Then
                        oRet = NTSCStr(dttQuadro.Rows(7)("C006"))
                        nAllign = 2
                    End If
                Case "C042-"
                    If dttQuadro.Rows.Count > 7 Then
                        oRet = NTSCStr(dttQuadro.Rows(7)("C007"))
                        nAllign = 2
                    End If
                Case "C043-"
                    ' Row 8 covers C043 to C047, again one bookmark per column C003 to C007.
                    If dttQuadro.Rows.Count > 8 Then
                        oRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(8)("C003")))
                    End If
                Case "C044-"
                    If dttQuadro.Rows.Count > 8 Then
                        dDate = NTSCDate(dttQuadro.Rows(8)("C004"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C045-"
                    If dttQuadro.Rows.Count > 8 Then
                        dDate = NTSCDate(dttQuadro.Rows(8)("C005"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C046-"
                    If dttQuadro.Rows.Count > 8 Then
                        oRet = NTSCStr(dttQuadro.Rows(8)("C006"))
                        nAllign = 2
                    End If
                Case "C047-"
                    If dttQuadro.Rows.Count > 8 Then
                        oRet = NTSCStr(dttQuadro.Rows(8)("C007"))
                        nAllign = 2
                    End If
                Case "C048-"
                    ' Row 9 is the last row this method reads, so an eleventh or later detail row
                    ' is never placed by any bookmark here.
                    If dttQuadro.Rows.Count > 9 Then
                        oRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(9)("C003")))
                    End If
                Case "C049-"
                    If dttQuadro.Rows.Count > 9 Then
                        dDate = NTSCDate(dttQuadro.Rows(9)("C004"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C050-"
                    If dttQuadro.Rows.Count > 9 Then
                        dDate = NTSCDate(dttQuadro.Rows(9)("C005"))
                        oRet = GeneraPdf_AddSpaceSep(dDate.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C051-"
                    If dttQuadro.Rows.Count > 9 Then
                        oRet = NTSCStr(dttQuadro.Rows(9)("C006"))
                        nAllign = 2
                    End If
                Case "C052-"
                    If dttQuadro.Rows.Count > 9 Then
                        oRet = NTSCStr(dttQuadro.Rows(9)("C007"))
                        nAllign = 2
                    End If
            End Select


        Catch ex As Exception
            ' When GestErrorCallThrow is true, the error leaves as an NTSException built from
            ' GestError's result, and the caller receives no return value.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ' Otherwise the error goes out through ThrowRemoteEvent and execution reaches the
                ' Return. At that point oRet is still empty and nAllign still 0, because in every
                ' case the exception can only arise while the value is being computed, before
                ' either is assigned.
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        ' Single exit point for both the normal path and the reported-error path.
        Return oRet

    End Function

#End Region

End Class
