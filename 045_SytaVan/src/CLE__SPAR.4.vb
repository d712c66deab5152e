' Builds a report selection formula from a relational expression whose numeric markers (1 to 15)
' each stand for one filter row, described by a value, a type code, a column and an operator.
' CreateSelectionFormula wraps CreateSelectionFormula1. Smaller helpers check an account code
' against ANAGRA for strDittaCorrente, turn * into %, and test that markers appear in ascending
' order. The Hlvl region loads hierarchy data into dsHlvl, keeps it in dsHlvlShared and attaches
' ColumnChanging/ColumnChanged handlers on TAB. Those two handlers share strPrevCelValue to skip
' writes that change nothing, and dispatch per-column hooks by reflection; HlvlApri also sets
' strDittaCorrente, which GetConto reads.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class CLE__SPAR
    Inherits CLE__BASN

    '*** Dichiarazioni e Funzioni Pubbliche ***** Inizio sezione dichiarazioni *******************'

    Overridable Function CreateSelectionFormula(ByVal strOprel As String, _
                            ByVal stredPz_Val1 As String, ByVal stredPz_Val2 As String, ByVal stredPz_Val3 As String, _
                            ByVal stredPz_Val4 As String, ByVal stredPz_Val5 As String, ByVal stredPz_Val6 As String, _
                            ByVal stredPz_Val7 As String, ByVal stredPz_Val8 As String, ByVal stredPz_Val9 As String, _
                            ByVal stredPz_Val10 As String, ByVal stredPz_Val11 As String, ByVal stredPz_Val12 As String, _
                            ByVal stredPz_Val13 As String, ByVal stredPz_Val14 As String, ByVal stredPz_Val15 As String, _
                            ByVal lPz_Tipo1 As Integer, ByVal lPz_Tipo2 As Integer, ByVal lPz_Tipo3 As Integer, _
                            ByVal lPz_Tipo4 As Integer, ByVal lPz_Tipo5 As Integer, ByVal lPz_Tipo6 As Integer, _
                            ByVal lPz_Tipo7 As Integer, ByVal lPz_Tipo8 As Integer, ByVal lPz_Tipo9 As Integer, _
                            ByVal lPz_Tipo10 As Integer, ByVal lPz_Tipo11 As Integer, ByVal lPz_Tipo12 As Integer, _
                            ByVal lPz_Tipo13 As Integer, ByVal lPz_Tipo14 As Integer, ByVal lPz_Tipo15 As Integer, _
                            ByVal strPz_Column1 As String, ByVal strPz_Column2 As String, ByVal strPz_Column3 As String, _
                            ByVal strPz_Column4 As String, ByVal strPz_Column5 As String, ByVal strPz_Column6 As String, _
                            ByVal strPz_Column7 As String, ByVal strPz_Column8 As String, ByVal strPz_Column9 As String, _
                            ByVal strPz_Column10 As String, ByVal strPz_Column11 As String, ByVal strPz_Column12 As String, _
                            ByVal strPz_Column13 As String, ByVal strPz_Column14 As String, ByVal strPz_Column15 As String, _
                            ByVal strcbPz_Op1 As String, ByVal strcbPz_Op2 As String, ByVal strcbPz_Op3 As String, _
                            ByVal strcbPz_Op4 As String, ByVal strcbPz_Op5 As String, ByVal strcbPz_Op6 As String, _
                            ByVal strcbPz_Op7 As String, ByVal strcbPz_Op8 As String, ByVal strcbPz_Op9 As String, _
                            ByVal strcbPz_Op10 As String, ByVal strcbPz_Op11 As String, ByVal strcbPz_Op12 As String, _
                            ByVal strcbPz_Op13 As String, ByVal strcbPz_Op14 As String, ByVal strcbPz_Op15 As String) As String

        ' Starts empty so that, when an error is handled without throwing, the caller gets an
        ' empty formula.
        Dim s As String = ""

        Try
            s = CreateSelectionFormula1(strOprel, _
                        stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5, _
                        stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10, _
                        stredPz_Val11, stredPz_Val12, stredPz_Val13, stredPz_Val14, stredPz_Val15, lPz_Tipo1, lPz_Tipo2, _
                        lPz_Tipo3, lPz_Tipo4, lPz_Tipo5, lPz_Tipo6, lPz_Tipo7, lPz_Tipo8, _
                        lPz_Tipo9, lPz_Tipo10, lPz_Tipo11, lPz_Tipo12, lPz_Tipo13, lPz_Tipo14, _
                        lPz_Tipo15, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, _
                        strPz_Column5, strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, _
                        strPz_Column10, strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, _
                        strPz_Column15, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5, _
                        strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10, _
                        strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15)
        Catch ex As Exception

            ' Every method here handles errors this way: when GestErrorCallThrow is true the error
            ' is rethrown as NTSException, otherwise it is raised as a remote event with the
            ' GestError text.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

        Return s

    End Function

    Overridable Function CreateSelectionFormula1(ByVal strOprel As String, _
                            ByVal stredPz_Val1 As String, ByVal stredPz_Val2 As String, ByVal stredPz_Val3 As String, _
                            ByVal stredPz_Val4 As String, ByVal stredPz_Val5 As String, ByVal stredPz_Val6 As String, _
                            ByVal stredPz_Val7 As String, ByVal stredPz_Val8 As String, ByVal stredPz_Val9 As String, _
                            ByVal stredPz_Val10 As String, ByVal stredPz_Val11 As String, ByVal stredPz_Val12 As String, _
                            ByVal stredPz_Val13 As String, ByVal stredPz_Val14 As String, ByVal stredPz_Val15 As String, _
                            ByVal lPz_Tipo1 As Integer, ByVal lPz_Tipo2 As Integer, ByVal lPz_Tipo3 As Integer, _
                            ByVal lPz_Tipo4 As Integer, ByVal lPz_Tipo5 As Integer, ByVal lPz_Tipo6 As Integer, _
                            ByVal lPz_Tipo7 As Integer, ByVal lPz_Tipo8 As Integer, ByVal lPz_Tipo9 As Integer, _
                            ByVal lPz_Tipo10 As Integer, ByVal lPz_Tipo11 As Integer, ByVal lPz_Tipo12 As Integer, _
                            ByVal lPz_Tipo13 As Integer, ByVal lPz_Tipo14 As Integer, ByVal lPz_Tipo15 As Integer, _
                            ByVal strPz_Column1 As String, ByVal strPz_Column2 As String, ByVal strPz_Column3 As String, _
                            ByVal strPz_Column4 As String, ByVal strPz_Column5 As String, ByVal strPz_Column6 As String, _
                            ByVal strPz_Column7 As String, ByVal strPz_Column8 As String, ByVal strPz_Column9 As String, _
                            ByVal strPz_Column10 As String, ByVal strPz_Column11 As String, ByVal strPz_Column12 As String, _
                            ByVal strPz_Column13 As String, ByVal strPz_Column14 As String, ByVal strPz_Column15 As String, _
                            ByVal strcbPz_Op1 As String, ByVal strcbPz_Op2 As String, ByVal strcbPz_Op3 As String, _
                            ByVal strcbPz_Op4 As String, ByVal strcbPz_Op5 As String, ByVal strcbPz_Op6 As String, _
                            ByVal strcbPz_Op7 As String, ByVal strcbPz_Op8 As String, ByVal strcbPz_Op9 As String, _
                            ByVal strcbPz_Op10 As String, ByVal strcbPz_Op11 As String, ByVal strcbPz_Op12 As String, _
                            ByVal strcbPz_Op13 As String, ByVal strcbPz_Op14 As String, ByVal strcbPz_Op15 As String) As String

        Dim lCont As Integer = 0, lCont1 As Integer = 0
        Dim strStringa As String = ""
        Dim strInput As String = ""
        Dim strSel2Rem As String = ""

        Try

            ' The result is assigned only at the end, so any handled error returns this empty
            ' string.
            CreateSelectionFormula1 = ""

            ' Old expressions used 0 for marker 10; every 0 is rewritten, so "1 AND 0" becomes "1
            ' AND 10". Strings that already contain "10" are left alone.
            If (InStr(strOprel, "0") > 0 And InStr(strOprel, "10") = 0) Then 'Gestione Vecchi Formati
                strOprel = strOprel.Replace("0", "10")
            End If
            strInput = strOprel

            ' Pass one swaps each marker for a letter placeholder, highest first, so two-digit
            ' markers go before their digits. For example, "1 OR 12" becomes "LlLl… OR" at 12,
            ' then "AaAa… OR LlLl…" at 1. Going upward would turn the 1 inside 12 into a
            ' placeholder.
            For lCont = 15 To 1 Step -1

                If InStr(strInput, NTSCStr(lCont).ToString) > 0 Then

                    strStringa = ""

                    For lCont1 = 1 To 20

                        ' The placeholder is Chr(64+n) and Chr(96+n) repeated 20 times, e.g. "Aa"
                        ' for 1 and "Oo" for 15, 40 letters in all. It holds no digits, so later
                        ' marker replacements cannot touch it.
                        strStringa = strStringa & Chr(64 + lCont) & Chr(96 + lCont)

                    Next

                    strInput = strInput.Replace(NTSCStr(lCont), strStringa)

                End If

            Next

            ' Pass two builds each marker's condition and puts it in place of that marker's
            ' placeholder, again from 15 down to 1.
            For lCont = 15 To 1 Step -1

                strSel2Rem = ""

                ' Presence is tested on strOprel, not strInput. With "12" alone, marker 1 still
                ' matches and its fragment is built, but no "Aa" placeholder exists, so the
                ' replace below does nothing.
                If InStr(strOprel, NTSCStr(lCont).ToString) > 0 Then

                    ' Branches on the type code minus 3. For example, type 8 lands in Case 5 and
                    ' types 10 and 11 land in Case 7, 8. A shifted 6, or any value outside the
                    ' listed cases, matches nothing: strSel2Rem stays empty and that condition
                    ' drops out of the formula.
                    Select Case getPz_Tipo(lCont, lPz_Tipo1, lPz_Tipo2, lPz_Tipo3, lPz_Tipo4, lPz_Tipo5, _
                                lPz_Tipo6, lPz_Tipo7, lPz_Tipo8, lPz_Tipo9, lPz_Tipo10, _
                                lPz_Tipo11, lPz_Tipo12, lPz_Tipo13, lPz_Tipo14, lPz_Tipo15) - _
                                3 ' ha fatto perdere i tipi non usati nella Tabella
                        Case 0, 1, 2, 3, 4 ' STRINGA, DURATA, DATA, ENUMERATIVO
                            ' The operator is uppercased only to test for IS NULL and IS NOT NULL.
                            ' The other branches emit getcbPz_Op's text as given.
                            Dim strOp As String = getcbPz_Op(lCont, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5, strcbPz_Op6, strcbPz_Op7, _
                                strcbPz_Op8, strcbPz_Op9, strcbPz_Op10, strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15).ToUpper
                            If strOp = "IS NULL" Then
                                ' Null tests ignore the value and wrap the braced column in
                                ' IsNull, or in Not(IsNull(...)) for IS NOT NULL.
                                strSel2Rem = " IsNull({" & getPz_Column(lCont, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5, _
                                    strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10, _
                                    strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) & "})"
                            ElseIf strOp = "IS NOT NULL" Then
                                strSel2Rem = " Not (IsNull({" & getPz_Column(lCont, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5, _
                                    strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10, _
                                    strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) & "}))"
                            ElseIf getPz_Tipo(lCont, lPz_Tipo1, lPz_Tipo2, lPz_Tipo3, lPz_Tipo4, lPz_Tipo5, _
                                lPz_Tipo6, lPz_Tipo7, lPz_Tipo8, lPz_Tipo9, lPz_Tipo10, _
                                lPz_Tipo11, lPz_Tipo12, lPz_Tipo13, lPz_Tipo14, lPz_Tipo15) = 5 Or _
                                getPz_Tipo(lCont, lPz_Tipo1, lPz_Tipo2, lPz_Tipo3, lPz_Tipo4, lPz_Tipo5, _
                                lPz_Tipo6, lPz_Tipo7, lPz_Tipo8, lPz_Tipo9, lPz_Tipo10, _
                                lPz_Tipo11, lPz_Tipo12, lPz_Tipo13, lPz_Tipo14, lPz_Tipo15) = 7 Then
                                ' Within shifted 0 to 4, unshifted types 5 and 7 pass the value
                                ' through CDblSQL. For example, column T.Q, operator ">" and value
                                ' 3 give " {T.Q} > " followed by CDblSQL's text for 3.
                                strSel2Rem = " {" & getPz_Column(lCont, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5, _
                                    strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10, _
                                    strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) & "} " & _
                                    getcbPz_Op(lCont, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5, _
                                    strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10, strcbPz_Op11, _
                                    strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) & " " & _
                                    CDblSQL(getPz_Val(lCont, stredPz_Val1, stredPz_Val2, stredPz_Val3, _
                                    stredPz_Val4, stredPz_Val5, stredPz_Val6, stredPz_Val7, stredPz_Val8, _
                                    stredPz_Val9, stredPz_Val10, stredPz_Val11, stredPz_Val12, stredPz_Val13, _
                                    stredPz_Val14, stredPz_Val15))
                            Else
                                ' For the remaining types in this group the value goes in exactly
                                ' as given, so any quoting must already be in it.
                                strSel2Rem = " {" & getPz_Column(lCont, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5, _
                                    strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10, _
                                    strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) & "} " & _
                                    getcbPz_Op(lCont, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5, _
                                    strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10, strcbPz_Op11, _
                                    strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) & " " & _
                                    getPz_Val(lCont, stredPz_Val1, stredPz_Val2, stredPz_Val3, _
                                    stredPz_Val4, stredPz_Val5, stredPz_Val6, stredPz_Val7, stredPz_Val8, _
                                    stredPz_Val9, stredPz_Val10, stredPz_Val11, stredPz_Val12, stredPz_Val13, _
                                    stredPz_Val14, stredPz_Val15)
                            End If
                        ' Shifted 5 (type 8) has the same null handling, but its value is passed
                        ' through ConvDataRpt before being appended.
                        Case 5
                            Dim strOp As String = getcbPz_Op(lCont, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5, _
                                strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10, strcbPz_Op11, _
                                strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15).ToUpper
                            If strOp = "IS NULL" Then
                                strSel2Rem = " IsNull({" & getPz_Column(lCont, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5, _
                                    strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10, _
                                    strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) & "})"
                            ElseIf strOp = "IS NOT NULL" Then
                                strSel2Rem = " Not (IsNull({" & getPz_Column(lCont, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5, _
                                    strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10, _
                                    strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) & "}))"
                            Else
                                ' The value is converted first and then appended after the column
                                ' and operator.
                                Dim strVal As String = ConvDataRpt(getPz_Val(lCont, stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5, _
                                        stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10, stredPz_Val11, stredPz_Val12, stredPz_Val13, _
                                        stredPz_Val14, stredPz_Val15))
                                strSel2Rem = " {" & getPz_Column(lCont, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5, _
                                    strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10, _
                                    strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) & "} " & _
                                    getcbPz_Op(lCont, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5, _
                                    strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10, strcbPz_Op11, _
                                    strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) & " " & _
                                    strVal
                            End If
                        Case 7, 8 ' BOOLEANO E MEMO
                            Dim strOp As String = getcbPz_Op(lCont, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5, _
                                strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10, strcbPz_Op11, _
                                strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15).ToUpper
                            If strOp = "IS NULL" Then
                                strSel2Rem = " IsNull({" & getPz_Column(lCont, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5, _
                                    strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10, _
                                    strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) & "})"
                            ElseIf strOp = "IS NOT NULL" Then
                                strSel2Rem = " Not (IsNull({" & getPz_Column(lCont, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5, _
                                    strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10, _
                                    strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) & "}))"
                            Else
                                ' Shifted types 7 and 8 wrap the value in single quotes; any single
                                ' quote inside the value is doubled.
                                strSel2Rem = " {" & getPz_Column(lCont, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5, _
                                    strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10, _
                                    strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) & "} " & _
                                    getcbPz_Op(lCont, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5, _
                                    strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10, strcbPz_Op11, _
                                    strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) & " '" & _
                                    getPz_Val(lCont, stredPz_Val1, stredPz_Val2, stredPz_Val3, _
                                    stredPz_Val4, stredPz_Val5, stredPz_Val6, stredPz_Val7, stredPz_Val8, _
                                    stredPz_Val9, stredPz_Val10, stredPz_Val11, stredPz_Val12, stredPz_Val13, _
                                    stredPz_Val14, stredPz_Val15).Replace("'", "''") & "'"
                            End If
                    End Select

                    ' Rebuilds the pass-one placeholder for this marker character by character. It
                    ' must match pass one exactly or the replace below finds nothing.
                    strStringa = ""

                    For lCont1 = 1 To 20

                        strStringa = strStringa & Chr(64 + lCont) & Chr(96 + lCont)

                    Next

                    ' Every occurrence of the placeholder gets the fragment, so a marker used
                    ' twice yields its condition twice.
                    strInput = strInput.Replace(strStringa, strSel2Rem)

                End If

            Next
            ' Every CR LF in the result becomes the text ' + chr(13) + chr(10) + '. Inside a
            ' quoted value, 'a<CRLF>b' becomes 'a' + chr(13) + chr(10) + 'b'.
            strInput = strInput.Replace(vbCrLf, "' + chr(13) + chr(10) + '")
            CreateSelectionFormula1 = strInput

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

        ' Also reached after a handled error, with the result still the empty string set at the
        ' start.
        Exit Function

    End Function

    ''' <summary>
    ''' Returns True only when oCldSpar.ValCodiceDb accepts strConto in ANAGRA for strDittaCorrente,
    ''' which HlvlApri sets.
    ''' </summary>
    Overridable Function GetConto(ByVal strConto As String) As Boolean

        Dim strErr As String = ""
        Dim tb As DataTable = Nothing

        Try

            ' strErr and tb are filled by ValCodiceDb but not read afterwards; only its Boolean
            ' result decides the answer.
            If oCldSpar.ValCodiceDb(strConto, strDittaCorrente, "ANAGRA", "N", strErr, tb, "", "", "") Then

                GetConto = True

            Else

                GetConto = False

            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

        ' After a handled error the result keeps its default, False.
        Exit Function

    End Function

    '------------------------------------------------------------------
    'GLI * nel filtro utente devono essere interpretati come %
    '------------------------------------------------------------------
    Overridable Function ConvertLikeJolly(ByVal strValore As String) As String

        Try

            ' A Nothing argument fails on Replace and lands in the Catch, which returns an empty
            ' string.
            ConvertLikeJolly = strValore.Replace("*", "%")

        Catch ex As Exception

            ConvertLikeJolly = ""
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Checks that markers 1 to 14 first appear in ascending order. Empty or blank text passes, and
    ''' a disorder raises a translated warning event and returns False.
    ''' </summary>
    Overridable Function ControllaCoerenzaWhere(ByVal strWhere As String) As Boolean

        Dim c As Integer = 0, index As Integer = -1, last_index As Integer = -1

        Try

            ' Blank text passes straight away; a Nothing argument fails on Trim and, when handled,
            ' returns False.
            If strWhere.Trim = "" Then Return True
            For c = 1 To 14
                ' Marker 10 is searched as "0", matching the old format handled in
                ' CreateSelectionFormula1. IndexOf finds only the first occurrence, so "1" can
                ' match inside "11".
                index = strWhere.IndexOf(IIf(c = 10, 0, c).ToString)
                If index >= 0 Then
                    ' Only markers present are compared with the last one found. For "2 AND 1", 1
                    ' is at 6 and then 2 at 0, which is below 6, so the check fails. Marker 15 is
                    ' never examined.
                    If index < last_index Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129144163271845703, "ATTENZIONE: i marcatori numerici nei filtri utente non sono in progressione. Elaborazione interrotta.")))
                        Return False
                    End If
                    last_index = index
                End If
            Next
            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

        ' After a handled error the result keeps its default, False.
        Exit Function

    End Function

#Region "Gestione Csk Gerarchie Piano dei conti"

    ''' <summary>
    ''' Loads hierarchy rows for strDitta into dsHlvl, fills default values for TAB from the
    ''' database, and attaches the column-change handlers. Returns False when loading fails or an
    ''' error is handled.
    ''' </summary>
    Overridable Function HlvlApri(ByVal strDitta As String, ByRef dsHlvl As DataSet) As Boolean

        Dim b As Boolean = False
        Dim intStart As Integer
        Dim strCampo As String

        Try

            strDittaCorrente = strDitta
            ' Keeps the text after the first dot of strHlvlCampo, so "T.C" gives "C". With no dot,
            ' InStr returns 0 and Mid from 1 keeps the whole string.
            intStart = InStr(strHlvlCampo, ".")
            strCampo = Mid(strHlvlCampo, intStart + 1, Len(strHlvlCampo))
            b = oCldSpar.GetHlvlData(strDitta, strCampo, strHlvlTabella, dsHlvl)
            ' On a failed load nothing is stored and no handlers are attached.
            If Not b Then HlvlApri = False : Exit Function
            oCldSpar.SetTableDefaultValueFromDB("TAB", dsHlvl)
            ' The handlers are attached to dsHlvlShared's TAB table, the same DataSet instance the
            ' caller passed in dsHlvl.
            dsHlvlShared = dsHlvl
            AddHandler dsHlvlShared.Tables("TAB").ColumnChanging, AddressOf HlvlBeforeColUpdate
            AddHandler dsHlvlShared.Tables("TAB").ColumnChanged, AddressOf HlvlAfterColUpdate
            HlvlApri = True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

        ' After a handled error the result keeps its default, False.
        Exit Function

    End Function

    ''' <summary>
    ''' Runs before a TAB cell changes. An unchanged value is recorded as "COLUMN;" in
    ''' strPrevCelValue so HlvlAfterColUpdate can skip it.
    ''' </summary>
    Overridable Sub HlvlBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErr As String = ""
        Dim m As System.Reflection.MethodInfo

        Try

            ' Values are compared as strings through ValoriUguali. A match leaves CheckCellaShort
            ' and the per-column hook out, and just leaves the marker.
            If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            If Not CheckCellaShort(e, strErr) Then
                ' A validation failure is thrown inside the Try, so it goes through the same error
                ' handling. Only when that rethrows does the failure leave the handler and reach
                ' the code setting the cell.
                Throw New NTSException(oApp.Tr(Me, 128327000178518319, strErr))
            End If
            ' Looks up a public method named HlvlBeforeColUpdate_ plus the lowercase column name
            ' on the runtime type, so a derived class can add per-column checks.
            m = Me.GetType.GetMethod("HlvlBeforeColUpdate_" & e.Column.ColumnName.ToLower)
            If m IsNot Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' Runs after a TAB cell changes. It consumes the marker left by HlvlBeforeColUpdate, or else
    ''' records the change, notifies listeners and runs the per-column hook.
    ''' </summary>
    Overridable Sub HlvlAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim m As System.Reflection.MethodInfo

        Try

            ' Removes only the first "COLUMN;" marker for this column and exits, so an unchanged
            ' write neither sets bHasChanges nor raises GRIAGG.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove( _
                                    strPrevCelValue.IndexOf( _
                                    e.Column.ColumnName.ToUpper & ";"), _
                                    e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If
            bHasChanges = True
            ' The GRIAGG event carries the table and column names joined by §.
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            ' The row's pending edit is ended before the per-column hook runs.
            e.Row.EndEdit()
            e.Row.EndEdit()

            ' Same reflection lookup as the before-update handler, using the prefix
            ' HlvlAfterColUpdate_.
            m = Me.GetType.GetMethod("HlvlAfterColUpdate_" & e.Column.ColumnName.ToLower)
            If m IsNot Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

        Exit Sub

    End Sub

#End Region

    '*** Dichiarazioni e Funzioni Pubbliche ***** Fine sezione dichiarazioni ********************'

End Class
