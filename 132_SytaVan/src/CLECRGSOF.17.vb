' Keeps the document header row (dttET.Rows(0)), its detail rows (dttEC) and the totals in step
' after a header column changes. Discount and payment-discount changes first refresh every detail
' row through SettaValoriRiga and then call CalcolaTotali. Expense, stamp, total and code changes
' only call CalcolaTotali. Currency and exchange-rate changes convert amounts between the base
' fields and their foreign-currency twins (the fields ending in "v") through oCldGsof. Every
' handler returns True on success; on an exception it either rethrows or raises a remote error
' event, and then returns False, the function's default value.
Partial Public Class CLECRGSOF
    Inherits CLE__BASN

    '--------------------------------------------------
    '  Richiama le routine di aggiornameno del campo
    '--------------------------------------------------
    Public Overridable Function AfterColUpdate_TESTA_et_scont2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        ' Each detail row of dttEC goes through SettaValoriRiga before CalcolaTotali, so the
        ' totals are summed from rows already refreshed for the new header value; swapping the two
        ' steps would total stale row values.
        Try


            Dim dRow As DataRow
            For Each dRow In dttEC.Rows
                SettaValoriRiga(dRow)
            Next

            CalcolaTotali()
            AfterColUpdate_TESTA_et_scont2 = True


        Catch ex As Exception
            ' GestErrorCallThrow picks the error path: wrap the formatted error in an NTSException
            ' and rethrow it, or report it as a remote event with an empty name and return False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            '--ERR
        End Try
    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_scopag(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try


            ' Same pattern as the et_scont2 handler: refresh every detail row, then recompute the
            ' totals.
            Dim dRow As DataRow
            For Each dRow In dttEC.Rows
                SettaValoriRiga(dRow)
            Next

            CalcolaTotali()
            AfterColUpdate_TESTA_et_scopag = True


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            '--ERR
        End Try
    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_speinc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' No row is touched here: this header amount only feeds the totals.
            CalcolaTotali()
            AfterColUpdate_TESTA_et_speinc = True


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            '--ERR
        End Try
    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_bolli(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' Only the totals change; the detail rows stay as they are.
            CalcolaTotali()
            AfterColUpdate_TESTA_et_bolli = True


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            '--ERR
        End Try
    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_totomag(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' Only the totals are recalculated; the rows are not refreshed.
            CalcolaTotali()
            AfterColUpdate_TESTA_et_totomag = True


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            '--ERR
        End Try
    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_speacc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' Recomputes totals for the new base-currency accessory expense; its foreign twin
            ' et_speaccv is not updated here.
            CalcolaTotali()
            AfterColUpdate_TESTA_et_speacc = True


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            '--ERR
        End Try
    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_speaccv(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' Only with a currency set is the foreign amount converted back into et_speacc, using
            ' the header's currency, document date and rate; with currency 0, et_speacc is left
            ' unchanged. This handler does not call CalcolaTotali itself.
            If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                dttET.Rows(0).Item("et_speacc") = oCldGsof.ConvImpValuta(strDittaCorrente, True, NTSCDec(dttET.Rows(0).Item("et_speaccv")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
            End If

            AfterColUpdate_TESTA_et_speaccv = True


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            '--ERR
        End Try
    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_valuta(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' The test reads e.ProposedValue, but the conversions below read et_valuta from
            ' dttET.Rows(0).
            If NTSCInt(e.ProposedValue) <> 0 Then
                ' Only new documents (bNew) get today's rate for the currency, looked up with the
                ' document date as a string; an existing document keeps its stored rate. This runs
                ' first, so the conversions below use the rate just set.
                If bNew Then e.Row.Item("et_cambio") = oCldGsof.CercaCambioDiOggi(NTSCInt(e.ProposedValue), e.Row.Item("et_datdoc").ToString)
                ' Base amounts are converted into their foreign fields. The collection expense
                ' converts when it is non-zero, including negatives; packing, stamps and accessory
                ' expenses convert only when greater than zero. A zero base amount leaves its
                ' foreign field as it was.
                If NTSCDec(dttET.Rows(0).Item("et_speinc")) <> 0 Then dttET.Rows(0).Item("et_speincv") = oCldGsof.ConvImpEur(False, NTSCDec(dttET.Rows(0).Item("et_speinc")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
                If NTSCDec(dttET.Rows(0).Item("et_speimb")) > 0 Then dttET.Rows(0).Item("et_speimbv") = oCldGsof.ConvImpEur(False, NTSCDec(dttET.Rows(0).Item("et_speimb")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
                If NTSCDec(dttET.Rows(0).Item("et_bolli")) > 0 Then dttET.Rows(0).Item("et_bolliv") = oCldGsof.ConvImpEur(False, NTSCDec(dttET.Rows(0).Item("et_bolli")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
                If NTSCDec(dttET.Rows(0).Item("et_speacc")) > 0 Then dttET.Rows(0).Item("et_speaccv") = oCldGsof.ConvImpEur(False, NTSCDec(dttET.Rows(0).Item("et_speacc")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)

            Else
                ' With no currency, the rate and all four foreign amounts are reset to 0. Each one
                ' is written only if it is not already 0.
                If NTSCDec(e.Row.Item("et_cambio")) <> 0 Then e.Row.Item("et_cambio") = 0
                If NTSCDec(e.Row.Item("et_speincv")) <> 0 Then e.Row.Item("et_speincv") = 0
                If NTSCDec(e.Row.Item("et_speimbv")) <> 0 Then e.Row.Item("et_speimbv") = 0
                If NTSCDec(e.Row.Item("et_bolliv")) <> 0 Then e.Row.Item("et_bolliv") = 0
                If NTSCDec(e.Row.Item("et_speaccv")) <> 0 Then e.Row.Item("et_speaccv") = 0
            End If

            ' The event is raised in both branches. Totals are not recalculated here.
            ThrowRemoteEvent(New NTSEventArgs("ValutaModificata", ""))

            AfterColUpdate_TESTA_et_valuta = True


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            '--ERR
        End Try
    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_cambio(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            Dim nCont As Integer, dImpa As Decimal

            ' The loop runs whatever the new rate, even 0. Each line's base price ec_prezzo is
            ' rebuilt from its foreign price ec_prezvalc with the header currency, date and the
            ' new rate, so the foreign price is the source of truth when the rate changes.
            For nCont = 0 To dttEC.Rows.Count - 1
                dImpa = oCldGsof.ConvImpValuta(strDittaCorrente, True, NTSCDec(dttEC.Rows(nCont).Item("ec_prezvalc")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
                dttEC.Rows(nCont).Item("ec_prezzo") = dImpa
            Next
            ' With a non-zero rate, the header expenses are rebuilt from their foreign amounts. As
            ' with et_valuta, collection expense converts on any non-zero value, the others only
            ' when positive.
            If NTSCDec(e.Row.Item("et_cambio")) <> 0 Then
                If NTSCDec(dttET.Rows(0).Item("et_speincv")) <> 0 Then dttET.Rows(0).Item("et_speinc") = oCldGsof.ConvImpValuta(strDittaCorrente, True, NTSCDec(dttET.Rows(0).Item("et_speincv")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
                If NTSCDec(dttET.Rows(0).Item("et_speimbv")) > 0 Then dttET.Rows(0).Item("et_speimb") = oCldGsof.ConvImpValuta(strDittaCorrente, True, NTSCDec(dttET.Rows(0).Item("et_speimbv")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
                If NTSCDec(dttET.Rows(0).Item("et_bolliv")) > 0 Then dttET.Rows(0).Item("et_bolli") = oCldGsof.ConvImpValuta(strDittaCorrente, True, NTSCDec(dttET.Rows(0).Item("et_bolliv")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
                If NTSCDec(dttET.Rows(0).Item("et_speaccv")) > 0 Then dttET.Rows(0).Item("et_speacc") = oCldGsof.ConvImpValuta(strDittaCorrente, True, NTSCDec(dttET.Rows(0).Item("et_speaccv")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
            Else
                ' A zero rate blanks the foreign amounts and keeps the base amounts unchanged.
                If NTSCDec(e.Row.Item("et_cambio")) <> 0 Then e.Row.Item("et_cambio") = 0
                If NTSCDec(e.Row.Item("et_speincv")) <> 0 Then e.Row.Item("et_speincv") = 0
                If NTSCDec(e.Row.Item("et_speimbv")) <> 0 Then e.Row.Item("et_speimbv") = 0
                If NTSCDec(e.Row.Item("et_bolliv")) <> 0 Then e.Row.Item("et_bolliv") = 0
                If NTSCDec(e.Row.Item("et_speaccv")) <> 0 Then e.Row.Item("et_speaccv") = 0
            End If


            ' Totals come last, after both the line prices and the header expenses have been
            ' rewritten.
            CalcolaTotali()
            AfterColUpdate_TESTA_et_cambio = True


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            '--ERR
        End Try
    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_codese(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' Only the totals are recomputed for the new code; neither rows nor expenses are
            ' touched.
            CalcolaTotali()
            AfterColUpdate_TESTA_et_codese = True


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            '--ERR
        End Try
    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_flspinc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            Dim dttTabelle As New DataTable, nCodidx As Integer, sI_Key As String = "", dCambio As Decimal

            ' Collection expenses are filled in only when the flag is exactly "S" and a payment
            ' code is set; any other flag value, or payment code 0, takes the Else branch.
            If e.Row.Item("et_flspinc").ToString = "S" And NTSCInt(e.Row.Item("et_codpaga")) <> 0 Then
                ' Looks up the payment code in TABPAGA and fills dttTabelle. The next line reads
                ' dttTabelle.Rows(0), so the lookup must return at least one row, or the catch
                ' block handles the error.
                oCldGsof.ValCodiceDb(NTSCInt(e.Row.Item("et_codpaga")).ToString, strDittaCorrente, "TABPAGA", "N", sI_Key, dttTabelle)
                e.Row.Item("et_speinc") = NTSCDec(dttTabelle.Rows(0).Item("tb_speinca"))
                ' The foreign value is converted from the table amount tb_speinca, not from
                ' et_speinc. Currency and rate are read from dttET.Rows(0), while the result is
                ' written to e.Row.
                If NTSCInt(e.Row.Item("et_valuta")) <> 0 Then e.Row.Item("et_speincv") = oCldGsof.ConvImpEur(False, NTSCDec(dttTabelle.Rows(0).Item("tb_speinca")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
            Else
                ' Flag off or no payment code: both the base and foreign collection expenses
                ' become 0 before totals are recalculated.
                e.Row.Item("et_speinc") = 0
                e.Row.Item("et_speincv") = 0
            End If

            CalcolaTotali()
            AfterColUpdate_TESTA_et_flspinc = True


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            '--ERR
        End Try
    End Function


End Class
