' Fills one placeholder of a generated PDF form. Given a bookmark code such as "C706-", a field
' width and the current DataRow, GeneraPdf_SostituisciTesto picks the value for that bookmark and
' returns it padded or cut to exactly nLen characters. Which column feeds a bookmark can depend on
' the row's cu_anno (2014 or another year) and on the class-level nDatiTipoModello, so one
' bookmark can carry different data from row to row. Values are left-aligned by default, and the
' bookmarks that set nAlignType to 2 are right-aligned. Many amount bookmarks are left blank when
' zero and, in listed cases, lose their last two characters before alignment. Errors go through
' GestError and are either rethrown or raised as a remote event, and in the second case the method
' returns a blank field.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class CLEPEM770
    Inherits CLE__BASN

    ''' <summary>
    ''' Returns exactly nLen characters for strBookmark, read from dtrT. lRecordCount is printed
    ''' only at C114 or C115, and lProgressivo only at C702. A bookmark that matches no Case falls
    ''' through every Select with an empty text and alignment 0, so it comes back as nLen spaces.
    ''' </summary>
    Public Overridable Function GeneraPdf_SostituisciTesto(ByVal strBookmark As String, ByVal nLen As Integer, ByVal lRecordCount As Integer, ByVal lProgressivo As Integer, ByRef dtrT As DataRow) As String

        ' Default result of nLen spaces. It is replaced only by the alignment step at the very
        ' end, so when an error is reported as a remote event instead of thrown, the caller still
        ' gets a blank field of the right width. Because this line sits before the Try, a negative
        ' nLen throws here straight to the caller.
        Dim sValue As String = "".PadLeft(nLen)

        ' Set to True when the row carries any of the eight section values tested just below. It
        ' is read only by bookmark C726.
        Dim bCU2014 As Boolean = False

        Dim nAlignType As Integer = 2
        Dim nPosStartText As Integer = 0
        ' Collects the unpadded text for the bookmark. It starts empty, so any case that assigns
        ' nothing ends up as blanks after alignment.
        Dim strText_TEMP As String = ""

        Try

            With dtrT


                ' Uses Or rather than OrElse, so all eight columns are read even after the first
                ' one matches. Any column missing from the row's table makes the DataRow lookup
                ' throw, and control lands in the Catch.
                If Not NTSCStr(.Item("cu_hcfentreprev")).Trim = "" Or Not NTSCStr(.Item("cu_hentreprev")).Trim = "" Or Not NTSCStr(.Item("cu_hcodiceazienda")).Trim = "" Or _
                Not NTSCDec(.Item("cu_hprritenutdit")) = 0 Or Not NTSCDec(.Item("cu_hprritenutper")) = 0 Or Not NTSCDec(.Item("cu_himpaltricontrib")) = 0 Or _
                Not NTSCDec(.Item("cu_hcontribdovuti")) = 0 Or Not NTSCDec(.Item("cu_hcontribversati")) = 0 Then

                    bCU2014 = True

                End If
            End With

            ' Every bookmark starts left-aligned (0). Only the cases for counts, years and amounts
            ' switch to 2 (right alignment), and nothing sets it back to 0 afterwards, so the
            ' final Select sees the last value set here.
            nAlignType = 0

            With dtrT

                ' Maps the bookmark code to one column or computed string. A case that assigns
                ' nothing, or whose condition fails, leaves strText_TEMP empty.
                Select Case strBookmark

                    Case "C101-"
                        ' Reads the same cu_bcodfis column as C104, but passes it through
                        ' GeneraPdf_AddSpaceSep first, so the two bookmarks can show the value in
                        ' different forms.
                        strText_TEMP = GeneraPdf_AddSpaceSep(NTSCStr(.Item("cu_bcodfis")))

                    Case "C102-"
                        ' The mark depends on class-level flags at call time, not on dtrT, so
                        ' every row formatted while a flag is set gets the same "X".
                        strText_TEMP = IIf(bPDFRigheAnnullate, "X", "").ToString

                    Case "C103-"
                        strText_TEMP = IIf(bPDFRigheSostituite, "X", "").ToString

                    Case "C104-"
                        strText_TEMP = NTSCStr(.Item("cu_bcodfis"))

                    Case "C105-"
                        ' Falls back to cu_bdenom when cu_bcognome is blank after trimming. The
                        ' chosen value itself is used untrimmed.
                        strText_TEMP = IIf(Not NTSCStr(.Item("cu_bcognome")).Trim = "", NTSCStr(.Item("cu_bcognome")), NTSCStr(.Item("cu_bdenom"))).ToString

                    Case "C106-"
                        strText_TEMP = NTSCStr(.Item("cu_bnome"))

                    Case "C107-"
                        strText_TEMP = NTSCStr(.Item("cu_btel"))

                    Case "C108-"
                        strText_TEMP = NTSCStr(.Item("cu_bemail"))

                    Case "C109-"
                        strText_TEMP = NTSCStr(.Item("cu_bcodfisappr"))

                    Case "C110-"
                        strText_TEMP = NTSCStr(.Item("cu_bcodcarrappr"))

                    Case "C111-"
                        strText_TEMP = GeneraPdf_AddSpaceSep(NTSCStr(.Item("cu_bcodfisentedich")))

                    Case "C112-"
                        strText_TEMP = NTSCStr(.Item("cu_bcognrappr"))

                    Case "C113-"
                        strText_TEMP = NTSCStr(.Item("cu_bnomerappr"))

                    Case "C114-"
                        ' C114 and C115 hold the same lRecordCount. When cu_anno is 2014 the count
                        ' goes to C115 and C114 stays blank; in any other year it is the reverse.
                        ' Either way the count is right-aligned.
                        If NTSCInt(dtrT.Item("cu_anno")) = 2014 Then
                            strText_TEMP = ""
                        Else
                            strText_TEMP = NTSCStr(lRecordCount)
                            nAlignType = 2
                        End If

                    Case "C115-"
                        If NTSCInt(dtrT.Item("cu_anno")) = 2014 Then
                            strText_TEMP = NTSCStr(lRecordCount)
                            nAlignType = 2
                        Else
                            strText_TEMP = ""
                        End If

                    Case "C116-", "C117-"
                        strText_TEMP = ""

                    Case "C118-"
                        strText_TEMP = NTSCStr(.Item("cu_bcodfisinter"))

                    Case "C119-"
                        ' cu_bimpinter is printed only when cu_bcodfisinter is non-blank, so C119
                        ' stays empty whenever C118 is empty.
                        strText_TEMP = IIf(Not NTSCStr(.Item("cu_bcodfisinter")).Trim = "", NTSCStr(.Item("cu_bimpinter")), "").ToString

                    Case "C120-"
                        strText_TEMP = GeneraPdf_AddSpaceDate(NTSCStr(.Item("cu_bdatimp")))

                    Case "C121-"
                        strText_TEMP = ""

                    Case "C201-"
                        ' The year is right-aligned: 2015 in a width of 6 becomes two spaces
                        ' followed by 2015.
                        strText_TEMP = NTSCStr(.Item("cu_anno"))
                        nAlignType = 2

                    Case "C202-"
                        strText_TEMP = NTSCStr(.Item("cu_dcodfis"))

                    Case "C203-"
                        strText_TEMP = NTSCStr(.Item("cu_dcognome"))

                    Case "C204-"
                        strText_TEMP = NTSCStr(.Item("cu_dnome"))

                    Case "C205-"
                        strText_TEMP = NTSCStr(.Item("cu_dcomune"))

                    Case "C206-"
                        strText_TEMP = NTSCStr(.Item("cu_dprov"))

                    Case "C207-"
                        strText_TEMP = NTSCStr(.Item("cu_dcap"))

                    Case "C208-"
                        strText_TEMP = NTSCStr(.Item("cu_dindir"))

                    Case "C209-"
                        strText_TEMP = NTSCStr(.Item("cu_dtelef"))

                    Case "C210-"
                        strText_TEMP = NTSCStr(.Item("cu_demail"))

                    Case "C211-"
                        strText_TEMP = NTSCStr(.Item("cu_dcodatt"))

                    ' This case makes no assignment, so C212 always returns nLen spaces.
                    Case "C212-"

                    Case "C213-"
                        strText_TEMP = NTSCStr(.Item("cu_dcodfisdip"))

                    Case "C214-"
                        strText_TEMP = NTSCStr(.Item("cu_dcognomedip"))

                    Case "C215-"
                        strText_TEMP = NTSCStr(.Item("cu_dnomedip"))

                    Case "C216-"
                        ' Any value other than "S", even an empty one, gets a leading space. "A"
                        ' becomes " A", and an empty column becomes a single space before padding.
                        ' "S" leaves the field blank.
                        If NTSCStr(.Item("cu_dsesso")) <> "S" Then
                            strText_TEMP = " " & NTSCStr(.Item("cu_dsesso"))
                        End If

                    Case "C217-"
                        strText_TEMP = GeneraPdf_AddSpaceDate(NTSCStr(.Item("cu_ddatnasc")))


                    Case "C218-"
                        strText_TEMP = NTSCStr(.Item("cu_dcitnasc"))

                    Case "C219-"
                        strText_TEMP = NTSCStr(.Item("cu_dpronasc"))

                    Case "C220-"
                        strText_TEMP = NTSCStr(.Item("cu_dcateg"))

                    Case "C221-"
                        ' In 2014, cu_deventi is printed as stored, zero included. In other years
                        ' a zero leaves the field blank, the text "8" is printed as "4", and other
                        ' non-zero values are printed unchanged.
                        If NTSCInt(dtrT.Item("cu_anno")) = 2014 Then
                            strText_TEMP = NTSCStr(.Item("cu_deventi"))
                        Else
                            If NTSCInt(.Item("cu_deventi")) <> 0 Then
                                strText_TEMP = IIf(NTSCStr(.Item("cu_deventi")) = "8", "4", NTSCStr(.Item("cu_deventi"))).ToString
                            End If
                        End If

                    Case "C222-"
                        ' Outside 2014, C222 stays blank.
                        If NTSCInt(dtrT.Item("cu_anno")) = 2014 Then
                            strText_TEMP = NTSCStr(.Item("cu_desclusi"))
                        End If

                    Case "C223-"
                        strText_TEMP = NTSCStr(.Item("cu_dcomune14"))

                    Case "C224-"
                        strText_TEMP = NTSCStr(.Item("cu_dprov14"))

                    Case "C225-"
                        strText_TEMP = NTSCStr(.Item("cu_dcodcomu14"))

                    Case "C226-"
                        strText_TEMP = NTSCStr(.Item("cu_dcomune15"))

                    Case "C227-"
                        strText_TEMP = NTSCStr(.Item("cu_dprov15"))

                    Case "C228-"
                        strText_TEMP = NTSCStr(.Item("cu_dcodcomu15"))

                    Case "C229-"
                        strText_TEMP = NTSCStr(.Item("cu_dcodfisrapp"))

                    Case "C230-"
                        strText_TEMP = NTSCStr(.Item("cu_dcodfisest"))

                    Case "C231-"
                        strText_TEMP = NTSCStr(.Item("cu_dcitest"))

                    Case "C232-"
                        strText_TEMP = NTSCStr(.Item("cu_dindirest"))

                    Case "C233-"
                        ' Bookmarks C233 to C235 shift by one between years. In 2014, C233 shows
                        ' cu_dcodstatest, C234 shows the formatted cu_ddatfirm and C235 shows
                        ' nothing. In other years, C233 shows the " X" mark from cu_dschumacker,
                        ' C234 shows a non-zero cu_dcodstatest and C235 shows the date.
                        If NTSCInt(dtrT.Item("cu_anno")) = 2014 Then
                            strText_TEMP = NTSCStr(.Item("cu_dcodstatest"))
                        Else
                            ' The leading space is part of the value and survives left alignment:
                            ' "S" gives " X" followed by nLen minus 2 spaces.
                            strText_TEMP = IIf(NTSCStr(.Item("cu_dschumacker")).Trim = "S", " X", "").ToString
                        End If

                    Case "C234-"
                        If NTSCInt(dtrT.Item("cu_anno")) = 2014 Then
                            strText_TEMP = GeneraPdf_AddSpaceDate(NTSCStr(.Item("cu_ddatfirm")))
                        Else
                            If NTSCInt(.Item("cu_dcodstatest")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_dcodstatest"))
                            End If
                        End If

                    Case "C235-"
                        If NTSCInt(dtrT.Item("cu_anno")) = 2014 Then
                            strText_TEMP = ""
                        Else
                            strText_TEMP = GeneraPdf_AddSpaceDate(NTSCStr(.Item("cu_ddatfirm")))
                        End If

                    Case "C236-"
                        strText_TEMP = ""

                        '--------------------------------------------------------------------------
                        ' SEZIONE III
                        '--------------------------------------------------------------------------
                    Case "C701-"
                        ' Repeats the column already shown at C213, here in section III.
                        strText_TEMP = NTSCStr(.Item("cu_dcodfisdip"))

                    Case "C702-"
                        ' Builds digit, space, digit from the caller's progressive number: 7 gives
                        ' "0 7" and 42 gives "4 2".
                        strText_TEMP = IIf(lProgressivo < 10, "0 " & lProgressivo.ToString, Left(lProgressivo.ToString, 1) & " " & Right(lProgressivo.ToString, 1)).ToString

                    Case "C703-"
                        strText_TEMP = NTSCStr(.Item("cu_hcausale"))

                    Case "C704-"
                        ' The year is shown, right-aligned, only when it converts to a non-zero
                        ' integer; otherwise the field stays blank.
                        If NTSCInt(.Item("cu_hanno")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hanno"))
                            nAlignType = 2
                        End If

                    Case "C705-"
                        strText_TEMP = IIf(NTSCStr(.Item("cu_hanticip")).Trim = "S", " X", "").ToString

                    Case "C706-"
                        ' Most amount bookmarks from here on follow one pattern. A zero leaves the
                        ' field blank, while a non-zero value is printed as NTSCStr renders it and
                        ' right-aligned. Many of them also lose their last two characters in the
                        ' trimming step after this Select.
                        If NTSCDec(.Item("cu_htotlordo")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_htotlordo"))
                            nAlignType = 2
                        End If

                    Case "C707-"
                        If NTSCDec(.Item("cu_hnonsogg")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hnonsogg"))
                            nAlignType = 2
                        End If

                    Case "C708-"
                        If NTSCInt(.Item("cu_hcodice")) <> 0 Then
                            ' The code is printed with a leading space only when non-zero, and
                            ' left-aligned. C708 is not in any trimming list, so it keeps all its
                            ' characters.
                            strText_TEMP = " " & NTSCStr(.Item("cu_hcodice"))
                        End If

                    Case "C709-"
                        If NTSCDec(.Item("cu_haltrinonsogg")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_haltrinonsogg"))
                            nAlignType = 2
                        End If

                    Case "C710-"
                        If NTSCDec(.Item("cu_himpon")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_himpon"))
                            nAlignType = 2
                        End If

                    Case "C711-"
                        If NTSCDec(.Item("cu_hritacc")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hritacc"))
                            nAlignType = 2
                        End If

                    Case "C712-"
                        If NTSCDec(.Item("cu_hritimp")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hritimp"))
                            nAlignType = 2
                        End If

                    Case "C713-"
                        If NTSCDec(.Item("cu_hritsosp")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hritsosp"))
                            nAlignType = 2
                        End If

                    Case "C714-"
                        If NTSCDec(.Item("cu_haddregacc")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_haddregacc"))
                            nAlignType = 2
                        End If

                    Case "C715-"
                        If NTSCDec(.Item("cu_haddregimp")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_haddregimp"))
                            nAlignType = 2
                        End If


                    Case "C716-"
                        If NTSCDec(.Item("cu_haddregsosp")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_haddregsosp"))
                            nAlignType = 2
                        End If

                    Case "C717-"
                        If NTSCDec(.Item("cu_haddcomacc")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_haddcomacc"))
                            nAlignType = 2
                        End If

                    Case "C718-"
                        If NTSCDec(.Item("cu_haddcomimp")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_haddcomimp"))
                            nAlignType = 2
                        End If


                    Case "C719-"
                        If NTSCDec(.Item("cu_haddcomsosp")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_haddcomsosp"))
                            nAlignType = 2
                        End If

                    Case "C720-"
                        If NTSCDec(.Item("cu_himponprec")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_himponprec"))
                            nAlignType = 2
                        End If

                    Case "C721-"
                        If NTSCDec(.Item("cu_hritprec")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hritprec"))
                            nAlignType = 2
                        End If

                    Case "C722-"
                        ' C722 to C725 swap columns by year. In 2014 they show cu_hprritenutdit,
                        ' cu_hprritenutper, cu_hsperimb and cu_hritrimb. In other years C722 and
                        ' C723 take cu_hsperimb and cu_hritrimb, while C724 and C725 take the
                        ' trimmed text columns cu_hcfentreprev and cu_hentreprev.
                        If NTSCInt(dtrT.Item("cu_anno")) = 2014 Then
                            If NTSCDec(.Item("cu_hprritenutdit")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hprritenutdit"))
                                nAlignType = 2
                            End If
                        Else
                            If NTSCDec(.Item("cu_hsperimb")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hsperimb"))
                                nAlignType = 2
                            End If
                        End If

                    Case "C723-"
                        If NTSCInt(dtrT.Item("cu_anno")) = 2014 Then
                            If NTSCDec(.Item("cu_hprritenutper")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hprritenutper"))
                                nAlignType = 2
                            End If
                        Else
                            If NTSCDec(.Item("cu_hritrimb")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hritrimb"))
                                nAlignType = 2
                            End If
                        End If

                    Case "C724-"
                        If NTSCInt(dtrT.Item("cu_anno")) = 2014 Then
                            If NTSCDec(.Item("cu_hsperimb")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hsperimb"))
                                nAlignType = 2
                            End If
                        Else
                            ' This value is trimmed and left-aligned. Because cu_anno is not 2014
                            ' on this path, the trimming step after the Select leaves the text
                            ' whole.
                            strText_TEMP = NTSCStr(.Item("cu_hcfentreprev")).Trim
                        End If

                    Case "C725-"
                        If NTSCInt(dtrT.Item("cu_anno")) = 2014 Then
                            If NTSCDec(.Item("cu_hritrimb")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hritrimb"))
                                nAlignType = 2
                            End If
                        Else
                            strText_TEMP = NTSCStr(.Item("cu_hentreprev")).Trim
                        End If

                    Case "C726-"
                        ' Depends on the bCU2014 test made before the Select. If none of those
                        ' eight columns is set, C726 stays blank even when cu_hcodenteprev has a
                        ' value.
                        If bCU2014 Then
                            strText_TEMP = NTSCStr(.Item("cu_hcodenteprev"))
                        End If

                    Case "C727-"
                        strText_TEMP = NTSCStr(.Item("cu_hcodiceazienda"))

                    Case "C728-"
                        ' A value that is blank after trimming is dropped, and a non-blank one is
                        ' printed untrimmed.
                        If NTSCStr(.Item("cu_hcategoria")).Trim <> "" Then
                            strText_TEMP = NTSCStr(.Item("cu_hcategoria"))
                        End If

                    Case "C729-"
                        ' C729 and C730 read the same columns that C722 and C723 show in 2014, so
                        ' in that year both pairs carry the same amounts.
                        If NTSCDec(.Item("cu_hprritenutdit")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hprritenutdit"))
                            nAlignType = 2
                        End If

                    Case "C730-"
                        If NTSCDec(.Item("cu_hprritenutper")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hprritenutper"))
                            nAlignType = 2
                        End If

                    Case "C731-"
                        ' Unlike C705, C738, C742, C754 and C758, this mark is "X" with no leading
                        ' space.
                        strText_TEMP = IIf(NTSCStr(.Item("cu_haltricontrib")) = "S", "X", "").ToString

                    Case "C732-"
                        If NTSCDec(.Item("cu_himpaltricontrib")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_himpaltricontrib"))
                            nAlignType = 2
                        End If

                    Case "C733-"
                        If NTSCDec(.Item("cu_hcontribdovuti")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hcontribdovuti"))
                            nAlignType = 2
                        End If

                    Case "C734-"
                        If NTSCDec(.Item("cu_hcontribversati")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hcontribversati"))
                            nAlignType = 2
                        End If

                    Case "C735-"
                        ' C735 to C750 read different columns depending on the class-level
                        ' nDatiTipoModello. When it is 1 they take the first-branch columns. For
                        ' any other value they take the same column set that C751 to C766 always
                        ' show, so C736 then holds cu_hsommeerogate1 just like C752.
                        If nDatiTipoModello = 1 Then
                            If NTSCDec(.Item("cu_hsommefallimento")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hsommefallimento"))
                                nAlignType = 2
                            End If
                        Else
                            ' This is a trimmed text column. When nDatiTipoModello is 2, the
                            ' trimming list for that model leaves C735 whole.
                            strText_TEMP = NTSCStr(.Item("cu_hcfdebitoreprinc1")).Trim
                        End If


                    Case "C736-"
                        If nDatiTipoModello = 1 Then
                            If NTSCDec(.Item("cu_hsommecuratore")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hsommecuratore"))
                                nAlignType = 2
                            End If
                        Else
                            If NTSCDec(.Item("cu_hsommeerogate1")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hsommeerogate1"))
                                nAlignType = 2
                            End If
                        End If

                    Case "C737-"
                        If nDatiTipoModello = 1 Then
                            strText_TEMP = NTSCStr(.Item("cu_hcfaltrisogg")).Trim
                        Else
                            If NTSCDec(.Item("cu_hritenuteoperate1")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hritenuteoperate1"))
                                nAlignType = 2
                            End If
                        End If

                    Case "C738-"
                        If nDatiTipoModello = 1 Then
                            If NTSCDec(.Item("cu_himponibaltrisogg")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_himponibaltrisogg"))
                                nAlignType = 2
                            End If
                        Else
                            ' A checkbox mark with a leading space, set only when
                            ' cu_hritnonoperate1 is exactly "S".
                            strText_TEMP = IIf(NTSCStr(.Item("cu_hritnonoperate1")) = "S", " X", "").ToString
                        End If

                    Case "C739-"
                        If nDatiTipoModello = 1 Then
                            If NTSCDec(.Item("cu_hritaccaltrisogg")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hritaccaltrisogg"))
                                nAlignType = 2
                            End If
                        Else
                            strText_TEMP = NTSCStr(.Item("cu_hcfdebitoreprinc2")).Trim
                        End If

                    Case "C740-"
                        If nDatiTipoModello = 1 Then
                            If NTSCDec(.Item("cu_hritimpaltrisogg")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hritimpaltrisogg"))
                                nAlignType = 2
                            End If
                        Else
                            If NTSCDec(.Item("cu_hsommeerogate2")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hsommeerogate2"))
                                nAlignType = 2
                            End If
                        End If

                    Case "C741-"
                        If nDatiTipoModello = 1 Then
                            If NTSCDec(.Item("cu_hritsospaltrisogg")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hritsospaltrisogg"))
                                nAlignType = 2
                            End If
                        Else
                            If NTSCDec(.Item("cu_hritenuteoperate2")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hritenuteoperate2"))
                                nAlignType = 2
                            End If
                        End If

                    Case "C742-"
                        If nDatiTipoModello = 1 Then
                            If NTSCDec(.Item("cu_haddregaccaltri")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_haddregaccaltri"))
                                nAlignType = 2
                            End If
                        Else
                            strText_TEMP = IIf(NTSCStr(.Item("cu_hritnonoperate2")) = "S", " X", "").ToString
                        End If

                    Case "C743-"
                        If nDatiTipoModello = 1 Then
                            If NTSCDec(.Item("cu_haddregimpaltri")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_haddregimpaltri"))
                                nAlignType = 2
                            End If
                        Else
                            If NTSCDec(.Item("cu_hsommecorrespr")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hsommecorrespr"))
                                nAlignType = 2
                            End If
                        End If

                    Case "C744-"
                        If nDatiTipoModello = 1 Then
                            If NTSCDec(.Item("cu_haddregsospaltri")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_haddregsospaltri"))
                                nAlignType = 2
                            End If
                        Else
                            If NTSCDec(.Item("cu_hritenoperespr")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hritenoperespr"))
                                nAlignType = 2
                            End If
                        End If

                    Case "C745-"
                        If nDatiTipoModello = 1 Then
                            If NTSCDec(.Item("cu_haddcomaccaltri")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_haddcomaccaltri"))
                                nAlignType = 2
                            End If
                        Else
                            If NTSCDec(.Item("cu_hindensommecorr")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hindensommecorr"))
                                nAlignType = 2
                            End If
                        End If

                    Case "C746-"
                        If nDatiTipoModello = 1 Then
                            If NTSCDec(.Item("cu_haddcomimpaltri")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_haddcomimpaltri"))
                                nAlignType = 2
                            End If
                        Else
                            If NTSCDec(.Item("cu_hindenritenutop")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hindenritenutop"))
                                nAlignType = 2
                            End If
                        End If

                    Case "C747-"
                        If nDatiTipoModello = 1 Then
                            If NTSCDec(.Item("cu_haddcomsospaltri")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_haddcomsospaltri"))
                                nAlignType = 2
                            End If
                        Else
                            If NTSCDec(.Item("cu_hindenessomme")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hindenessomme"))
                                nAlignType = 2
                            End If
                        End If

                    Case "C748-"
                        If nDatiTipoModello = 1 Then
                            strText_TEMP = NTSCStr(.Item("cu_hcfpartauton")).Trim
                        Else
                            If NTSCDec(.Item("cu_hindenesritenute")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_hindenesritenute"))
                                nAlignType = 2
                            End If
                        End If

                    Case "C749-"
                        If nDatiTipoModello = 1 Then
                            strText_TEMP = NTSCStr(.Item("cu_hcfpartpressoterzi")).Trim
                        Else
                            If NTSCDec(.Item("cu_haltreindennsomme")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_haltreindennsomme"))
                                nAlignType = 2
                            End If
                        End If


                    Case "C750-"
                        If nDatiTipoModello = 1 Then
                            strText_TEMP = NTSCStr(.Item("cu_hcfpartesproprio")).Trim
                        Else
                            If NTSCDec(.Item("cu_haltreindennritenute")) <> 0 Then
                                strText_TEMP = NTSCStr(.Item("cu_haltreindennritenute"))
                                nAlignType = 2
                            End If
                        End If


                    Case "C751-"
                        ' C751 to C766 do not depend on nDatiTipoModello. When that value is not
                        ' 1, the same figures therefore appear both here and in C735 to C750.
                        strText_TEMP = NTSCStr(.Item("cu_hcfdebitoreprinc1")).Trim

                    Case "C752-"
                        If NTSCDec(.Item("cu_hsommeerogate1")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hsommeerogate1"))
                            nAlignType = 2
                        End If

                    Case "C753-"
                        If NTSCDec(.Item("cu_hritenuteoperate1")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hritenuteoperate1"))
                            nAlignType = 2
                        End If

                    Case "C754-"
                        ' Same mark rule as C738 in the model-2 branch: " X" only for "S",
                        ' otherwise blank.
                        strText_TEMP = IIf(NTSCStr(.Item("cu_hritnonoperate1")) = "S", " X", "").ToString

                    Case "C755-"
                        strText_TEMP = NTSCStr(.Item("cu_hcfdebitoreprinc2")).Trim

                    Case "C756-"
                        If NTSCDec(.Item("cu_hsommeerogate2")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hsommeerogate2"))
                            nAlignType = 2
                        End If

                    Case "C757-"
                        If NTSCDec(.Item("cu_hritenuteoperate2")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hritenuteoperate2"))
                            nAlignType = 2
                        End If

                    Case "C758-"
                        strText_TEMP = IIf(NTSCStr(.Item("cu_hritnonoperate2")) = "S", " X", "").ToString

                    Case "C759-"
                        If NTSCDec(.Item("cu_hsommecorrespr")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hsommecorrespr"))
                            nAlignType = 2
                        End If

                    Case "C760-"
                        If NTSCDec(.Item("cu_hritenoperespr")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hritenoperespr"))
                            nAlignType = 2
                        End If

                    Case "C761-"
                        If NTSCDec(.Item("cu_hindensommecorr")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hindensommecorr"))
                            nAlignType = 2
                        End If

                    Case "C762-"
                        If NTSCDec(.Item("cu_hindenritenutop")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hindenritenutop"))
                            nAlignType = 2
                        End If


                    Case "C763-"
                        If NTSCDec(.Item("cu_hindenessomme")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hindenessomme"))
                            nAlignType = 2
                        End If

                    Case "C764-"
                        If NTSCDec(.Item("cu_hindenesritenute")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_hindenesritenute"))
                            nAlignType = 2
                        End If

                    Case "C765-"
                        If NTSCDec(.Item("cu_haltreindennsomme")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_haltreindennsomme"))
                            nAlignType = 2
                        End If

                    Case "C766-"
                        If NTSCDec(.Item("cu_haltreindennritenute")) <> 0 Then
                            strText_TEMP = NTSCStr(.Item("cu_haltreindennritenute"))
                            nAlignType = 2
                        End If

                End Select

                '' tolgo spazio finale
                Select Case strBookmark
                    ' Applies in every year and model: a non-blank text of 9 characters keeps its
                    ' first 7. The blank check also keeps Mid$ from receiving a negative length on
                    ' an empty string. C708 is not listed, so its leading-space code stays whole.
                    Case "C706-", "C707-", "C709-", "C710-", "C711-", "C712-", "C713-", "C714-", "C715-", "C716-", "C717-", "C718-", "C719-", "C720-", "C721-", "C722-", "C723-"
                        If Not strText_TEMP.Trim = "" Then
                            strText_TEMP = Mid$(strText_TEMP, 1, strText_TEMP.Length - 2)
                        End If
                End Select

                ' In 2014 only C724 and C725 are cut, because they hold amounts in that year. The
                ' text columns they hold in other years are never cut, and in 2014 no bookmark
                ' from C729 onward is cut.
                If NTSCInt(dtrT.Item("cu_anno")) = 2014 Then
                    Select Case strBookmark
                        Case "C724-", "C725-"
                            If Not strText_TEMP.Trim = "" Then
                                strText_TEMP = Mid$(strText_TEMP, 1, strText_TEMP.Length - 2)
                            End If
                    End Select
                Else
                    ' Model 2 cuts the amount bookmarks C729 to C734 and the C735 to C750 amounts
                    ' of its branch. The text codes C735 and C739 and the marks C738 and C742 are
                    ' not listed.
                    If nDatiTipoModello = 2 Then
                        Select Case strBookmark
                            Case "C729-", "C730-", "C732-", "C733-", "C734-", "C736-", "C737-", "C740-", "C741-", "C743-", "C744-", "C745-", "C746-", "C747-", "C748-", "C749-", "C750-"
                                If Not strText_TEMP.Trim = "" Then
                                    strText_TEMP = Mid$(strText_TEMP, 1, strText_TEMP.Length - 2)
                                End If
                        End Select
                    Else
                        ' Reached in years other than 2014 whenever nDatiTipoModello is not 2. It
                        ' cuts the first-branch amounts in C735 to C747 and the amount bookmarks
                        ' among C751 to C766. The trimmed codes C737, C748 to C751 and C755, and
                        ' the marks C754 and C758, keep their characters.
                        Select Case strBookmark
                            Case "C729-", "C730-", "C732-", "C733-", "C734-", "C735-", "C736-", "C738-", "C739-", "C740-", "C741-", "C742-", "C743-", "C744-", "C745-", "C746-", "C747-", "C752-", "C753-", "C756-", "C757-", "C759-", "C760-", "C761-", "C762-", "C763-", "C764-", "C765-", "C766-"
                                If Not strText_TEMP.Trim = "" Then
                                    strText_TEMP = Mid$(strText_TEMP, 1, strText_TEMP.Length - 2)
                                End If
                        End Select
                    End If
                End If

            End With

            ' Pads or cuts the text to exactly nLen characters, reading the alignment chosen by
            ' the cases above.
            Select Case nAlignType


                Case 0

                    ' Keeps the first nLen characters and pads on the right. With nLen 5, "AB"
                    ' becomes "AB   " and "ABCDEFG" becomes "ABCDE".
                    sValue = Left(strText_TEMP & "".PadLeft(nLen - Len(Left(strText_TEMP, nLen))), nLen)

                Case 1

                    strText_TEMP = Right$(strText_TEMP, nLen)
                    nPosStartText = NTSCInt((nLen - Len(strText_TEMP)) / 2)
                    sValue = "".PadLeft(nPosStartText) & strText_TEMP & "".PadLeft(nLen - (Len(strText_TEMP) + nPosStartText))
                Case 2

                    ' Keeps the last nLen characters and pads on the left, so an overlong amount
                    ' loses its leading digits. With nLen 5, "1234567" gives "34567" and "12"
                    ' gives "   12".
                    strText_TEMP = Right$(strText_TEMP, nLen)
                    sValue = "".PadLeft(nLen - Len(strText_TEMP)) & strText_TEMP

            End Select

        Catch Err As Exception
            ' GestErrorCallThrow chooses between rethrowing the formatted error as NTSException
            ' and raising it as a remote event. On the second path execution reaches the Return
            ' with sValue still holding the blanks set at the start.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        Return sValue

    End Function

End Class
