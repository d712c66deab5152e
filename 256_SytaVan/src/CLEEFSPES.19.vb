' Maps a form bookmark code to the text that fills it when a PDF is generated, reading values from
' a header table and from a detail table of up to three rows. Bookmark C001- comes from the header
' table, C002- from the running number passed in, and C003- to C050- from the detail table in
' three blocks of sixteen. Each block reads the same columns, C003 to C018, from detail rows 0, 1
' and 2 in turn. Alongside the text, the method reports an alignment code through a ByRef
' argument, and failures go through the class's shared error handling.
Partial Public Class CLEEFSPES
    Inherits CLE__BASE
    ''' <summary>
    ''' Returns the text for one bookmark and sets nAllign as a second output. The header table must
    ''' have at least one row. Bookmarks that match no Case return an empty string with nAllign 0.
    ''' </summary>
    Public Overridable Function GeneraPdf_SostituisciTestoFN(ByVal strBookmark As String, ByVal nLen As Integer, ByRef nAllign As Integer, ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable, ByVal nProg As Integer) As String
        Dim strCnv As String = ""

        Try
            ' Reset first so that every bookmark not explicitly marked below reports alignment 0,
            ' including unrecognised ones and ones whose detail row is missing, rather than a
            ' value left from the caller's previous call.
            nAllign = 0

            Select Case strBookmark

                Case "C001-"
                    ' Only this bookmark reads the header table. Like the row-0 cases below, it
                    ' indexes row 0 without a count check, so an empty table raises an error that
                    ' the Catch block handles.
                    strCnv = NTSCStr(dttTesta.Rows(0).Item("spt_codfis"))

                Case "C002-"
                    ' The progressive number comes from the nProg argument, not from either table,
                    ' and it is marked with alignment 2 like the C017 and C018 column values.
                    strCnv = GeneraPdf_AddSpaceSep(nProg.ToString)
                    nAllign = 2

                Case "C003-"
                    strCnv = NTSCStr(dttQuadro.Rows(0).Item("C003"))

                Case "C004-"
                    strCnv = NTSCStr(dttQuadro.Rows(0).Item("C004"))

                Case "C005-"
                    ' Dates are formatted as eight digits, day then month then year. A value that
                    ' formats as 01011900 becomes an empty string before spacing, so that date
                    ' prints as a blank field, while any other date passes its eight digits to
                    ' GeneraPdf_AddSpaceSep.
                    strCnv = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(0).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))

                Case "C006-"
                    strCnv = NTSCStr(dttQuadro.Rows(0).Item("C006"))

                Case "C007-"
                    strCnv = NTSCStr(dttQuadro.Rows(0).Item("C007"))

                Case "C008-"
                    ' A column value whose text is exactly "0" is shown as blank. IIf evaluates
                    ' both branches, so the column is read even when it is blanked, and the Object
                    ' result is turned back into a string with ToString.
                    strCnv = IIf(NTSCStr(dttQuadro.Rows(0).Item("C008")) <> "0", NTSCStr(dttQuadro.Rows(0).Item("C008")), "").ToString

                Case "C009-"
                    strCnv = NTSCStr(dttQuadro.Rows(0).Item("C009"))

                Case "C010-"
                    strCnv = NTSCStr(dttQuadro.Rows(0).Item("C010"))

                Case "C011-"
                    strCnv = IIf(NTSCStr(dttQuadro.Rows(0).Item("C011")) <> "0", NTSCStr(dttQuadro.Rows(0).Item("C011")), "").ToString

                Case "C012-"
                    strCnv = NTSCStr(dttQuadro.Rows(0).Item("C012"))

                Case "C013-"
                    ' Columns C013 and C014 follow the same date rule as C005, so each row block
                    ' has three date fields.
                    strCnv = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(0).Item("C013")).ToString("ddMMyyyy").Replace("01011900", ""))

                Case "C014-"
                    strCnv = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(0).Item("C014")).ToString("ddMMyyyy").Replace("01011900", ""))

                Case "C015-"
                    strCnv = NTSCStr(dttQuadro.Rows(0).Item("C015"))

                Case "C016-"
                    strCnv = NTSCStr(dttQuadro.Rows(0).Item("C016"))

                Case "C017-"
                    ' Columns C017 and C018 are the only detail columns that set alignment 2, and
                    ' each of the three row blocks repeats this for its own copies of them.
                    strCnv = NTSCStr(dttQuadro.Rows(0).Item("C017"))
                    nAllign = 2

                Case "C018-"
                    strCnv = NTSCStr(dttQuadro.Rows(0).Item("C018"))
                    nAllign = 2

                Case "C019-"
                    ' Bookmarks C019- to C034- repeat the row-0 mapping on the second detail row,
                    ' shifted by 16: for example, C024- minus 16 gives column C008 of row 1. With
                    ' fewer than two rows the guard leaves the text empty and the alignment 0, so
                    ' a short detail table prints blanks instead of failing.
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = NTSCStr(dttQuadro.Rows(1).Item("C003"))
                    End If

                Case "C020-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = NTSCStr(dttQuadro.Rows(1).Item("C004"))
                    End If

                Case "C021-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(1).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If

                Case "C022-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = NTSCStr(dttQuadro.Rows(1).Item("C006"))
                    End If

                Case "C023-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = NTSCStr(dttQuadro.Rows(1).Item("C007"))
                    End If

                Case "C024-"
                    If dttQuadro.Rows.Count > 1 Then
                        ' Same zero-blanking as C008- on row 0, applied to the second row.
                        strCnv = IIf(NTSCStr(dttQuadro.Rows(1).Item("C008")) <> "0", NTSCStr(dttQuadro.Rows(1).Item("C008")), "").ToString
                    End If

                Case "C025-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = NTSCStr(dttQuadro.Rows(1).Item("C009"))
                    End If

                Case "C026-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = NTSCStr(dttQuadro.Rows(1).Item("C010"))
                    End If

                Case "C027-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = IIf(NTSCStr(dttQuadro.Rows(1).Item("C011")) <> "0", NTSCStr(dttQuadro.Rows(1).Item("C011")), "").ToString
                    End If

                Case "C028-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = NTSCStr(dttQuadro.Rows(1).Item("C012"))
                    End If

                Case "C029-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(1).Item("C013")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If

                Case "C030-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(1).Item("C014")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If

                Case "C031-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = NTSCStr(dttQuadro.Rows(1).Item("C015"))
                    End If

                Case "C032-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = NTSCStr(dttQuadro.Rows(1).Item("C016"))
                    End If

                Case "C033-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = NTSCStr(dttQuadro.Rows(1).Item("C017"))
                        ' Alignment is set inside the guard, so a missing second row reports 0
                        ' even for this column.
                        nAllign = 2
                    End If

                Case "C034-"
                    If dttQuadro.Rows.Count > 1 Then
                        strCnv = NTSCStr(dttQuadro.Rows(1).Item("C018"))
                        nAllign = 2
                    End If

                Case "C035-"
                    ' The third block, C035- to C050-, reads row 2 with an offset of 32: C040-
                    ' gives column C008 and C050- gives C018. No bookmark reads any row beyond
                    ' index 2.
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = NTSCStr(dttQuadro.Rows(2).Item("C003"))
                    End If

                Case "C036-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = NTSCStr(dttQuadro.Rows(2).Item("C004"))
                    End If

                Case "C037-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(2).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If

                Case "C038-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = NTSCStr(dttQuadro.Rows(2).Item("C006"))
                    End If

                Case "C039-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = NTSCStr(dttQuadro.Rows(2).Item("C007"))
                    End If

                Case "C040-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = IIf(NTSCStr(dttQuadro.Rows(2).Item("C008")) <> "0", NTSCStr(dttQuadro.Rows(2).Item("C008")), "").ToString
                    End If

                Case "C041-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = NTSCStr(dttQuadro.Rows(2).Item("C009"))
                    End If

                Case "C042-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = NTSCStr(dttQuadro.Rows(2).Item("C010"))
                    End If

                Case "C043-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = IIf(NTSCStr(dttQuadro.Rows(2).Item("C011")) <> "0", NTSCStr(dttQuadro.Rows(2).Item("C011")), "").ToString
                    End If

                Case "C044-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = NTSCStr(dttQuadro.Rows(2).Item("C012"))
                    End If

                Case "C045-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(2).Item("C013")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If

                Case "C046-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(2).Item("C014")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If

                Case "C047-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = NTSCStr(dttQuadro.Rows(2).Item("C015"))
                    End If

                Case "C048-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = NTSCStr(dttQuadro.Rows(2).Item("C016"))
                    End If

                Case "C049-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = NTSCStr(dttQuadro.Rows(2).Item("C017"))
                        nAllign = 2
                    End If

                Case "C050-"
                    If dttQuadro.Rows.Count > 2 Then
                        strCnv = NTSCStr(dttQuadro.Rows(2).Item("C018"))
                        nAllign = 2
                    End If

            End Select
        Catch ex As Exception
            ' GestErrorCallThrow chooses between rethrowing the error as an NTSException and
            ' raising it as a remote event. In the second case execution continues to the Return
            ' below.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
        ' After a handled error, the text is whatever was assigned before the failure. It is
        ' normally empty, because each Case assigns only after its whole expression has been
        ' evaluated.
        Return strCnv
    End Function

End Class
