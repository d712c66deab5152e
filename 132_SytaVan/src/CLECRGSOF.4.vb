' Column-change handlers for the body rows of a document keep each row's derived columns in step
' when the user edits the article code, phase, unit of measure, package count (ec_colli), quantity
' or the three measures. The code handler looks the article up through GetMemDttArti and then
' reads dttArti row 0 to fill units, kit, phase, VAT, descriptions and per-quantity data. Each
' package, unit or measure change recomputes ec_quant through ConvQuantUMP on oCleComm cast to
' CLELBMENU. Two shared flags prevent re-entry: bInValidazCodart makes the unit handler return
' early, and bInValidazQuant makes the package handler return early. Every handler routes
' exceptions through GestErrorCallThrow, which decides between throwing and raising a remote
' event.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports SytaVan.CLN_SQL
Imports SytaVan.CLU_REP
Partial Public Class CLECRGSOF
    Inherits CLE__BASN

    ''' <summary>
    ''' Returns False without touching the row when the code is blank or the article is not found,
    ''' and True once every article-derived column is set. The three trailing Boolean parameters are
    ''' not read in this body.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_codart_STD(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs, ByVal bUsaMagStockArticolo As Boolean, ByVal bPrioritaCodeseArticolo As Boolean, ByVal bBD_CodArfo As Boolean) As Boolean
        Dim dtrMag As DataRow
        Dim dttMag As New DataTable
        dtrMag = Nothing
        Dim strTmp As String = ""
        Dim strMessage As String = ""
        Dim strCodmag As String = ""
        Dim dblQtaxUMP As Decimal = 0
        Dim strUmd As String = ""

        Dim strDescrArtLng As String = ""
        Dim strDesintArtLng As String = ""
        Dim strNoteArtLng As String = ""
        Dim QUANT As Decimal = 0

        Try
            ' Assigning ec_unmis further down fires the ec_unmis handler, which returns at once
            ' while this flag is True, so conversion is done only here. The Finally block clears
            ' it on every exit, early returns included.
            bInValidazCodart = True
            If NTSCStr(e.Row("ec_codart")).Trim = "" Then Return False

            If GetMemDttArti(e.Row("ec_codart").ToString).Rows.Count = 0 Then
                Return False
            End If

            ' Held False for the whole validation and set back to True in Finally, even when the
            ' code is blank or unknown.
            bEndEditEC = False
            e.Row("ec_ump") = dttArti.Rows(0)("ar_unmis")    'c_urp is hidden
            ' Codes "D" and "M" always take the primary unit. Any other code picks the unit named
            ' by ar_umdapr: P primary, S second unit, C ar_confez2, Q ar_um4, and anything else
            ' primary.
            If e.Row("ec_codart").ToString <> "D" And e.Row("ec_codart").ToString <> "M" Then
                strUmd = dttArti.Rows(0)("ar_umdapr").ToString

                Select Case strUmd
                    Case "P"
                        e.Row("ec_unmis") = dttArti.Rows(0)("ar_unmis").ToString
                    ' For S, C and Q a blank alternative unit leaves ec_unmis as it was before. It
                    ' is replaced only by the blank check below, so a stale non-empty unit from
                    ' the previous article can survive.
                    Case "S"
                        If dttArti.Rows(0)("ar_unmis2").ToString.Trim <> "" Then
                            e.Row("ec_unmis") = dttArti.Rows(0)("ar_unmis2").ToString
                        End If
                    Case "C"
                        If dttArti.Rows(0)("ar_confez2").ToString.Trim <> "" Then
                            e.Row("ec_unmis") = dttArti.Rows(0)("ar_confez2").ToString
                        End If
                    Case "Q"
                        If dttArti.Rows(0)("ar_um4").ToString.Trim <> "" Then
                            e.Row("ec_unmis") = dttArti.Rows(0)("ar_um4").ToString
                        End If
                    Case Else
                        e.Row("ec_unmis") = dttArti.Rows(0)("ar_unmis").ToString
                End Select
            Else
                e.Row("ec_unmis") = dttArti.Rows(0)("ar_unmis")
            End If

            ' Fallback to the primary unit. Example: ar_umdapr "S", ar_unmis2 blank and ec_unmis
            ' empty gives ec_unmis = ar_unmis.
            If NTSCStr(e.Row("ec_unmis")) = "" Then
                e.Row("ec_unmis") = dttArti.Rows(0)("ar_unmis")
            End If

            ' A blank kit type also resets the kit row link ec_ktriga to 0.
            e.Row("ec_flkit") = dttArti.Rows(0)("ar_tipokit")
            If NTSCStr(dttArti.Rows(0)("ar_tipokit")).Trim = "" Then
                e.Row("ec_ktriga") = 0
            End If

            ' The result of GestioneUMPrezzo for this article and chosen unit is stored as the
            ' flag "S" or "N".
            If CType(oCleComm, CLELBMENU).GestioneUMPrezzo(bGestionePrezzi, "BSCRGSOF", "!", False, e.Row("ec_codart").ToString, e.Row("ec_unmis").ToString,
                                                       strDittaCorrente) Then
                e.Row("ec_umprz") = "S"
            Else
                e.Row("ec_umprz") = "N"
            End If
            ' Quantity is recomputed only when packages are already set. A failed conversion
            ' zeroes ec_quant, and any message in strTmp is raised even when conversion succeeded.
            If NTSCDec(e.Row("ec_colli").ToString) <> 0 Then
                If CType(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, e.Row("ec_codart").ToString,
                                                           e.Row("ec_unmis").ToString, NTSCDec(e.Row("ec_colli")), NTSCDec(e.Row("ec_misura1")),
                                                           NTSCDec(e.Row("ec_misura2")), NTSCDec(e.Row("ec_misura3")),
                                                           dblQtaxUMP, False, strTmp, oApp.NDecQta) Then
                    e.Row("ec_quant") = dblQtaxUMP
                Else
                    e.Row("ec_quant") = 0
                End If
                If strTmp <> "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", strTmp))
                End If
            End If

            ' The article's VAT code is copied only when the header's et_codese is 0. This needs
            ' dttET to hold at least one row.
            If NTSCInt(dttET.Rows(0)("et_codese").ToString) = 0 Then
                e.Row("ec_codiva") = dttArti.Rows(0)("ar_codiva")
            End If

            ' Phases: "N" forces phase 0, and any other value ends with ec_fase equal to the
            ' article's ar_ultfase.
            If dttArti.Rows(0)("ar_gesfasi").ToString = "N" Then
                e.Row("ec_fase") = 0
            Else
                If NTSCInt(e.Row("ec_fase")) = NTSCInt(dttArti.Rows(0)("ar_ultfase")) Then
                    e.Row("ec_fase") = 0
                End If
                e.Row("ec_fase") = dttArti.Rows(0)("ar_ultfase")
            End If

            ' A per-quantity of 0, or any value NTSCInt turns into 0, is stored as 1. Example:
            ' ar_perqta 0 gives ec_perqta 1, and 1000 stays 1000.
            e.Row("ec_perqta") = dttArti.Rows(0)("ar_perqta")
            If NTSCInt(dttArti.Rows(0)("ar_perqta")) = 0 Then e.Row("ec_perqta") = 1
            ' The family code is overwritten only when the article has one, so an empty ar_famprod
            ' keeps the row's previous value.
            If dttArti.Rows(0)("ar_famprod").ToString <> "" Then e.Row("ec_codcfam") = dttArti.Rows(0)("ar_famprod")

            'ELEMENTO AGGIUNTO PER VERIFICARE SE PRENDERE GLI STESSO LA FASE
            e.Row("xxo_gesfasi") = dttArti.Rows(0)("ar_gesfasi")

            ' Article texts come first. When a language table is set (nTabling > 0) and
            ' TrovaCodartDescrLingua finds a translation, all three are replaced by the translated
            ' ones.
            e.Row("ec_descr") = dttArti.Rows(0)("ar_descr")
            e.Row("ec_desint") = dttArti.Rows(0)("ar_desint")
            e.Row("ec_note") = dttArti.Rows(0)("ar_note")

            If nTabling > 0 Then
                If CType(oCleComm, CLELBMENU).TrovaCodartDescrLingua(strDittaCorrente, e.Row("ec_codart").ToString, nTabling, strDescrArtLng, strDesintArtLng, strNoteArtLng) Then
                    e.Row("ec_descr") = strDescrArtLng
                    e.Row("ec_desint") = strDesintArtLng
                    e.Row("ec_Note") = strNoteArtLng
                End If
            End If

            'Aggiunto controllo per non scrivere la ufp nel file note
            If dttArti.Rows(0)("ar_pesoca").ToString = "1" Then
                e.Row("ec_note") = ""
            End If

            ' The first flag is True only for articles whose ar_gesfasi is "N". The article's
            ' ar_clascon and the class nClscan are passed along.
            SettaCondCommerciali((dttArti.Rows(0)("ar_gesfasi").ToString = "N"), True, e.Row, NTSCInt(dttArti.Rows(0)("ar_clascon")), nClscan)

            ' Passed False here, while the unit handler passes True.
            RiportaMisuraDaArtico(e.Row, False)
            If strMessage <> "" Then
                ThrowRemoteEvent(New NTSEventArgs(strMessage.Substring(0, strMessage.Length - 1), ""))
            End If

            Return True
        Catch ex As Exception
            ' GestErrorCallThrow picks the error path: either wrap the formatted error in
            ' NTSException and throw, or raise it as a remote event and leave with the default
            ' False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        Finally
            ' Runs on every exit path, so both flags are restored even after the early returns for
            ' a blank or unknown code.
            bInValidazCodart = False
            bEndEditEC = True
        End Try
    End Function
    ''' <summary>
    ''' A phase change does no conversion; it only calls SettaCondCommerciali with fixed arguments
    ''' (True, False, 0, 0).
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_fase(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Try
            SettaCondCommerciali(True, False, e.Row, 0, 0)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try

    End Function
    ''' <summary>
    ''' Recomputes ec_quant after a unit change. It does nothing while the code handler is running,
    ''' because that handler sets the unit and converts on its own.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_unmis(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim dblQtaxUMP As Decimal = 0
        Dim strMessage As String = ""
        Dim dblColli As Decimal = 0
        Try

            If bInValidazCodart Then Return True

            ' Rows without a real article (codes "D", "M" or blank) have no primary unit to look
            ' up, so ec_ump simply follows the entered unit.
            If e.Row("ec_codart").ToString = "D" Or e.Row("ec_codart").ToString = "M" Or NTSCStr(e.Row("ec_codart")).Trim = "" Then
                e.Row("ec_ump") = e.Row("ec_unmis")    'c_urp is hidden
            End If

            If e.Row("ec_codart").ToString = "D" Or e.Row("ec_codart").ToString = "M" Or NTSCStr(e.Row("ec_codart")).Trim = "" Then
                ' The empty Then branch keeps a typed quantity when packages are 0. Example: quant
                ' 5 with colli 0 stays 5, but colli 3 sets quant to 3.
                If NTSCDec(e.Row("ec_quant")) <> 0 And NTSCDec(e.Row("ec_colli")) = 0 Then
                Else
                    e.Row("ec_quant") = e.Row("ec_colli")
                End If
            Else
                ' For real articles, packages and measures are converted into the primary-unit
                ' quantity, and a failed conversion gives 0.
                If CType(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, e.Row("ec_codart").ToString,
                                                           e.Row("ec_unmis").ToString, NTSCDec(e.Row("ec_colli")), NTSCDec(e.Row("ec_misura1")),
                                                           NTSCDec(e.Row("ec_misura2")), NTSCDec(e.Row("ec_misura3")),
                                                           dblQtaxUMP, False, strMessage, oApp.NDecQta) Then
                    e.Row("ec_quant") = dblQtaxUMP
                Else
                    e.Row("ec_quant") = 0
                End If
                ' Raised here even when strMessage is empty, unlike the other handlers, which
                ' check for an empty message first.
                ThrowRemoteEvent(New NTSEventArgs("", strMessage))
            End If

            ' A blank code also passes this test. Commercial conditions are then reapplied only
            ' when bGestionePrezzi is set.
            If e.Row("ec_codart").ToString <> "D" And e.Row("ec_codart").ToString <> "M" Then
                If bGestionePrezzi Then SettaCondCommerciali(True, False, e.Row, 0, 0)
            End If
            RiportaMisuraDaArtico(e.Row, True)

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try

    End Function
    ''' <summary>
    ''' Recomputes ec_quant after the package count changes, using the current unit and the three
    ''' measures.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_colli(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim dblQtaxUMP As Decimal = 0
        Dim strMessage As String = ""
        Try
            ' Returns without converting while the quantity handler holds bInValidazQuant.
            If bInValidazQuant Then Return True
            ' A missing code or unit, or an article not found, returns True and leaves the row
            ' unchanged.
            If e.Row("ec_codart").ToString = "" Or e.Row("ec_unmis").ToString = "" Then Return True
            If GetMemDttArti(CLN__STD.NTSCStr(e.Row("ec_codart"))).Rows.Count = 0 Then
                Return True
            End If
            ' For "D" and "M" rows packages and quantity are the same number, so it is copied one
            ' to one.
            If e.Row("ec_codart").ToString = "D" Or e.Row("ec_codart").ToString = "M" Then
                e.Row("ec_quant") = e.Row("ec_colli")
            Else
                If CType(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, e.Row("ec_codart").ToString,
                                                           e.Row("ec_unmis").ToString, NTSCDec(e.Row("ec_colli")), NTSCDec(e.Row("ec_misura1")),
                                                           NTSCDec(e.Row("ec_misura2")), NTSCDec(e.Row("ec_misura3")),
                                                           dblQtaxUMP, False, strMessage, oApp.NDecQta) Then
                    e.Row("ec_quant") = dblQtaxUMP
                Else
                    e.Row("ec_quant") = 0
                End If
                If strMessage <> "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", strMessage))
                End If
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try

    End Function
    ''' <summary>
    ''' Reapplies commercial conditions after a quantity change. The flag set on entry makes the
    ''' package handler skip conversion until it is cleared.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_quant(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim dblQtaxUMP As Decimal = 0
        Dim dblColli As Decimal = 0
        Dim strMessage As String = ""

        Try
            ' Cleared on each path out: the unknown-article return, normal completion and the
            ' Catch block.
            bInValidazQuant = True
            If e.Row("ec_codart").ToString <> "" And e.Row("ec_unmis").ToString <> "" Then
                ' Both tests are evaluated because Or does not short-circuit, so GetMemDttArti is
                ' called even for a code of spaces. Either failure returns False.
                If GetMemDttArti(e.Row("ec_codart").ToString).Rows.Count = 0 Or
                    NTSCStr(e.Row("ec_codart")).Trim = "" Then
                    bInValidazQuant = False
                    Return False
                End If
                ' The flags passed are whether the price and discount per-quantity settings differ
                ' from 1. Example: nPrperqta 1 and nScperqta 100 give False, True.
                SettaCondCommerciali(nPrperqta <> 1,
                                     nScperqta <> 1, e.Row, NTSCInt(dttArti.Rows(0)("ar_clascon")), nClscan)
            End If
            bInValidazQuant = False

            Return True
        Catch ex As Exception
            bInValidazQuant = False
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try

    End Function

    ''' <summary>
    ''' Recomputes ec_quant after the first measure changes. "D" and "M" rows are skipped because
    ''' they carry no conversion data.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_misura1(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim dblQtaxUMP As Decimal = 0
        Dim strMessage As String = ""
        Dim bOkConv As Boolean = False

        Try

            If e.Row("ec_codart").ToString = "D" Or e.Row("ec_codart").ToString = "M" Then Return True
            ' Unlike the package handler, this one passes bOkConv. ec_quant is overwritten only
            ' when the call succeeds and bOkConv comes back True, so a successful call with
            ' bOkConv False keeps the old quantity, and a failed call sets 0.
            If CType(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, e.Row("ec_codart").ToString,
                                                       e.Row("ec_unmis").ToString, NTSCDec(e.Row("ec_colli")), NTSCDec(e.Row("ec_misura1")),
                                                       NTSCDec(e.Row("ec_misura2")), NTSCDec(e.Row("ec_misura3")),
                                                       dblQtaxUMP, bOkConv, strMessage, oApp.NDecQta) Then
                If bOkConv Then
                    e.Row("ec_quant") = dblQtaxUMP
                End If
            Else
                e.Row("ec_quant") = 0
            End If
            If strMessage <> "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strMessage))
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try

    End Function
    ''' <summary>
    ''' Same rules as the first measure: "D" and "M" rows are skipped, and ec_quant changes only on
    ''' success with bOkConv True, or becomes 0 on failure.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_misura2(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim dblQtaxUMP As Decimal = 0
        Dim strMessage As String = ""
        Dim bOkConv As Boolean = False


        Try
            If e.Row("ec_codart").ToString = "D" Or e.Row("ec_codart").ToString = "M" Then Return True
            If CType(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, e.Row("ec_codart").ToString,
                                                       e.Row("ec_unmis").ToString, NTSCDec(e.Row("ec_colli")), NTSCDec(e.Row("ec_misura1")),
                                                       NTSCDec(e.Row("ec_misura2")), NTSCDec(e.Row("ec_misura3")),
                                                       dblQtaxUMP, bOkConv, strMessage, oApp.NDecQta) Then
                If bOkConv Then
                    e.Row("ec_quant") = dblQtaxUMP
                End If
            Else
                e.Row("ec_quant") = 0
            End If
            If strMessage <> "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strMessage))
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try

    End Function
    ''' <summary>
    ''' Same rules as the other two measures, triggered by the third one. A blank code is not
    ''' filtered here and goes straight to ConvQuantUMP.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_misura3(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim dblQtaxUMP As Decimal = 0
        Dim strMessage As String = ""
        Dim bOkConv As Boolean = False


        Try
            If e.Row("ec_codart").ToString = "D" Or e.Row("ec_codart").ToString = "M" Then Return True
            If CType(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, e.Row("ec_codart").ToString,
                                                       e.Row("ec_unmis").ToString, NTSCDec(e.Row("ec_colli")), NTSCDec(e.Row("ec_misura1")),
                                                       NTSCDec(e.Row("ec_misura2")), NTSCDec(e.Row("ec_misura3")),
                                                       dblQtaxUMP, bOkConv, strMessage, oApp.NDecQta) Then
                If bOkConv Then
                    e.Row("ec_quant") = dblQtaxUMP
                End If
            Else
                e.Row("ec_quant") = 0
            End If
            ' Non-empty conversion messages are raised as a remote event for the caller to show.
            If strMessage <> "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strMessage))
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try

    End Function


    End Class
