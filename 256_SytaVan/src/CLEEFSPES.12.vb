' Turns one PDF bookmark code into the text to write at that spot in a generated form. Header data
' comes from dttTesta and up to six repeated detail rows come from dttQuadro. Each call handles a
' single bookmark, so the caller calls it once per bookmark and uses the returned string together
' with the alignment value written back through nAllign. Bookmarks C003 to C056 form six identical
' blocks of nine fields, one block per row of dttQuadro, and each block reads columns C003 through
' C011 of its row. Errors raised during the lookup go through CLN__STD.GestError and are then
' either rethrown or raised as a remote event.
Imports SytaVan.CLN__STD

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

    ''' <summary>
    ''' Returns an empty string for any bookmark not listed and for detail bookmarks whose row is
    ''' absent from dttQuadro. For bookmark n from 3 to 56 the number fixes both the row, (n - 3) \
    ''' 9, and the column, C(3 + (n - 3) Mod 9). For example, C050 gives 47 \ 9 = 5 and 47 Mod 9 =
    ''' 2, so it reads row 5, column C005.
    ''' </summary>
    Public Overridable Function GeneraPdf_SostituisciTestoFR(ByVal strBookmark As String, ByVal nLen As Integer, ByRef nAllign As Integer, ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable, ByVal nProg As Integer) As String

        ' Starts empty, so unmatched bookmarks, missing rows and an exception reported without
        ' rethrow all return an empty string.
        Dim strRitorno As String = ""
        Try
            ' Scratch value shared by the date cases; each date case overwrites it before
            ' formatting, so nothing carries over from one case to another within a call.
            Dim dtTmp As New Date
            'Allineamento tipico stringhe
            nAllign = 0
            ' The match is on the full code including the trailing dash, so a code without the
            ' dash falls through to the empty result with alignment 0.
            Select Case strBookmark

                ' The only bookmark taken from the header table; it reads the first row of
                ' dttTesta, so that table must have at least one row.
                Case "C001-"
                    strRitorno = NTSCStr(dttTesta.Rows(0).Item("spt_codfis"))
                Case "C002-"
                    ' The progressive number comes from the caller rather than from the tables; it
                    ' is spaced through GeneraPdf_AddSpaceSep and flagged with alignment 2, while
                    ' the other spaced fields keep alignment 0.
                    strRitorno = GeneraPdf_AddSpaceSep(nProg.ToString)
                    nAllign = 2
                Case "C003-"
                    ' The row-0 cases have no row count check, unlike the later blocks, so an
                    ' empty dttQuadro makes them fail inside the Try and end in the Catch
                    ' handling.
                    strRitorno = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(0).Item("C003")))
                Case "C004-"
                    ' Checkbox fields print "X" only when the column converts to exactly 1; 0, 2
                    ' or any other value leaves the box blank.
                    strRitorno = IIf(NTSCInt(dttQuadro.Rows(0).Item("C004")) = 1, "X", "").ToString
                Case "C005-"
                    dtTmp = NTSCDate(dttQuadro.Rows(0).Item("C005"))
                    ' Dates are written as eight digits, day then month then year, so 5 March 2021
                    ' becomes "05032021" before spacing. A date that formats as "01011900" is
                    ' replaced with empty text and prints as a blank field.
                    strRitorno = GeneraPdf_AddSpaceSep(dtTmp.ToString("ddMMyyyy").Replace("01011900", ""))
                Case "C006-"
                    dtTmp = NTSCDate(dttQuadro.Rows(0).Item("C006"))
                    strRitorno = GeneraPdf_AddSpaceSep(dtTmp.ToString("ddMMyyyy").Replace("01011900", ""))
                Case "C007-"
                    strRitorno = IIf(NTSCInt(dttQuadro.Rows(0).Item("C007")) = 1, "X", "").ToString
                Case "C008-"
                    strRitorno = IIf(NTSCInt(dttQuadro.Rows(0).Item("C008")) = 1, "X", "").ToString
                Case "C009-"
                    strRitorno = IIf(NTSCInt(dttQuadro.Rows(0).Item("C009")) = 1, "X", "").ToString
                Case "C010-"
                    ' The free-text columns C010 and C011 are returned as converted, without
                    ' spacing, and with alignment 2.
                    strRitorno = NTSCStr(dttQuadro.Rows(0).Item("C010"))
                    nAllign = 2
                Case "C011-"
                    strRitorno = NTSCStr(dttQuadro.Rows(0).Item("C011"))
                    nAllign = 2
                Case "C012-"
                    ' Each later block is guarded by Rows.Count being greater than its row index,
                    ' so a form with fewer detail rows leaves the remaining blocks empty instead
                    ' of raising an error. Here row 1 needs at least two rows.
                    If dttQuadro.Rows.Count > 1 Then
                        ' Row 1 repeats the row-0 layout field for field: C012 to C020 map to
                        ' columns C003 to C011.
                        strRitorno = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(1).Item("C003")))
                    End If
                Case "C013-"
                    If dttQuadro.Rows.Count > 1 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(1).Item("C004")) = 1, "X", "").ToString
                    End If

                Case "C014-"
                    If dttQuadro.Rows.Count > 1 Then
                        dtTmp = NTSCDate(dttQuadro.Rows(1).Item("C005"))
                        strRitorno = GeneraPdf_AddSpaceSep(dtTmp.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C015-"
                    If dttQuadro.Rows.Count > 1 Then
                        dtTmp = NTSCDate(dttQuadro.Rows(1).Item("C006"))
                        strRitorno = GeneraPdf_AddSpaceSep(dtTmp.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C016-"
                    If dttQuadro.Rows.Count > 1 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(1).Item("C007")) = 1, "X", "").ToString
                    End If
                Case "C017-"
                    If dttQuadro.Rows.Count > 1 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(1).Item("C008")) = 1, "X", "").ToString
                    End If
                Case "C018-"
                    If dttQuadro.Rows.Count > 1 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(1).Item("C009")) = 1, "X", "").ToString
                    End If
                Case "C019-"
                    If dttQuadro.Rows.Count > 1 Then
                        strRitorno = NTSCStr(dttQuadro.Rows(1).Item("C010"))
                        nAllign = 2
                    End If
                Case "C020-"
                    If dttQuadro.Rows.Count > 1 Then
                        strRitorno = NTSCStr(dttQuadro.Rows(1).Item("C011"))
                        nAllign = 2
                    End If
                Case "C021-"
                    ' Third block: bookmarks C021 to C029 read row index 2 and need at least three
                    ' rows.
                    If dttQuadro.Rows.Count > 2 Then
                        strRitorno = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(2).Item("C003")))
                    End If
                Case "C022-"
                    If dttQuadro.Rows.Count > 2 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(2).Item("C004")) = 1, "X", "").ToString
                    End If

                Case "C023-"
                    If dttQuadro.Rows.Count > 2 Then
                        dtTmp = NTSCDate(dttQuadro.Rows(2).Item("C005"))
                        strRitorno = GeneraPdf_AddSpaceSep(dtTmp.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C024-"
                    If dttQuadro.Rows.Count > 2 Then
                        dtTmp = NTSCDate(dttQuadro.Rows(2).Item("C006"))
                        strRitorno = GeneraPdf_AddSpaceSep(dtTmp.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C025-"
                    If dttQuadro.Rows.Count > 2 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(2).Item("C007")) = 1, "X", "").ToString
                    End If
                Case "C026-"
                    If dttQuadro.Rows.Count > 2 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(2).Item("C008")) = 1, "X", "").ToString
                    End If
                Case "C027-"
                    If dttQuadro.Rows.Count > 2 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(2).Item("C009")) = 1, "X", "").ToString
                    End If
                Case "C028-"
                    If dttQuadro.Rows.Count > 2 Then
                        strRitorno = NTSCStr(dttQuadro.Rows(2).Item("C010"))
                        nAllign = 2
                    End If
                Case "C029-"
                    If dttQuadro.Rows.Count > 2 Then
                        strRitorno = NTSCStr(dttQuadro.Rows(2).Item("C011"))
                        nAllign = 2
                    End If
                Case "C030-"
                    ' Fourth block: bookmarks C030 to C038 read row index 3 and need at least four
                    ' rows.
                    If dttQuadro.Rows.Count > 3 Then
                        strRitorno = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(3).Item("C003")))
                    End If
                Case "C031-"
                    If dttQuadro.Rows.Count > 3 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(3).Item("C004")) = 1, "X", "").ToString
                    End If

                Case "C032-"
                    If dttQuadro.Rows.Count > 3 Then
                        dtTmp = NTSCDate(dttQuadro.Rows(3).Item("C005"))
                        strRitorno = GeneraPdf_AddSpaceSep(dtTmp.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C033-"
                    If dttQuadro.Rows.Count > 3 Then
                        dtTmp = NTSCDate(dttQuadro.Rows(3).Item("C006"))
                        strRitorno = GeneraPdf_AddSpaceSep(dtTmp.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C034-"
                    If dttQuadro.Rows.Count > 3 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(3).Item("C007")) = 1, "X", "").ToString
                    End If
                Case "C035-"
                    If dttQuadro.Rows.Count > 3 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(3).Item("C008")) = 1, "X", "").ToString
                    End If
                Case "C036-"
                    If dttQuadro.Rows.Count > 3 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(3).Item("C009")) = 1, "X", "").ToString
                    End If
                Case "C037-"
                    If dttQuadro.Rows.Count > 3 Then
                        strRitorno = NTSCStr(dttQuadro.Rows(3).Item("C010"))
                        nAllign = 2
                    End If
                Case "C038-"
                    If dttQuadro.Rows.Count > 3 Then
                        strRitorno = NTSCStr(dttQuadro.Rows(3).Item("C011"))
                        nAllign = 2
                    End If
                Case "C039-"
                    ' Fifth block: bookmarks C039 to C047 read row index 4 and need at least five
                    ' rows.
                    If dttQuadro.Rows.Count > 4 Then
                        strRitorno = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(4).Item("C003")))
                    End If
                Case "C040-"
                    If dttQuadro.Rows.Count > 4 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(4).Item("C004")) = 1, "X", "").ToString
                    End If

                Case "C041-"
                    If dttQuadro.Rows.Count > 4 Then
                        dtTmp = NTSCDate(dttQuadro.Rows(4).Item("C005"))
                        strRitorno = GeneraPdf_AddSpaceSep(dtTmp.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C042-"
                    If dttQuadro.Rows.Count > 4 Then
                        dtTmp = NTSCDate(dttQuadro.Rows(4).Item("C006"))
                        strRitorno = GeneraPdf_AddSpaceSep(dtTmp.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C043-"
                    If dttQuadro.Rows.Count > 4 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(4).Item("C007")) = 1, "X", "").ToString
                    End If
                Case "C044-"
                    If dttQuadro.Rows.Count > 4 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(4).Item("C008")) = 1, "X", "").ToString
                    End If
                Case "C045-"
                    If dttQuadro.Rows.Count > 4 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(4).Item("C009")) = 1, "X", "").ToString
                    End If
                Case "C046-"
                    If dttQuadro.Rows.Count > 4 Then
                        strRitorno = NTSCStr(dttQuadro.Rows(4).Item("C010"))
                        nAllign = 2
                    End If
                Case "C047-"
                    If dttQuadro.Rows.Count > 4 Then
                        strRitorno = NTSCStr(dttQuadro.Rows(4).Item("C011"))
                        nAllign = 2
                    End If
                Case "C048-"
                    ' Last block: bookmarks C048 to C056 read row index 5, so rows after the sixth
                    ' are never read by any bookmark.
                    If dttQuadro.Rows.Count > 5 Then
                        strRitorno = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(5).Item("C003")))
                    End If
                Case "C049-"
                    If dttQuadro.Rows.Count > 5 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(5).Item("C004")) = 1, "X", "").ToString
                    End If

                Case "C050-"
                    If dttQuadro.Rows.Count > 5 Then
                        dtTmp = NTSCDate(dttQuadro.Rows(5).Item("C005"))
                        strRitorno = GeneraPdf_AddSpaceSep(dtTmp.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C051-"
                    If dttQuadro.Rows.Count > 5 Then
                        dtTmp = NTSCDate(dttQuadro.Rows(5).Item("C006"))
                        strRitorno = GeneraPdf_AddSpaceSep(dtTmp.ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C052-"
                    If dttQuadro.Rows.Count > 5 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(5).Item("C007")) = 1, "X", "").ToString
                    End If
                Case "C053-"
                    If dttQuadro.Rows.Count > 5 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(5).Item("C008")) = 1, "X", "").ToString
                    End If
                Case "C054-"
                    If dttQuadro.Rows.Count > 5 Then
                        strRitorno = IIf(NTSCInt(dttQuadro.Rows(5).Item("C009")) = 1, "X", "").ToString
                    End If
                Case "C055-"
                    If dttQuadro.Rows.Count > 5 Then
                        strRitorno = NTSCStr(dttQuadro.Rows(5).Item("C010"))
                        nAllign = 2
                    End If
                Case "C056-"
                    If dttQuadro.Rows.Count > 5 Then
                        strRitorno = NTSCStr(dttQuadro.Rows(5).Item("C011"))
                        nAllign = 2
                    End If

            End Select
        Catch ex As Exception
            ' The flag decides how an exception surfaces. It is either rethrown as NTSException
            ' carrying the GestError text, or reported through ThrowRemoteEvent, after which
            ' execution goes on to the return.
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ' Each case assigns strRitorno only after its whole expression has succeeded. So
                ' after an error reported this way the function returns an empty string and
                ' nAllign keeps the 0 set at the start.
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        ' Single exit point; by now nAllign has already been written through ByRef, either as the
        ' reset value 0 or as 2 by the matching case.
        Return strRitorno

    End Function

End Class
