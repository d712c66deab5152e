' Column-change handlers for a row being edited: each reacts to one field that changed and
' recomputes the fields that depend on it. A causale code sets the paired pa2_/xx2_ accounts, a
' currency code or rate sets the rate and converts the two foreign amounts, and amount or quantity
' edits are copied to the xx2_ side when the causale's tb_aval or tb_aqta flag is "S". The xx_pm*
' handlers rebalance remaining quantity and value through SistemaPMSalcon and
' SistemaCampiRIMDISDaCampiIMPQTA. Every handler routes exceptions through GestErrorCallThrow,
' which decides between rethrowing and raising a remote event.
Imports SytaVan.CLN__STD

Partial Public Class CLECXPRIA
    Inherits CLE__BASN

    ''' <summary>
    ''' Fills the passive (pa2_conto) and active (xx2_conto) accounts from the new causale code.
    ''' Callers PRIN and STPN derive them from the CG account lContoCg and the dttTabpecx defaults;
    ''' every other caller copies them from the causale's own tb_dcontoca / tb_acontoca columns.
    ''' </summary>
    Public Overridable Function AfterColUpdate_pa2_codcaca(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim dttCaca As New DataTable
        Dim dttContoac As New DataTable
        Dim strApppro As String
        Dim strAppSezbil As String

        Try


            ' A zero or empty code converts to 0, which VB treats as False, so clearing the
            ' causale leaves all account fields unchanged.
            If NTSCInt(e.ProposedValue) Then
                ' The whole block runs only when the lookup succeeds; the non-PRIN/STPN branch
                ' then reads the first row of dttCaca.
                If oCldPria.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCACA", "N", "", dttCaca, "", "", "") Then
                    If strChiamante = "PRIN" Or strChiamante = "STPN" Then

                        '*** 20172910
                        If strDaraveCG = "A" Then
                            e.Row("pa2_contocg") = lContoCg
                        End If

                        '*** 20172910
                        If strDaraveCG = "D" Then
                            e.Row("xx2_contocg") = lContoCg
                        End If

                        '*** 20172910
                        If strDaraveCG = "A" Then
                            ' With strDaraveCG = "A", pa2_conto comes from the dttTabpecx column
                            ' chosen by the account's an_accperi (N → tb_dcontocoll, S →
                            ' tb_dcontocolls, D → tb_dcontocolld), and xx2_conto is mapped from
                            ' lContoCg through GetContoCAdaContoCGTabcove.
                            If lContoCg <> 0 Then
                                '*** Estraggo il tipo conto dell'eventuale contro con gli indicatori abilitanti
                                Call oCldPria.ValCodiceDb(lContoCg.ToString, strDittaCorrente, _
                                    "ANAGRA", "N", "", dttContoac, "", "", "")

                                ' If the account is not found, or an_accperi is not N, S or D,
                                ' pa2_conto keeps its previous value, but xx2_conto is still set
                                ' below.
                                If dttContoac.Rows.Count > 0 Then

                                    strApppro = NTSCStr(dttContoac.Rows(0).Item("an_accperi"))

                                    If strApppro = "N" Then
                                        e.Row("pa2_conto") = NTSCInt(dttTabpecx.Rows(0).Item("tb_dcontocoll"))
                                    ElseIf strApppro = "S" Then
                                        e.Row("pa2_conto") = NTSCInt(dttTabpecx.Rows(0).Item("tb_dcontocolls"))
                                    ElseIf strApppro = "D" Then
                                        e.Row("pa2_conto") = NTSCInt(dttTabpecx.Rows(0).Item("tb_dcontocolld"))
                                    End If
                                End If

                                e.Row("xx2_conto") = oCldPria.GetContoCAdaContoCGTabcove(strDittaCorrente, lContoCg)

                            Else
                                ' No CG account: the plain tb_dcontocoll default is used and
                                ' xx2_conto is left unchanged.
                                e.Row("pa2_conto") = NTSCInt(dttTabpecx.Rows(0).Item("tb_dcontocoll"))
                            End If
                        Else
                            ' This Else covers every strDaraveCG other than "A", not only "D". It
                            ' mirrors the branch above with sides swapped: xx2_conto takes the
                            ' tb_acontocoll* column chosen by an_accperi, and pa2_conto takes the
                            ' mapped account.
                            If lContoCg <> 0 Then
                                '*** Estraggo il tipo conto dell'eventuale contro con gli indicatori abilitanti
                                Call oCldPria.ValCodiceDb(lContoCg.ToString, strDittaCorrente, _
                                    "ANAGRA", "N", "", dttContoac, "", "", "")

                                If dttContoac.Rows.Count > 0 Then

                                    strAppSezbil = NTSCStr(dttContoac.Rows(0).Item("an_accperi"))

                                    If strAppSezbil = "N" Then
                                        e.Row("xx2_conto") = NTSCInt(dttTabpecx.Rows(0).Item("tb_acontocoll"))
                                    ElseIf strAppSezbil = "S" Then
                                        e.Row("xx2_conto") = NTSCInt(dttTabpecx.Rows(0).Item("tb_acontocolls"))
                                    ElseIf strAppSezbil = "D" Then
                                        e.Row("xx2_conto") = NTSCInt(dttTabpecx.Rows(0).Item("tb_acontocolld"))
                                    End If
                                End If

                                e.Row("pa2_conto") = oCldPria.GetContoCAdaContoCGTabcove(strDittaCorrente, lContoCg)

                            Else
                                e.Row("xx2_conto") = NTSCInt(dttTabpecx.Rows(0).Item("tb_acontocoll"))
                            End If
                        End If

                    Else
                        'Passiva
                        e.Row("pa2_conto") = NTSCInt(dttCaca.Rows(0).Item("tb_dcontoca"))
                        'Attiva (sempre questa perchè anche nelle Note di credito nell'importo appare solo quello di acconto al netto
                        e.Row("xx2_conto") = NTSCInt(dttCaca.Rows(0).Item("tb_acontoca"))
                    End If
                End If
            End If
            ' Reached on success and when no code or no match is found; the catch path falls out
            ' of the function and so returns False.
            Return True
        Catch ex As Exception
            ' When the error is raised as a remote event instead of rethrown, control leaves the
            ' Function without a Return, so the caller receives the Boolean default False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' Runs on success and on error, emptying both local lookup tables.
            dttCaca.Clear()
            dttContoac.Clear()
        End Try
    End Function

    ''' <summary>
    ''' A non-zero currency code loads the rate stored for that currency on the row's registration
    ''' date (pa2_datreg). Code 0 zeroes the rate and both foreign-currency amounts, so no stale
    ''' foreign values survive.
    ''' </summary>
    Public Overridable Function AfterColUpdate_pa2_codvalu(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            If NTSCInt(e.ProposedValue) Then
                e.Row("pa2_cambio") = oCldPria.CercaCambioDiOggi(NTSCInt(e.ProposedValue), NTSCDate(e.Row("pa2_datreg")).ToShortDateString)
            Else
                e.Row("pa2_cambio") = 0
                e.Row("pa2_impvalda") = 0
                e.Row("xx2_impvalda") = 0
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' Validates a manually typed exchange rate and reconverts both foreign amounts with it.
    ''' Nothing happens unless the row has a currency code above 0.
    ''' </summary>
    Public Overridable Function AfterColUpdate_pa2_cambio(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim deCambio As Decimal = 0
        Dim evArgs As NTSEventArgs

        Try

            If NTSCInt(e.Row("pa2_codvalu")) > 0 Then

                '*** Cerco il cambio di oggi
                deCambio = oCldPria.CercaCambioDiOggi(NTSCInt(e.Row("pa2_codvalu")), NTSCDate(e.Row("pa2_datreg")).ToShortDateString())
                ' The user is asked only when the typed rate is non-zero and differs from the
                ' stored rate for that date. For example, a stored rate of 1.10 and a typed 1.12
                ' prompts, while a typed 0 never does.
                If NTSCDec(e.ProposedValue) <> 0 And deCambio <> NTSCDec(e.ProposedValue) Then
                    ' PRIN and STPN callers skip the prompt entirely, so for them the rate table
                    ' is never updated from here.
                    If strChiamante = "PRIN" Or strChiamante = "STPN" Then
                    Else
                        evArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129228728692148437, "Inserire il cambio indicato nella tabella dei CAMBI per la valuta '|" & NTSCInt(e.Row("pa2_codvalu")).ToString & "|'"))
                        ThrowRemoteEvent(evArgs)
                        ' Only an explicit "YES" returned through the event arguments writes the
                        ' new rate into the rate table.
                        If evArgs.RetValue = "YES" Then
                            '*** Inserisco in tabella il cambio
                            Call oCldPria.AggiornaCambio(NTSCInt(e.Row("pa2_codvalu")), NTSCDate(e.Row("pa2_datreg")).ToShortDateString(), NTSCDec(e.ProposedValue), True)
                        End If
                    End If
                End If

                ' The conversion uses e.ProposedValue as the rate, so both pa2_importoda and
                ' xx2_importoda reflect the rate just entered, whatever was stored earlier.
                e.Row("pa2_importoda") = oCldPria.ConvImpValuta(strDittaCorrente, _
                                                                        False, _
                                                                        NTSCDec(e.Row("pa2_impvalda")), _
                                                                        NTSCInt(e.Row("pa2_codvalu")), _
                                                                        NTSCDate(e.Row("pa2_datreg")), _
                                                                        NTSCDec(e.ProposedValue), _
                                                                        False)

                e.Row("xx2_importoda") = oCldPria.ConvImpValuta(strDittaCorrente, _
                                                                        False, _
                                                                        NTSCDec(e.Row("xx2_impvalda")), _
                                                                        NTSCInt(e.Row("pa2_codvalu")), _
                                                                        NTSCDate(e.Row("pa2_datreg")), _
                                                                        NTSCDec(e.ProposedValue), _
                                                                        False)

            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Converts pa2_impvalda into pa2_importoda with the rate already on the row, or sets 0 when
    ''' there is no currency. It then mirrors the foreign amount onto the xx2_ side when the causale
    ''' allows it.
    ''' </summary>
    Public Overridable Function AfterColUpdate_pa2_impvalda(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            If NTSCInt(e.Row("pa2_codvalu")) Then
                e.Row("pa2_importoda") = oCldPria.ConvImpValuta(strDittaCorrente, _
                                                                        False, _
                                                                        NTSCDec(e.Row("pa2_impvalda")), _
                                                                        NTSCInt(e.Row("pa2_codvalu")), _
                                                                        NTSCDate(e.Row("pa2_datreg")), _
                                                                        NTSCDec(e.Row("pa2_cambio")), _
                                                                        False)
            Else
                e.Row("pa2_importoda") = 0
            End If

            ' dttCaca in this method is the class-level table, since there is no local of that
            ' name here; MemTabcaca(e.Row) is called before it is read.
            MemTabcaca(e.Row)

            If dttCaca.Rows.Count > 0 Then
                If NTSCStr(dttCaca.Rows(0).Item("tb_aval")) = "S" Then
                    ' The copy into xx2_impvalda happens only when the first causale row has
                    ' tb_aval = "S"; otherwise xx2_impvalda keeps its own value.
                    e.Row("xx2_impvalda") = NTSCDec(e.ProposedValue)
                End If
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same conversion as for pa2_impvalda but for the xx2_ amount, always using the pa2_ currency
    ''' code, date and rate shared by both sides.
    ''' </summary>
    Public Overridable Function AfterColUpdate_xx2_impvalda(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            If NTSCInt(e.Row("pa2_codvalu")) Then
                e.Row("xx2_importoda") = oCldPria.ConvImpValuta(strDittaCorrente, _
                                                                        False, _
                                                                        NTSCDec(e.Row("xx2_impvalda")), _
                                                                        NTSCInt(e.Row("pa2_codvalu")), _
                                                                        NTSCDate(e.Row("pa2_datreg")), _
                                                                        NTSCDec(e.Row("pa2_cambio")), _
                                                                        False)
            Else
                e.Row("xx2_importoda") = 0
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function AfterColUpdate_pa2_quantda(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            'Quando metto la causale devo poter variare la quantità da ma solo se da tabella è abilitata come variabile
            If NTSCInt(e.Row("xx2_quantda")) = 0 Then
                MemTabcaca(e.Row)

                If dttCaca.Rows.Count > 0 Then
                    If NTSCStr(dttCaca.Rows(0).Item("tb_aqta")) = "S" Then
                        ' The value is stored through NTSCInt, so the xx2_ quantity is kept as an
                        ' integer.
                        e.Row("xx2_quantda") = NTSCInt(e.ProposedValue)
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Mirrors a new local-currency amount onto xx2_importoda when the causale's first row has
    ''' tb_aval = "S"; with no causale row or another flag value, xx2_importoda is untouched.
    ''' </summary>
    Public Overridable Function AfterColUpdate_pa2_importoda(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            MemTabcaca(e.Row)

            If dttCaca.Rows.Count > 0 Then

                If NTSCStr(dttCaca.Rows(0).Item("tb_aval")) = "S" Then
                    e.Row("xx2_importoda") = NTSCDec(e.ProposedValue)
                End If

            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' A changed remaining quantity re-prices the remaining value at the average unit value of the
    ''' xx_pmvalres / xx_pmqtares pair, then rebalances the related fields.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_xx_pmqtarim(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

            ' When bNonValidare is set, the handler does no recomputation at all, including the
            ' two helper calls below.
            If bNonValidare Then Return                              '*** 20170626
            If NTSCDec(e.Row("xx_pmqtares")) <> 0 And _
               NTSCDec(e.Row("xx_pmqtarim")) <> 0 Then
                ' Both divisor and multiplier must be non-zero, which avoids a division by zero.
                ' For example, xx_pmvalres 100, xx_pmqtares 4 and xx_pmqtarim 3 give 100 / 4 * 3 =
                ' 75, rounded to TrovaNdec(0) decimals. If either value is 0, xx_pmvalrim keeps
                ' its old value.
                e.Row("xx_pmvalrim") = ArrDbl((NTSCDec(e.Row("xx_pmvalres")) / NTSCDec(e.Row("xx_pmqtares"))) * NTSCDec(e.Row("xx_pmqtarim")), oCldPria.TrovaNdec(0))
            End If

            '*** Eseguo lo stesso sistema
            SistemaPMSalcon(e.Row, True, True, False)   '*** 20090401

            '*** Sistemo i campi importo/quantità da dai campi rimanenze
            SistemaCampiRIMDISDaCampiIMPQTA(e.Row, True, True, False, False)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A changed remaining value runs the same two helpers as the quantity handler, with the flag
    ''' pattern for the value field. Unlike the quantity handler, nothing is computed beforehand.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_xx_pmvalrim(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

            If bNonValidare Then Return                              '*** 20170626

            '*** 20090401
            SistemaPMSalcon(e.Row, True, False, True)

            '*** Sistema importo/quantità da dai campi rimanenze
            SistemaCampiRIMDISDaCampiIMPQTA(e.Row, True, False, False, True)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    '*** 200609 ****
    Public Overridable Sub AfterColUpdate_pa2_pmsalcon(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        ' pa2_pmsalcon selects which remaining fields are cleared: "S" zeroes both quantity and
        ' value, "V" only the value, "Q" only the quantity. "N" and any other value clear nothing.
        Dim strPmsalcon As String
        Try

            If bNonValidare Then Return                              '*** 20170626

            strPmsalcon = NTSCStr(e.Row("pa2_pmsalcon"))

            If strPmsalcon = "N" Then
            ElseIf strPmsalcon = "S" Then
                e.Row("xx_pmqtarim") = 0
                e.Row("xx_pmvalrim") = 0
            ElseIf strPmsalcon = "V" Then
                e.Row("xx_pmvalrim") = 0
            ElseIf strPmsalcon = "Q" Then
                e.Row("xx_pmqtarim") = 0
            End If

            ' Runs for every pa2_pmsalcon value, including "N" and unrecognised ones, so the
            ' dependent fields are always refreshed after a change.
            SistemaCampiRIMDISDaCampiIMPQTA(e.Row, True, _
                                       False, True, False)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

End Class
