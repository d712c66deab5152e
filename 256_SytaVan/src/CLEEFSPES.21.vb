' Produces the text for one bookmark of a generated PDF form, taken from a header table, a
' progressive number or one of the first three rows of a detail table. Codes C003–C018 read detail
' row 0 from columns of the same name. C019–C034 repeat those sixteen columns on row 1, and
' C035–C050 repeat them on row 2. The caller passes the tables in and gets back the string plus an
' alignment flag in nAllign. Errors go through GestError and are either rethrown or raised as a
' remote event.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

    ''' <summary>
    ''' Unknown bookmark codes fall through the Select and return an empty string with nAllign left
    ''' at 0.
    ''' </summary>
    Public Overridable Function GeneraPdf_SostituisciTestoSE(ByVal strBookmark As String, ByVal nLen As Integer, ByRef nAllign As Integer, ByRef dttTesta As DataTable _
                                                               , ByRef dttQuadro As DataTable, ByVal nProg As Integer) As String
      Dim strRet As String = String.Empty
      Try
        ' nAllign is ByRef, so it is reset on every call; otherwise a value of 2 from an earlier
        ' field would carry over to fields that never set it.
        nAllign = 0
        Select Case strBookmark
          ' Header fields read row 0 of dttTesta; if that table has no rows the indexer throws and
          ' the Catch block handles it.
          Case "C001-"
            strRet = NTSCStr(dttTesta.Rows(0).Item("spt_codfis"))
          Case "C002-"
            ' This field is the caller's progressive number, not a table value, and it is one of
            ' the fields flagged with alignment 2.
            strRet = GeneraPdf_AddSpaceSep(nProg.ToString())
            nAllign = 2
          Case "C003-"
            strRet = NTSCStr(dttQuadro.Rows(0).Item("C003"))
          Case "C004-"
            strRet = NTSCStr(dttQuadro.Rows(0).Item("C004"))
          Case "C005-"
            ' NTSCDate's result is formatted as ddMMyyyy; when that yields "01011900" the Replace
            ' empties it, so the box prints blank instead of that placeholder date.
            strRet = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(0).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
          Case "C006-"
            strRet = NTSCStr(dttQuadro.Rows(0).Item("C006"))
          Case "C007-"
            strRet = NTSCStr(dttQuadro.Rows(0).Item("C007"))
          Case "C008-"
            ' A stored "0" is shown as blank so zero values leave the box empty; any other text
            ' passes through unchanged. IIf returns Object, hence the ToString.
            strRet = (IIf(NTSCStr(dttQuadro.Rows(0).Item("C008")) <> "0", NTSCStr(dttQuadro.Rows(0).Item("C008")), "")).ToString
          Case "C009-"
            strRet = NTSCStr(dttQuadro.Rows(0).Item("C009"))
          Case "C010-"
            strRet = NTSCStr(dttQuadro.Rows(0).Item("C010"))
          Case "C011-"
            strRet = (IIf(NTSCStr(dttQuadro.Rows(0).Item("C011")) <> "0", NTSCStr(dttQuadro.Rows(0).Item("C011")), "")).ToString
          Case "C012-"
            strRet = NTSCStr(dttQuadro.Rows(0).Item("C012"))
          Case "C013-"
            strRet = NTSCStr(dttQuadro.Rows(0).Item("C013"))
          Case "C014-"
            strRet = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(0).Item("C014")).ToString("ddMMyyyy").Replace("01011900", ""))
          Case "C015-"
            strRet = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(0).Item("C015")).ToString("ddMMyyyy").Replace("01011900", ""))
          Case "C016-"
            strRet = NTSCStr(dttQuadro.Rows(0).Item("C016"))
          Case "C017-"
            strRet = NTSCStr(dttQuadro.Rows(0).Item("C017"))
            ' C017 and C018, and their repeats on rows 1 and 2, are the only detail fields that
            ' set alignment 2.
            nAllign = 2
          Case "C018-"
            strRet = NTSCStr(dttQuadro.Rows(0).Item("C018"))
            nAllign = 2

          Case "C019-"
            ' Row-1 fields are guarded by the row count, so with fewer than two detail rows they
            ' stay empty instead of failing. The column is the code minus 16: for example, C027
            ' reads column C011 of row 1.
            If (dttQuadro.Rows.Count > 1) Then strRet = NTSCStr(dttQuadro.Rows(1).Item("C003"))
          Case "C020-"
            If (dttQuadro.Rows.Count > 1) Then strRet = NTSCStr(dttQuadro.Rows(1).Item("C004"))
          Case "C021-"
            If (dttQuadro.Rows.Count > 1) Then strRet = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(1).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
          Case "C022-"
            If (dttQuadro.Rows.Count > 1) Then strRet = NTSCStr(dttQuadro.Rows(1).Item("C006"))
          Case "C023-"
            If (dttQuadro.Rows.Count > 1) Then strRet = NTSCStr(dttQuadro.Rows(1).Item("C007"))
          Case "C024-"
            If (dttQuadro.Rows.Count > 1) Then strRet = (IIf(NTSCStr(dttQuadro.Rows(1).Item("C008")) <> "0", NTSCStr(dttQuadro.Rows(1).Item("C008")), "")).ToString
          Case "C025-"
            If (dttQuadro.Rows.Count > 1) Then strRet = NTSCStr(dttQuadro.Rows(1).Item("C009"))
          Case "C026-"
            If (dttQuadro.Rows.Count > 1) Then strRet = NTSCStr(dttQuadro.Rows(1).Item("C010"))
          Case "C027-"
            If (dttQuadro.Rows.Count > 1) Then strRet = (IIf(NTSCStr(dttQuadro.Rows(1).Item("C011")) <> "0", NTSCStr(dttQuadro.Rows(1).Item("C011")), "")).ToString
          Case "C028-"
            If (dttQuadro.Rows.Count > 1) Then strRet = NTSCStr(dttQuadro.Rows(1).Item("C012"))
          Case "C029-"
            If (dttQuadro.Rows.Count > 1) Then strRet = NTSCStr(dttQuadro.Rows(1).Item("C013"))
          Case "C030-"
            If (dttQuadro.Rows.Count > 1) Then strRet = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(1).Item("C014")).ToString("ddMMyyyy").Replace("01011900", ""))
          Case "C031-"
            If (dttQuadro.Rows.Count > 1) Then strRet = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(1).Item("C015")).ToString("ddMMyyyy").Replace("01011900", ""))
          Case "C032-"
            If (dttQuadro.Rows.Count > 1) Then strRet = NTSCStr(dttQuadro.Rows(1).Item("C016"))
          Case "C033-"
            ' The block form is needed here so nAllign is set only when the row exists; a missing
            ' row leaves it 0.
            If (dttQuadro.Rows.Count > 1) Then
              strRet = NTSCStr(dttQuadro.Rows(1).Item("C017"))
              nAllign = 2
            End If
          Case "C034-"
            If (dttQuadro.Rows.Count > 1) Then
              strRet = NTSCStr(dttQuadro.Rows(1).Item("C018"))
              nAllign = 2
            End If

          Case "C035-"
            ' Row-2 fields need at least three rows and read the column numbered code minus 32:
            ' for example, C040 reads C008 of row 2 with the same "0" blanking.
            If (dttQuadro.Rows.Count > 2) Then strRet = NTSCStr(dttQuadro.Rows(2).Item("C003"))
          Case "C036-"
            If (dttQuadro.Rows.Count > 2) Then strRet = NTSCStr(dttQuadro.Rows(2).Item("C004"))
          Case "C037-"
            If (dttQuadro.Rows.Count > 2) Then strRet = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(2).Item("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
          Case "C038-"
            If (dttQuadro.Rows.Count > 2) Then strRet = NTSCStr(dttQuadro.Rows(2).Item("C006"))
          Case "C039-"
            If (dttQuadro.Rows.Count > 2) Then strRet = NTSCStr(dttQuadro.Rows(2).Item("C007"))
          Case "C040-"
            If (dttQuadro.Rows.Count > 2) Then strRet = (IIf(NTSCStr(dttQuadro.Rows(2).Item("C008")) <> "0", NTSCStr(dttQuadro.Rows(2).Item("C008")), "")).ToString
          Case "C041-"
            If (dttQuadro.Rows.Count > 2) Then strRet = NTSCStr(dttQuadro.Rows(2).Item("C009"))
          Case "C042-"
            If (dttQuadro.Rows.Count > 2) Then strRet = NTSCStr(dttQuadro.Rows(2).Item("C010"))
          Case "C043-"
            If (dttQuadro.Rows.Count > 2) Then strRet = (IIf(NTSCStr(dttQuadro.Rows(2).Item("C011")) <> "0", NTSCStr(dttQuadro.Rows(2).Item("C011")), "")).ToString
          Case "C044-"
            If (dttQuadro.Rows.Count > 2) Then strRet = NTSCStr(dttQuadro.Rows(2).Item("C012"))
          Case "C045-"
            If (dttQuadro.Rows.Count > 2) Then strRet = NTSCStr(dttQuadro.Rows(2).Item("C013"))
          Case "C046-"
            If (dttQuadro.Rows.Count > 2) Then strRet = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(2).Item("C014")).ToString("ddMMyyyy").Replace("01011900", ""))
          Case "C047-"
            If (dttQuadro.Rows.Count > 2) Then strRet = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(2).Item("C015")).ToString("ddMMyyyy").Replace("01011900", ""))
          Case "C048-"
            If (dttQuadro.Rows.Count > 2) Then strRet = NTSCStr(dttQuadro.Rows(2).Item("C016"))
          Case "C049-"
            If (dttQuadro.Rows.Count > 2) Then
              strRet = NTSCStr(dttQuadro.Rows(2).Item("C017"))
              nAllign = 2
            End If
          Case "C050-"
            If (dttQuadro.Rows.Count > 2) Then
              strRet = NTSCStr(dttQuadro.Rows(2).Item("C018"))
              nAllign = 2
            End If
        End Select
      Catch ex As Exception
        ' GestErrorCallThrow decides whether the caller receives an NTSException or only a remote
        ' event; in the event case execution continues to the Return.
        If (GestErrorCallThrow()) Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
      End Try
      ' After a handled error this is whatever strRet held before the exception, which is the
      ' empty string for all shown cases, because each case assigns strRet in a single step.
      Return strRet
    End Function

  End Class
