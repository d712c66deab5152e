' Turns one bookmark code from a PDF form template into the text that fills it. Code C001 is taken
' from the first row of dttTesta, C002 from the caller's nProg, and every other code from
' dttQuadro. Codes C003–C068 run in six blocks of eleven, each block reading columns C003–C013
' from one row of dttQuadro (rows 0 to 5). The caller passes nAllign by reference and reads it
' back after each call to learn how the returned text should be placed. Failures go to the shared
' GestError handling instead of escaping raw.
Option Strict Off
Option Explicit On

Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLNN_LOGIC
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

#Region " Generazione File FPR"
    ''' <summary>
    ''' Returns the fill text for strBookmark and sets nAllign as a side output. nLen is not read
    ''' here. An unknown bookmark returns an empty string with nAllign left at 0. Each call looks up
    ''' a single bookmark, so a caller filling a whole page makes one call per bookmark with the
    ''' same two tables.
    ''' </summary>
    Public Overridable Function GeneraPdf_SostituisciTestoFE(ByVal strBookmark As String, ByVal nLen As Integer, ByRef nAllign As Integer, ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable, ByVal nProg As Integer) As String
        ' Start with an empty result so that a bookmark no Case matches still returns "". If an
        ' exception is handled through the remote-event branch, the failing expression never
        ' reaches its assignment, so that path also returns "".
        GeneraPdf_SostituisciTestoFE = ""
        Try
            ' Reset the alignment flag on every call, because it is ByRef and would otherwise keep
            ' the value from the previous bookmark. Only the cases below that assign 2 change it.
            nAllign = 0
            ' Bookmarks are compared as exact strings, trailing dash included. "C047" without the
            ' dash would match nothing and return "".
            Select Case strBookmark
                ' Header field. This needs at least one row in dttTesta; an empty table raises an
                ' exception here, which the Catch block handles.
                Case "C001-" : GeneraPdf_SostituisciTestoFE = NTSCStr(dttTesta.Rows(0)("spt_codfis"))

                ' The number comes from the caller, not from either table, and is returned with
                ' nAllign = 2. For example, nProg = 12 sends "12" through GeneraPdf_AddSpaceSep.
                Case "C002-" : GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(nProg.ToString()) : nAllign = 2

                ' First block (C003–C013) reads row 0 of dttQuadro without checking Rows.Count.
                ' Unlike the later blocks, it therefore needs at least one row; an empty table
                ' ends in the Catch block rather than returning "".
                Case "C003-" : GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(0).Item("C003")))
                Case "C004-" : GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(0).Item("C004")))
                ' Flag fields give "X" only when the integer value is exactly 1. Any other value,
                ' such as 0 or 2, gives "". IIf evaluates both branches, which is harmless here
                ' because they are constants.
                Case "C005-" : GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(0).Item("C005")) = 1, "X", "").ToString()
                Case "C006-" : GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(0).Item("C006")) = 1, "X", "").ToString()
                Case "C007-" : GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(0).Item("C007"))
                Case "C008-" : GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(0).Item("C008")) = 1, "X", "").ToString()
                ' Dates are formatted as eight digits, day, month then year, before
                ' GeneraPdf_AddSpaceSep. A value that formats as "01011900" is replaced by "", so
                ' a date left at that default prints as blank.
                Case "C009-" : GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(0).Item("C009")).ToString("ddMMyyyy").Replace("01011900", ""))
                Case "C010-" : GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(0).Item("C010")).ToString("ddMMyyyy").Replace("01011900", ""))
                Case "C011-" : GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(0).Item("C011"))
                ' Columns C012 and C013 are returned unformatted but with nAllign = 2, in every
                ' block, so the caller places them the same way as the progressive number.
                Case "C012-" : GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(0).Item("C012")) : nAllign = 2
                Case "C013-" : GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(0).Item("C013")) : nAllign = 2

                ' Second block. Bookmark C(3+11k) to C(13+11k) maps to row k, columns C003 to
                ' C013. Here k = 1, so C014 reads row 1 column C003 and C024 reads row 1 column
                ' C013.
                Case "C014-"
                    ' From row 1 onward each case first checks that the row exists. If it does
                    ' not, the bookmark returns "" and the form cell stays empty instead of
                    ' raising an error.
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(1).Item("C003")))
                    End If
                Case "C015-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(1).Item("C004")))
                    End If
                Case "C016-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(1).Item("C005")) = 1, "X", "").ToString()
                    End If
                Case "C017-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(1).Item("C006")) = 1, "X", "").ToString()
                    End If
                Case "C018-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(1).Item("C007"))
                    End If
                Case "C019-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(1).Item("C008")) = 1, "X", "").ToString()
                    End If
                Case "C020-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(1).Item("C009")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C021-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(1).Item("C010")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C022-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(1).Item("C011"))
                    End If
                Case "C023-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(1).Item("C012")) : nAllign = 2
                    End If
                Case "C024-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(1).Item("C013")) : nAllign = 2
                    End If

                ' Third block, row 2: C025 = 3 + 11 × 2 reads column C003, and C035 reads column
                ' C013. It is filled only when dttQuadro has three or more rows.
                Case "C025-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(2).Item("C003")))
                    End If
                Case "C026-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(2).Item("C004")))
                    End If
                Case "C027-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(2).Item("C005")) = 1, "X", "").ToString()
                    End If
                Case "C028-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(2).Item("C006")) = 1, "X", "").ToString()
                    End If
                Case "C029-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(2).Item("C007"))
                    End If
                Case "C030-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(2).Item("C008")) = 1, "X", "").ToString()
                    End If
                Case "C031-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(2).Item("C009")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C032-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(2).Item("C010")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C033-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(2).Item("C011"))
                    End If
                Case "C034-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(2).Item("C012")) : nAllign = 2
                    End If
                Case "C035-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(2).Item("C013")) : nAllign = 2
                    End If

                ' Fourth block, row 3: C036 to C046. The guard Rows.Count > 3 means four rows are
                ' needed before any of these bookmarks gets text.
                Case "C036-"
                    If dttQuadro.Rows.Count > 3 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(3).Item("C003")))
                    End If
                Case "C037-"
                    If dttQuadro.Rows.Count > 3 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(3).Item("C004")))
                    End If
                Case "C038-"
                    If dttQuadro.Rows.Count > 3 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(3).Item("C005")) = 1, "X", "").ToString()
                    End If
                Case "C039-"
                    If dttQuadro.Rows.Count > 3 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(3).Item("C006")) = 1, "X", "").ToString()
                    End If
                Case "C040-"
                    If dttQuadro.Rows.Count > 3 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(3).Item("C007"))
                    End If
                Case "C041-"
                    If dttQuadro.Rows.Count > 3 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(3).Item("C008")) = 1, "X", "").ToString()
                    End If
                Case "C042-"
                    If dttQuadro.Rows.Count > 3 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(3).Item("C009")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C043-"
                    If dttQuadro.Rows.Count > 3 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(3).Item("C010")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C044-"
                    If dttQuadro.Rows.Count > 3 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(3).Item("C011"))
                    End If
                Case "C045-"
                    If dttQuadro.Rows.Count > 3 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(3).Item("C012")) : nAllign = 2
                    End If
                Case "C046-"
                    If dttQuadro.Rows.Count > 3 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(3).Item("C013")) : nAllign = 2
                    End If

                ' Fifth block, row 4. Worked mapping: C047 gives (47 − 3) / 11 = 4, so row 4, and
                ' the offset 0 selects column C003. C052 has offset 5, so column C008, a flag
                ' field.
                Case "C047-"
                    If dttQuadro.Rows.Count > 4 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(4).Item("C003")))
                    End If
                Case "C048-"
                    If dttQuadro.Rows.Count > 4 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(4).Item("C004")))
                    End If
                Case "C049-"
                    If dttQuadro.Rows.Count > 4 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(4).Item("C005")) = 1, "X", "").ToString()
                    End If
                Case "C050-"
                    If dttQuadro.Rows.Count > 4 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(4).Item("C006")) = 1, "X", "").ToString()
                    End If
                Case "C051-"
                    If dttQuadro.Rows.Count > 4 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(4).Item("C007"))
                    End If
                Case "C052-"
                    If dttQuadro.Rows.Count > 4 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(4).Item("C008")) = 1, "X", "").ToString()
                    End If
                Case "C053-"
                    If dttQuadro.Rows.Count > 4 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(4).Item("C009")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C054-"
                    If dttQuadro.Rows.Count > 4 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(4).Item("C010")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C055-"
                    If dttQuadro.Rows.Count > 4 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(4).Item("C011"))
                    End If
                Case "C056-"
                    If dttQuadro.Rows.Count > 4 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(4).Item("C012")) : nAllign = 2
                    End If
                Case "C057-"
                    If dttQuadro.Rows.Count > 4 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(4).Item("C013")) : nAllign = 2
                    End If

                ' Last block, row 5: C058 to C068. The form has no bookmarks beyond these, so rows
                ' after index 5 of dttQuadro are never read by this method.
                Case "C058-"
                    If dttQuadro.Rows.Count > 5 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(5).Item("C003")))
                    End If
                Case "C059-"
                    If dttQuadro.Rows.Count > 5 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(5).Item("C004")))
                    End If
                Case "C060-"
                    If dttQuadro.Rows.Count > 5 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(5).Item("C005")) = 1, "X", "").ToString()
                    End If
                Case "C061-"
                    If dttQuadro.Rows.Count > 5 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(5).Item("C006")) = 1, "X", "").ToString()
                    End If
                Case "C062-"
                    If dttQuadro.Rows.Count > 5 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(5).Item("C007"))
                    End If
                Case "C063-"
                    If dttQuadro.Rows.Count > 5 Then
                        GeneraPdf_SostituisciTestoFE = IIf(NTSCInt(dttQuadro.Rows(5).Item("C008")) = 1, "X", "").ToString()
                    End If
                Case "C064-"
                    If dttQuadro.Rows.Count > 5 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(5).Item("C009")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C065-"
                    If dttQuadro.Rows.Count > 5 Then
                        GeneraPdf_SostituisciTestoFE = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(5).Item("C010")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C066-"
                    If dttQuadro.Rows.Count > 5 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(5).Item("C011"))
                    End If
                Case "C067-"
                    If dttQuadro.Rows.Count > 5 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(5).Item("C012")) : nAllign = 2
                    End If
                Case "C068-"
                    ' C068 is the highest code handled. Any larger code, even one following the
                    ' same pattern, falls through the Select and returns "".
                    If dttQuadro.Rows.Count > 5 Then
                        GeneraPdf_SostituisciTestoFE = NTSCStr(dttQuadro.Rows(5).Item("C013")) : nAllign = 2
                    End If

            End Select
        Catch ex As Exception
            ' The shared setting decides whether the error is rethrown to the caller as an
            ' NTSException built by GestError. In that case nothing is returned.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ' Otherwise the error is reported through a remote event, and the function returns
                ' normally with the empty result. A caller cannot tell this from a bookmark that
                ' simply has no data.
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
#End Region

End Class
