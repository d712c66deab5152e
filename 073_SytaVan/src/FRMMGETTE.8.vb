' Supports a label form. It turns prices into a coded string after an item code, checks the print
' options before printing, and reads the call parameter that says where the form was opened from.
' RiceviParametri fills form and oCleEtte fields for the rest of the class to use: the source
' flags, the item code, the quantities, the document key and the size/quantity table. Every method
' sends its exceptions to GestError and then returns a fallback value.
Imports SytaVan.CLN__STD

Partial Public Class FRMMGETTE
    Inherits FRM__CHIL

    ' identificano i 4 possibili tipi di richiamo con caratteristiche diverse
    
    ''' <summary>
    ''' Codes the price as decimals, then ".", then integer part, after the item code. For example
    ''' 12.34 becomes "code/34.12" and 123.45 becomes "code/45.123", 1234.56 "code/56.1234".
    ''' </summary>
    Public Overridable Function PrezzoCriptato(ByVal dValore As Decimal, ByVal dValcar As Decimal, _
                                   ByVal strCodart As String) As String
        Try

            Dim strDesRet As String
            ' Fallback result, kept only if no length branch below matches.
            strDesRet = strCodart & "/00.0"
            ' The "###0.00" pattern always gives exactly two decimals, so the last two characters
            ' are the cents. The decimal separator is the one character before them. It is
            ' dropped, and "." is always written in its place.
            Dim strPrezz As String = Format(dValore, "###0.00")
            Dim strValca As String = Format(dValcar, "###0.00")
            If dValcar = 0 Then
                If Len(strPrezz) = 3 Then
                    strDesRet = strCodart & "/" & Mid(strPrezz, 3, 1) & Mid(strPrezz, 4, 1) & "." & Mid(strPrezz, 1, 1)
                ElseIf Len(strPrezz) = 4 Then
                    ' With 4 characters, e.g. 1.23 gives "1.23": characters 3 and 4 are "23" and
                    ' character 1 is "1", so the result is "code/23.1".
                    strDesRet = strCodart & "/" & Mid(strPrezz, 3, 1) & Mid(strPrezz, 4, 1) & "." & Mid(strPrezz, 1, 1)
                ElseIf Len(strPrezz) = 5 Then
                    strDesRet = strCodart & "/" & Mid(strPrezz, 4, 1) & Mid(strPrezz, 5, 1) & "." & Mid(strPrezz, 1, 1) & Mid(strPrezz, 2, 1)
                ElseIf Len(strPrezz) = 6 Then
                    strDesRet = strCodart & "/" & Mid(strPrezz, 5, 1) & Mid(strPrezz, 6, 1) & "." & Mid(strPrezz, 1, 1) & Mid(strPrezz, 2, 1) & Mid(strPrezz, 3, 1)
                ElseIf Len(strPrezz) > 6 Then
                    ' With more than 6 characters, e.g. 1234.56 gives "1234.56" (7 characters):
                    ' Mid(6,2) is "56" and Mid(1,4) is "1234", so the result is "code/56.1234".
                    strDesRet = strCodart & "/" & Mid(strPrezz, Len(strPrezz) - 1, 2) & "." & Mid(strPrezz, 1, Len(strPrezz) - 3)
                End If
            Else
                If Len(strPrezz) = 3 Then
                    strDesRet = strCodart & "/" & Mid(strPrezz, 3, 1) & Mid(strPrezz, 4, 1) & "." & Mid(strPrezz, 1, 1)
                ElseIf Len(strPrezz) = 4 Then
                    strDesRet = strCodart & "/" & Mid(strPrezz, 3, 1) & Mid(strPrezz, 4, 1) & "." & Mid(strPrezz, 1, 1)
                ElseIf Len(strPrezz) = 5 Then
                    strDesRet = strCodart & "/" & Mid(strPrezz, 4, 1) & Mid(strPrezz, 5, 1) & "." & Mid(strPrezz, 1, 1) & Mid(strPrezz, 2, 1)
                ElseIf Len(strPrezz) = 6 Then
                    strDesRet = strCodart & "/" & Mid(strPrezz, 5, 1) & Mid(strPrezz, 6, 1) & "." & Mid(strPrezz, 1, 1) & Mid(strPrezz, 2, 1) & Mid(strPrezz, 3, 1)
                ElseIf Len(strPrezz) > 6 Then
                    strDesRet = strCodart & "/" & Mid(strPrezz, Len(strPrezz) - 1, 2) & "." & Mid(strPrezz, 1, Len(strPrezz) - 3)
                End If
                If Len(strValca) = 3 Then
                    strDesRet = strDesRet & "/" & Mid(strValca, 3, 1) & Mid(strValca, 4, 1) & "." & Mid(strValca, 1, 1)
                ElseIf Len(strValca) = 4 Then
                    strDesRet = strDesRet & "/" & Mid(strValca, 3, 1) & Mid(strValca, 4, 1) & "." & Mid(strValca, 1, 1)
                ElseIf Len(strValca) = 5 Then
                    strDesRet = strDesRet & "/" & Mid(strValca, 4, 1) & Mid(strValca, 5, 1) & "." & Mid(strValca, 1, 1) & Mid(strValca, 2, 1)
                ElseIf Len(strValca) = 6 Then
                    strDesRet = strDesRet & "/" & Mid(strValca, 5, 1) & Mid(strValca, 6, 1) & "." & Mid(strValca, 1, 1) & Mid(strValca, 2, 1) & Mid(strValca, 3, 1)
                ElseIf Len(strValca) > 6 Then
                    strDesRet = strDesRet & "/" & Mid(strValca, Len(strValca) - 1, 2) & "." & Mid(strValca, 1, Len(strValca) - 3)
                End If
            End If

            Return strDesRet
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' The error is already logged by GestError, so the caller gets an empty string instead
            ' of a code.
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Returns False after showing the first failed check, so the caller should stop. If an
    ''' exception occurs, it is logged and the function falls through to the Boolean default, False.
    ''' </summary>
    Public Overridable Function ControlliAggiuntivi() As Boolean
        Try
            ' Only the exact text "0" is rejected here. Other values are not range-checked in this
            ' method.
            If ckValuta.Checked And edValuta.Text = "0" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128678578560545631, "Il numero inserito nel campo 'Valuta' deve essere compreso tra 1 e 9999"))
                Return False
            End If

            ' Operation "1" divides the label count by edNumMolt, so a zero divisor is refused
            ' before printing.
            If ckStampe.Checked And cbOperazione.SelectedValue = "1" And edNumMolt.Text = "0" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128678579659913595, "Non è possibile dividere il numero di etichette per 0"))
                Return False
            End If
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub RiceviParametri()
        Try
            ' All source flags are cleared first. A missing parameter, or one with an unknown
            ' prefix, leaves the form in none of the four call modes.
            bDaArticoli = False
            bDaDocumenti = False
            bDaOrdini = False
            oCleEtte.bDaTc = False
            If Not oCallParams Is Nothing Then
                If Microsoft.VisualBasic.Left(oCallParams.strParam, 3).ToUpper = "ART" Then
                    bDaArticoli = True
                    bDaDocumenti = False
                    bDaOrdini = False
                    oCleEtte.bDaTc = False
                    ' The "ART" form is fixed-width. The item code starts at character 5 and is
                    ' CodartMaxLen long. After one more character, a 9-character quantity follows.
                    strArticoli = Mid(oCallParams.strParam, 5, CodartMaxLen)
                    lQuantita = NTSCInt(Mid(oCallParams.strParam, CodartMaxLen + 6, 9))
                ElseIf Microsoft.VisualBasic.Left(oCallParams.strParam, 3).ToUpper = "DOC" Then
                    bDaArticoli = False
                    bDaDocumenti = True
                    bDaOrdini = False
                    oCleEtte.bDaTc = False

                    Dim strParamArr As String()
                    ' The "DOC" form is split on ";". Fields 1 to 5 are type, year, series, number
                    ' and row. Fewer than six fields raises an index error, which GestError
                    ' handles.
                    strParamArr = oCallParams.strParam.Split(";"c)
                    strTipoDocu = strParamArr(1)
                    nAnnoDocu = NTSCInt(strParamArr(2))
                    strSerieDocu = strParamArr(3)
                    lNumDocu = NTSCInt(strParamArr(4))
                    lRigaDocu = NTSCInt(strParamArr(5))

                ElseIf Microsoft.VisualBasic.Left(oCallParams.strParam, 3).ToUpper = "ORD" Then
                    bDaArticoli = False
                    bDaDocumenti = False
                    bDaOrdini = True
                    oCleEtte.bDaTc = False

                    Dim strParamArr As String()
                    ' The "ORD" form uses the same semicolon layout as "DOC"; only the flag
                    ' differs.
                    strParamArr = oCallParams.strParam.Split(";"c)
                    strTipoDocu = strParamArr(1)
                    nAnnoDocu = NTSCInt(strParamArr(2))
                    strSerieDocu = strParamArr(3)
                    lNumDocu = NTSCInt(strParamArr(4))
                    lRigaDocu = NTSCInt(strParamArr(5))

                ElseIf Microsoft.VisualBasic.Left(oCallParams.strParam, 3).ToUpper = "ATC" Then
                    bDaArticoli = False
                    bDaDocumenti = False
                    bDaOrdini = False
                    oCleEtte.bDaTc = True

                    Dim strArrParam As String()
                    ' A86750;a1;001;A2;002
                    strArrParam = oCallParams.strParam.Split(";"c)
                    ' Field 1 is the item code. The fields after it come in size/quantity pairs.
                    strArticoli = strArrParam(1)

                    oCleEtte.dttTc = New DataTable
                    oCleEtte.dttTc.Columns.Add("xx_tagl")
                    oCleEtte.dttTc.Columns.Add("xx_qta")
                    oCleEtte.dttTc.AcceptChanges()

                    ' The total is reset so that only the quantities from this parameter are
                    ' summed.
                    lQtaTot = 0
                    Dim i As Integer
                    For i = 2 To strArrParam.Length - 1
                        ' Even indexes start a new row with the size, and odd indexes fill that
                        ' row's quantity. Tracing "ATC;A86750;a1;001;A2;002" gives rows (a1, 001)
                        ' and (A2, 002) and a total of 3. A trailing size with no quantity leaves
                        ' xx_qta empty.
                        If i Mod 2 = 0 Then
                            oCleEtte.dttTc.Rows.Add()
                            oCleEtte.dttTc.Rows(oCleEtte.dttTc.Rows.Count - 1)("xx_tagl") = CType(strArrParam(i), String)
                        Else
                            oCleEtte.dttTc.Rows(oCleEtte.dttTc.Rows.Count - 1)("xx_qta") = CType(strArrParam(i), String)
                            lQtaTot = lQtaTot + NTSCInt(strArrParam(i))
                        End If
                    Next i
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
