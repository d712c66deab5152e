' Opens a lookup ("zoom") for one of the numbered parameter fields of the form, using the row of
' the PARSTAG table that the dcSpar cursor points at. The column Pz_Column<i> (or Pz_Columns<i>
' for the second group) holds a text of the form "name.field". Texts that match the fixed
' table-code pattern go to NTSZOOM.ZoomStrIn, and the field is updated only when a new, non-empty
' value comes back. Any other text goes to apriZoomTabella or apriZoomTabellaS. Both methods
' depend on dsSpar and dcSpar already being loaded and positioned, and any exception is reported
' through GestError instead of being raised.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__CPChiave
Imports SytaVan.CLS__CPDataset
Imports SytaVan.CLS__CPSetting

Partial Public Class FRM__SPAR
    Inherits FRM__CHIL

    ' Variabili cursore

    Public Overridable Sub ApriZoom(ByVal i As Integer)
        ' Text before the first dot of the column value, passed as the cursor name to
        ' apriZoomTabella.
        Dim NomeCursore As String
        ' Length of that prefix: the position of the first dot minus one.
        Dim LenCursore As Integer
        Dim zoomCursore As String
        ' Name of the PARSTAG column to read, built from the field index.
        Dim CampoCursore As String
        ' A new key object is created on each call and passed to ZoomStrIn; it is not kept after
        ' the method ends.
        Dim OBJCPChiave As New CLE__PATB


        ' Any exception below, including a missing Pz_Column<i> column or an empty PARSTAG table,
        ' ends up in the Catch and is reported instead of being raised.
        Try

            ' For i = 3 the column read is "Pz_Column3". The column must exist even when i falls
            ' outside 1 to 15, because the row is read before the Select Case.
            CampoCursore = "Pz_Column" & i

            ' InStr is 1-based, so for "TABABCD.TB_CODABCD" the dot is at 8 and LenCursore is 7. A
            ' leading dot gives 0, which yields an empty name.
            LenCursore = InStr(NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)(CampoCursore)), ".") - 1
            ' With the example value, NomeCursore becomes "TABABCD".
            NomeCursore = Mid(NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)(CampoCursore)), 1, LenCursore)
            ' The whole text, dot and field part included, is kept for the pattern test and for
            ' apriZoomTabella.
            zoomCursore = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)(CampoCursore))
            ' The 15 cases differ only in which pair of edPz_Val/edPz_Descam controls they check
            ' and in the index passed on. An i outside 1 to 15 matches no case, so nothing opens.
            Select Case i
                Case 1
                    ' The zoom opens only while this value box has focus and its description box
                    ' is not empty. VB And evaluates both sides, which is harmless here because
                    ' neither has side effects.
                    If edPz_Val1.Focused = True And Not edPz_Descam1.Text = "" Then
                        ' Pattern test, case-insensitive: "TAB" at positions 1-3, a 4-character
                        ' code at 4-7, ".TB_COD" at 8-14, and the same code again at 15-18.
                        ' "TABABCD.TB_CODABCD" passes with code "ABCD". "TABABCD.TB_CODWXYZ" fails
                        ' and goes to apriZoomTabella.
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            ' For the example, the zoom name passed is "ZOOMTABABCD", together
                            ' with the current company and the fresh key object.
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            ' NTSZOOM.strIn holds the value returned by the zoom. An empty result
                            ' or one equal to the current field value leaves the field untouched.
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            ' Non-matching texts go to the general table zoom, with the field
                            ' index, the prefix before the dot and the full text.
                            apriZoomTabella(1, NomeCursore, zoomCursore)
                        End If
                    End If
                ' Same logic as case 1, bound to edPz_Val2 and edPz_Descam2.
                Case 2
                    If edPz_Val2.Focused = True And Not edPz_Descam2.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(2, NomeCursore, zoomCursore)
                        End If
                    End If
                Case 3
                    If edPz_Val3.Focused = True And Not edPz_Descam3.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(3, NomeCursore, zoomCursore)
                        End If
                    End If
                Case 4
                    If edPz_Val4.Focused = True And Not edPz_Descam4.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(4, NomeCursore, zoomCursore)
                        End If
                    End If
                Case 5
                    If edPz_Val5.Focused = True And Not edPz_Descam5.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(5, NomeCursore, zoomCursore)
                        End If
                    End If
                Case 6
                    If edPz_Val6.Focused = True And Not edPz_Descam6.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(6, NomeCursore, zoomCursore)
                        End If
                    End If
                Case 7
                    If edPz_Val7.Focused = True And Not edPz_Descam7.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(7, NomeCursore, zoomCursore)
                        End If
                    End If
                ' Same logic again, bound to the eighth pair of controls.
                Case 8
                    If edPz_Val8.Focused = True And Not edPz_Descam8.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(8, NomeCursore, zoomCursore)
                        End If
                    End If
                Case 9
                    If edPz_Val9.Focused = True And Not edPz_Descam9.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(9, NomeCursore, zoomCursore)
                        End If
                    End If
                Case 10
                    If edPz_Val10.Focused = True And Not edPz_Descam10.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(10, NomeCursore, zoomCursore)
                        End If
                    End If
                Case 11
                    If edPz_Val11.Focused = True And Not edPz_Descam11.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(11, NomeCursore, zoomCursore)
                        End If
                    End If
                Case 12
                    If edPz_Val12.Focused = True And Not edPz_Descam12.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(12, NomeCursore, zoomCursore)
                        End If
                    End If
                Case 13
                    If edPz_Val13.Focused = True And Not edPz_Descam13.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(13, NomeCursore, zoomCursore)
                        End If
                    End If
                Case 14
                    If edPz_Val14.Focused = True And Not edPz_Descam14.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(14, NomeCursore, zoomCursore)
                        End If
                    End If
                ' Last handled index; the controls checked are edPz_Val15 and edPz_Descam15.
                Case 15
                    If edPz_Val15.Focused = True And Not edPz_Descam15.Text = "" Then
                        If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
                           Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
                           Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                            NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                            If NTSZOOM.strIn <> getPz_Val(i) And NTSZOOM.strIn <> "" Then
                                setPz_Val(i)
                            End If
                        Else
                            apriZoomTabella(15, NomeCursore, zoomCursore)
                        End If
                    End If
            End Select

        Catch Err As Exception
            ' Reports the exception with the form as context and the application's error info and
            ' log file, so a failed lookup does not crash the form.
            GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup for the five "S" parameter fields. Unlike ApriZoom it has no per-index Select
    ''' Case, so the column Pz_Columns&lt;i&gt; is read for any i that gets past the focus guard.
    ''' </summary>
    Public Overridable Sub ApriZoomS(ByVal i As Integer)
        Dim iLen As Integer = 0
        Dim NomeCursore As String = ""
        Dim zoomCursore As String = ""
        Dim CampoCursore As String = ""
        Dim OBJCPChiave As New CLE__PATB

        Try

            ' And binds tighter than Or, so the test passes when any one of the five Vals boxes
            ' has focus and a non-empty description. That box need not be the one numbered i.
            If edPz_Vals1.Focused = True And Not edPz_Descams1.Text = "" Or _
               edPz_Vals2.Focused = True And Not edPz_Descams2.Text = "" Or _
               edPz_Vals3.Focused = True And Not edPz_Descams3.Text = "" Or _
               edPz_Vals4.Focused = True And Not edPz_Descams4.Text = "" Or _
               edPz_Vals5.Focused = True And Not edPz_Descams5.Text = "" Then
            Else
                ' When no qualifying box has focus, the method leaves before reading PARSTAG.
                Exit Sub
            End If

            ' Column names here use the "Pz_Columns" prefix, for example "Pz_Columns2" for i = 2,
            ' separate from the Pz_Column<i> columns used by ApriZoom.
            CampoCursore = "Pz_Columns" & i

            ' Same dot search as in ApriZoom: for "TABABCD.TB_CODABCD" iLen is 7 and the name is
            ' "TABABCD".
            iLen = InStr(NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)(CampoCursore)), ".") - 1
            NomeCursore = Mid(NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)(CampoCursore)), 1, iLen)
            zoomCursore = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)(CampoCursore))

            ' Same fixed-position pattern as in ApriZoom: code at 4-7 repeated at 15-18, with
            ' ".TB_COD" at 8-14.
            If Strings.Left(zoomCursore, 3).ToUpper = "TAB" And _
               Mid(zoomCursore, 8, 7).ToUpper = ".TB_COD" And _
               Mid(zoomCursore, 4, 4).ToUpper = Mid(zoomCursore, 15, 4).ToUpper Then
                ' The zoom name is "ZOOMTAB" plus the upper-cased code, with the current company
                ' and a fresh key object.
                NTSZOOM.ZoomStrIn("ZOOMTAB" & Mid(zoomCursore, 4, 4).ToUpper, DittaCorrente, OBJCPChiave)
                ' Compares with getPz_ValS, not getPz_Val. setPz_ValS runs only for a non-empty
                ' result that differs from the current value.
                If NTSZOOM.strIn <> getPz_ValS(i) And NTSZOOM.strIn <> "" Then
                    setPz_ValS(i)
                End If
            Else
                ' Any other text goes to apriZoomTabellaS with the unchecked index i.
                apriZoomTabellaS(i, NomeCursore, zoomCursore)
            End If

        Catch Err As Exception
            ' Errors here are reported the same way as in ApriZoom, with the form as context and
            ' the same error info and log file.
            GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

End Class
