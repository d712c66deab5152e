' Supplies the text for each bookmark of a PDF form page and forwards a master-data update to the
' data layer. GeneraPdf_SostituisciTestoTU is called once per bookmark. It picks a value from the
' header table, from the progressive number, or from one of the first three rows of the detail
' table. It also reports an alignment code through nAllign. Both methods handle errors the same
' way: GestErrorCallThrow decides whether to rethrow them as NTSException or raise them as a
' remote event.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports System.Math
Imports SytaVan.CLN_SQL.CLE__SQL
Imports solnonex.pds

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

    '------------------------------------------------------------------------------------------------------------
    'Stampa su PDF--------------------------------------------------------------------------------
    Public Overridable Function GeneraPdf_SostituisciTestoTU(ByVal strBookmark As String, ByVal nLen As Integer, ByRef nAllign As Integer, _
                                                      ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable, ByVal nProg As Integer) As String

        ' The result starts empty, so an unknown bookmark, or a bookmark whose detail row does not
        ' exist, produces an empty string rather than Nothing.
        GeneraPdf_SostituisciTestoTU = ""

        Try
            ' nAllign is ByRef and is reset on every call, so a 2 left over from a previous
            ' bookmark never carries over; only the bookmarks below that set it explicitly return
            ' 2.
            nAllign = 0
            Select Case strBookmark
                Case "C001-"
                    ' The header table must have at least one row; if it is empty, Rows(0) throws
                    ' and the Catch block handles it.
                    GeneraPdf_SostituisciTestoTU = NTSCStr(dttTesta.Rows(0)("spt_codfis"))
                Case "C002-"
                    ' The progressive number comes from the caller, not from either table, so the
                    ' same template can be filled with different page numbers.
                    GeneraPdf_SostituisciTestoTU = GeneraPdf_AddSpaceSep(nProg.ToString)
                    nAllign = 2
                Case "C003-"
                    ' Bookmarks C003 to C015 map one-to-one to the same-named columns of detail
                    ' row 0. Row 0 is read without a count check, so an empty detail table throws
                    ' here.
                    GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(0)("C003"))
                Case "C004-"
                    GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(0)("C004"))
                Case "C005-"
                    ' Dates are written as ddMMyyyy, so 5 March 2021 gives "05032021" before
                    ' spacing. The value 1 January 1900 gives "01011900", which is replaced by an
                    ' empty string, so that date prints as a blank field.
                    GeneraPdf_SostituisciTestoTU = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(0)("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                Case "C006-"
                    GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(0)("C006"))
                Case "C007-"
                    GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(0)("C007"))
                Case "C008-"
                    GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(0)("C008"))
                Case "C009-"
                    ' A C009 value of "0" is blanked, while any other value prints as is. IIf
                    ' evaluates both branches and returns Object, which is why the result is
                    ' converted with ToString.
                    GeneraPdf_SostituisciTestoTU = IIf(NTSCStr(dttQuadro.Rows(0)("C009")) <> "0", NTSCStr(dttQuadro.Rows(0)("C009")), "").ToString
                Case "C010-"
                    GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(0)("C010"))
                Case "C011-"
                    GeneraPdf_SostituisciTestoTU = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(0)("C011")).ToString("ddMMyyyy").Replace("01011900", ""))
                Case "C012-"
                    GeneraPdf_SostituisciTestoTU = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(0)("C012")).ToString("ddMMyyyy").Replace("01011900", ""))
                Case "C013-"
                    GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(0)("C013"))
                Case "C014-"
                    GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(0)("C014"))
                    nAllign = 2
                Case "C015-"
                    GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(0)("C015"))
                    nAllign = 2

                Case "C016-"
                    ' Bookmarks C016 to C028 repeat the C003 to C015 layout for detail row 1,
                    ' shifted by 13; for example, C020 takes row 1's C007. The Count > 1 guard
                    ' leaves them empty when only one row exists.
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(1)("C003"))
                    End If
                Case "C017-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(1)("C004"))
                    End If
                Case "C018-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoTU = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(1)("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C019-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(1)("C006"))
                    End If
                Case "C020-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(1)("C007"))
                    End If
                Case "C021-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(1)("C008"))
                    End If
                Case "C022-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoTU = IIf(NTSCStr(dttQuadro.Rows(1)("C009")) <> "0", NTSCStr(dttQuadro.Rows(1)("C009")), "").ToString
                    End If
                Case "C023-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(1)("C010"))
                    End If
                Case "C024-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoTU = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(1)("C011")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C025-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoTU = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(1)("C012")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C026-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(1)("C013"))
                    End If
                Case "C027-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(1)("C014"))
                        ' This matches row 0's C014 case: the column that returns alignment 2 is
                        ' the same in every row block.
                        nAllign = 2
                    End If
                Case "C028-"
                    If dttQuadro.Rows.Count > 1 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(1)("C015"))
                        nAllign = 2
                    End If



                Case "C029-"
                    ' Bookmarks C029 to C041 cover detail row 2 with the same 13-code shift, so
                    ' C033 reads row 2's C007. The Count > 2 guard blanks them when there are
                    ' fewer than three rows. Rows after the third are never read by this method.
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(2)("C003"))
                    End If
                Case "C030-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(2)("C004"))
                    End If
                Case "C031-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoTU = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(2)("C005")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C032-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(2)("C006"))
                    End If
                Case "C033-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(2)("C007"))
                    End If
                Case "C034-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(2)("C008"))
                    End If

                Case "C035-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoTU = IIf(NTSCStr(dttQuadro.Rows(2)("C009")) <> "0", NTSCStr(dttQuadro.Rows(2)("C009")), "").ToString
                    End If

                Case "C036-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(2)("C010"))
                    End If
                Case "C037-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoTU = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(2)("C011")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If

                Case "C038-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoTU = GeneraPdf_AddSpaceSep(NTSCDate(dttQuadro.Rows(2)("C012")).ToString("ddMMyyyy").Replace("01011900", ""))
                    End If
                Case "C039-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(2)("C013"))
                    End If
                Case "C040-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(2)("C014"))
                        nAllign = 2
                    End If

                Case "C041-"
                    If dttQuadro.Rows.Count > 2 Then
                        GeneraPdf_SostituisciTestoTU = NTSCStr(dttQuadro.Rows(2)("C015"))
                        nAllign = 2
                    End If


            End Select

        Catch Err As Exception
            ' An exception is raised before any assignment completes, so if the error is not
            ' rethrown, the function returns the empty default set at the start.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ' In the non-throw path the error is only raised as a remote event, and execution
                ' continues in the caller as if the call had succeeded.
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when the data-layer call finishes without an exception. If the error is
    ''' reported as a remote event instead of thrown, the function falls through and returns the
    ''' Boolean default, False.
    ''' </summary>
    Public Overridable Function AggiornaAnagrafiche() As Boolean
        Try
            ' All inputs come from class state: strDittaCorrente, lIdelab, bModuloANG and
            ' bAggiornaDaANASTO must already be set before this is called, since nothing is passed
            ' in.
            oCldSpes.AggiornaAnagrafiche(strDittaCorrente, lIdelab, bModuloANG, bAggiornaDaANASTO)
            AggiornaAnagrafiche = True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

End Class
