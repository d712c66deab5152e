' Adjusts the prices of a document's posting rows so that the document total matches a requested
' value, and raises an alert when an already-posted document is modified. RettificaTotdoc reads
' the header from row 0 of dttET and the lines from dttEC. It spreads the total difference over
' the eligible lines in proportion to their VAT-included value, turns each share back into a
' unit-price change, then calls CalcolaTotali and puts any leftover difference on the largest
' line. RettificaTotdoc_ScorporaImponibile strips VAT from an amount for that path.
' AlertContabilizzato builds a one-row alert table and passes it to the menu component.
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Returns True once prices are adjusted. Returns False when the grouping fails, when no
    ''' eligible line exists, when every eligible value is zero, or when an exception is handled by
    ''' GestErr.
    ''' </summary>
    Public Overridable Function RettificaTotdoc(ByVal dNewTotDoc As Decimal) As Boolean
        Dim dDiffTotDoc As Decimal = 0
        Dim dt As New DataTable
        Dim oGroupBy As New CLEGROUPBY
        Dim i As Integer = 0
        Dim dSommaTotImponibili As Decimal = 0
        Dim dPrezzoConIvaRigaMov As Decimal = 0
        Dim dTotImponibileConIva As Decimal = 0
        Dim bCanSpread As Boolean = False
        Dim arrMovContab() As DataRow = Nothing
        Dim dDiffPrzUnOrNew As Decimal = 0

        Try
            ' With a nonzero et_valuta the difference is taken on the currency total et_totdocv,
            ' otherwise on et_totdoc. A positive difference lowers prices and a negative one
            ' raises them: current 1000 with target 990 gives 10, while target 1010 gives -10.
            If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                dDiffTotDoc = NTSCDec(dttET.Rows(0).Item("et_totdocv")) - dNewTotDoc
            Else
                dDiffTotDoc = NTSCDec(dttET.Rows(0).Item("et_totdoc")) - dNewTotDoc
            End If

            '-conteggio di tutte le somme dei record che hanno codice e controp
            dSommaTotImponibili = 0
            bCanSpread = False
            ' Eligible lines have a VAT code and a counter-account above zero and ec_stasino 'S'.
            ' The same filter is reused when the lines are adjusted. A failed grouping returns
            ' False without a message.
            If oGroupBy.NTSGroupBy(dttEC, dt, "Sum(ec_valore) AS TotValori, ec_codiva", "ec_codiva > 0 AND ec_controp > 0 AND ec_stasino = 'S'", "ec_codiva") = False Then
                RettificaTotdoc = False
                Exit Function
            End If

            For i = 0 To dt.Rows.Count - 1
                ' VAT is computed on each VAT code's summed value at 2 decimals and added to it,
                ' so the denominator is the VAT-included total of all eligible lines.
                dSommaTotImponibili += NTSCDec(dt.Rows(i).Item("totvalori")) + oCldBoll.CalcolaIva(NTSCDec(dt.Rows(i).Item("totvalori")), NTSCInt(dt.Rows(i).Item("ec_codiva")), 2)
                bCanSpread = True
            Next
            dt.Clear()

            If Not bCanSpread Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128687270845312500, "Non esistono righe su cui poter rettificare i prezzi (cioè con codice IVA e contropartita maggiori di zero).")))
                Return False
            End If

            ' A zero sum would make the proportional share below a division by zero.
            If dSommaTotImponibili = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128687271178750000, "Non esistono elementi per rettificare i prezzi in quanto nessuna riga è valorizzata.")))
                Return False
            End If

            For Each rowPostingJDE As DataRow In dttEC.Select("ec_codiva > 0 AND ec_controp > 0 AND ec_stasino = 'S'")
                With rowPostingJDE
                    dDiffPrzUnOrNew = 0
                    If dSommaTotImponibili <> 0 Then
                        dPrezzoConIvaRigaMov = NTSCDec(.Item("ec_valore")) + oCldBoll.CalcolaIva(NTSCDec(.Item("ec_valore")), NTSCInt(.Item("ec_codiva")), 2)

                        ' Example: a difference of 10 with line gross values of 600 and 400 (sum
                        ' 1000) gives shares of 6 and 4.
                        dTotImponibileConIva = dDiffTotDoc * dPrezzoConIvaRigaMov / dSommaTotImponibili 'proporzione

                        ' With et_scorpo 'S' prices include VAT, so the share is used as it is.
                        ' Otherwise VAT is removed: a share of 6 at 22% becomes 6*100/122 ≈ 4.918.
                        If dttET.Rows(0).Item("et_scorpo").ToString = "S" Then
                            dDiffPrzUnOrNew = dTotImponibileConIva
                        Else
                            dDiffPrzUnOrNew = RettificaTotdoc_ScorporaImponibile(dTotImponibileConIva, NTSCInt(.Item("ec_codiva")))
                        End If
                        ' Each factor below divides by (100 - discount)/100, so a 100% discount
                        ' anywhere would divide by zero. Such lines get no change.
                        If NTSCDec(.Item("ec_scont1")) <> 100 And NTSCDec(.Item("ec_scont2")) <> 100 And NTSCDec(.Item("ec_scont3")) <> 100 And NTSCDec(.Item("ec_scont4")) <> 100 And _
                                NTSCDec(.Item("ec_scont5")) <> 100 And NTSCDec(.Item("ec_scont6")) <> 100 And NTSCDec(.Item("ec_scont6")) <> 100 And NTSCDec(.Item("ec_scont6")) <> 100 And _
                                NTSCDec(.Item("ec_scont6")) <> 100 And NTSCDec(.Item("ec_scontp")) <> 100 And NTSCDec(.Item("ec_scontv")) <> 100 And NTSCDec(dttET.Rows(0).Item("et_scont1")) <> 100 And _
                                NTSCDec(dttET.Rows(0).Item("et_scont2")) <> 100 And NTSCDec(dttET.Rows(0).Item("et_scopag")) <> 100 Then
                            ' When ec_umprz is 'S' the share is spread over ec_colli instead of
                            ' ec_quant. A zero divisor leaves the line unchanged.
                            If Not .Item("ec_umprz").ToString = "S" Then
                                If NTSCDec(.Item("ec_quant")) <> 0 Then
                                    ' Turns the line-value change into a unit-price change by
                                    ' undoing quantity and discounts. It divides by quantity,
                                    ' scales by ec_perqta, divides by each line discount factor,
                                    ' subtracts ec_scontv, then divides by the header discount
                                    ' factors, rounding to 6 decimals. Example: a 9 change with
                                    ' quantity 1, perqta 1 and a single 10% discount gives 9/0.9 =
                                    ' 10.
                                    dDiffPrzUnOrNew = ArrDbl((dDiffPrzUnOrNew / NTSCDec(.Item("ec_quant")) * NTSCDec(.Item("ec_perqta")) / ((100 - NTSCDec(.Item("ec_scont1"))) / 100) / ((100 - NTSCDec(.Item("ec_scont2"))) / 100) / ((100 - NTSCDec(.Item("ec_scont3"))) / 100) / ((100 - NTSCDec(.Item("ec_scont4"))) / 100) / ((100 - NTSCDec(.Item("ec_scont5"))) / 100) / ((100 - NTSCDec(.Item("ec_scont6"))) / 100) / ((100 - NTSCDec(.Item("ec_scontp"))) / 100) - NTSCDec(.Item("ec_scontv"))) / ((100 - NTSCDec(dttET.Rows(0).Item("et_scont1"))) / 100) / ((100 - NTSCDec(dttET.Rows(0).Item("et_scont2"))) / 100) / ((100 - NTSCDec(dttET.Rows(0).Item("et_scopag"))) / 100), 6)
                                Else
                                    dDiffPrzUnOrNew = 0
                                End If
                            Else
                                If NTSCDec(.Item("ec_colli")) <> 0 Then
                                    dDiffPrzUnOrNew = ArrDbl((dDiffPrzUnOrNew / NTSCDec(.Item("ec_colli")) * NTSCDec(.Item("ec_perqta")) / ((100 - NTSCDec(.Item("ec_scont1"))) / 100) / ((100 - NTSCDec(.Item("ec_scont2"))) / 100) / ((100 - NTSCDec(.Item("ec_scont3"))) / 100) / ((100 - NTSCDec(.Item("ec_scont4"))) / 100) / ((100 - NTSCDec(.Item("ec_scont5"))) / 100) / ((100 - NTSCDec(.Item("ec_scont6"))) / 100) / ((100 - NTSCDec(.Item("ec_scontp"))) / 100) - NTSCDec(.Item("ec_scontv"))) / ((100 - NTSCDec(dttET.Rows(0).Item("et_scont1"))) / 100) / ((100 - NTSCDec(dttET.Rows(0).Item("et_scont2"))) / 100) / ((100 - NTSCDec(dttET.Rows(0).Item("et_scopag"))) / 100), 6)
                                Else
                                    dDiffPrzUnOrNew = 0
                                End If
                            End If
                        Else
                            dDiffPrzUnOrNew = 0
                        End If
                    End If

                    ' The unit-price change is subtracted from the currency price when a currency
                    ' is set, rounded to that currency's unit-price decimals. Otherwise it comes
                    ' off ec_preziva for VAT-included documents or ec_prezzo, rounded with the
                    ' decimals for currency 0.
                    If dDiffPrzUnOrNew <> 0 Then
                        If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                            .Item("ec_prezvalc") = ArrDbl(NTSCDec(.Item("ec_prezvalc")) - dDiffPrzUnOrNew, oCldBoll.TrovaNdecSuPrzUn(NTSCInt(dttET.Rows(0).Item("et_valuta"))))
                        Else
                            If dttET.Rows(0).Item("et_scorpo").ToString = "S" Then
                                .Item("ec_preziva") = ArrDbl(NTSCDec(.Item("ec_preziva")) - dDiffPrzUnOrNew, oCldBoll.TrovaNdecSuPrzUn(0))
                            Else
                                .Item("ec_prezzo") = ArrDbl(NTSCDec(.Item("ec_prezzo")) - dDiffPrzUnOrNew, oCldBoll.TrovaNdecSuPrzUn(0))
                            End If
                        End If
                        ' Commits the edit so the row's RowState returns to Unchanged.
                        .AcceptChanges()
                    End If
                End With
            Next
            ' Totals are recomputed and the difference taken again. The 6-decimal and
            ' price-decimal rounding, and VAT taken per line rather than per VAT code, can leave a
            ' small residual.
            CalcolaTotali()
            If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                dDiffTotDoc = NTSCDec(dttET.Rows(0).Item("et_totdocv")) - dNewTotDoc
            Else
                dDiffTotDoc = NTSCDec(dttET.Rows(0).Item("et_totdoc")) - dNewTotDoc
            End If

            ' No residual means the target total has been reached.
            If dDiffTotDoc = 0 Then
                Return True
            End If
            'Aggiustamento al primo movimento della Prima Aliquota.
            'o in alternativa all'aliquota con imponibile maggiore
            arrMovContab = dttEC.Select("ec_codiva > 0 AND ec_controp >0 AND ec_stasino= 'S'", "ec_valore DESC")
            ' The lines are sorted by ec_valore descending, so the whole residual goes to the line
            ' with the largest value. It is converted to a unit-price change with the same formula
            ' as above.
            If arrMovContab.Length > 0 Then
                With arrMovContab(0)
                    If dttET.Rows(0).Item("et_scorpo").ToString = "S" Then
                        dDiffPrzUnOrNew = dDiffTotDoc
                    Else
                        dDiffPrzUnOrNew = RettificaTotdoc_ScorporaImponibile(dDiffTotDoc, NTSCInt(.Item("ec_codiva")))
                    End If
                    If Not .Item("ec_umprz").ToString = "S" Then
                        If NTSCDec(.Item("ec_quant")) <> 0 Then
                            dDiffPrzUnOrNew = ArrDbl((dDiffPrzUnOrNew / NTSCDec(.Item("ec_quant")) * NTSCDec(.Item("ec_perqta")) / ((100 - NTSCDec(.Item("ec_scont1"))) / 100) / ((100 - NTSCDec(.Item("ec_scont2"))) / 100) / ((100 - NTSCDec(.Item("ec_scont3"))) / 100) / ((100 - NTSCDec(.Item("ec_scont4"))) / 100) / ((100 - NTSCDec(.Item("ec_scont5"))) / 100) / ((100 - NTSCDec(.Item("ec_scont6"))) / 100) / ((100 - NTSCDec(.Item("ec_scontp"))) / 100) - NTSCDec(.Item("ec_scontv"))) / ((100 - NTSCDec(dttET.Rows(0).Item("et_scont1"))) / 100) / ((100 - NTSCDec(dttET.Rows(0).Item("et_scont2"))) / 100) / ((100 - NTSCDec(dttET.Rows(0).Item("et_scopag"))) / 100), 6)
                        Else
                            dDiffPrzUnOrNew = 0
                        End If
                    Else
                        If NTSCDec(.Item("ec_colli")) <> 0 Then
                            dDiffPrzUnOrNew = ArrDbl((dDiffPrzUnOrNew / NTSCDec(.Item("ec_colli")) * NTSCDec(.Item("ec_perqta")) / ((100 - NTSCDec(.Item("ec_scont1"))) / 100) / ((100 - NTSCDec(.Item("ec_scont2"))) / 100) / ((100 - NTSCDec(.Item("ec_scont3"))) / 100) / ((100 - NTSCDec(.Item("ec_scont4"))) / 100) / ((100 - NTSCDec(.Item("ec_scont5"))) / 100) / ((100 - NTSCDec(.Item("ec_scont6"))) / 100) / ((100 - NTSCDec(.Item("ec_scontp"))) / 100) - NTSCDec(.Item("ec_scontv"))) / ((100 - NTSCDec(dttET.Rows(0).Item("et_scont1"))) / 100) / ((100 - NTSCDec(dttET.Rows(0).Item("et_scont2"))) / 100) / ((100 - NTSCDec(dttET.Rows(0).Item("et_scopag"))) / 100), 6)
                        Else
                            dDiffPrzUnOrNew = 0
                        End If
                    End If
                    If dDiffPrzUnOrNew <> 0 Then
                        If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                            .Item("ec_prezvalc") = ArrDbl(NTSCDec(.Item("ec_prezvalc")) - dDiffPrzUnOrNew, oCldBoll.TrovaNdecSuPrzUn(NTSCInt(dttET.Rows(0).Item("et_valuta"))))
                        Else
                            If dttET.Rows(0).Item("et_scorpo").ToString = "S" Then
                                .Item("ec_preziva") = ArrDbl(NTSCDec(.Item("ec_preziva")) - dDiffPrzUnOrNew, oCldBoll.TrovaNdecSuPrzUn(0))
                            Else
                                .Item("ec_prezzo") = ArrDbl(NTSCDec(.Item("ec_prezzo")) - dDiffPrzUnOrNew, oCldBoll.TrovaNdecSuPrzUn(0))
                            End If
                        End If
                        .AcceptChanges()
                    End If
                End With
            End If
            ' Totals are recomputed once more. The method returns True without checking the
            ' difference again.
            CalcolaTotali()
            Return True
        Catch ex As Exception
            ' The exception is handed to GestErr, and leaving here returns the Boolean default,
            ' False.
            GestErr(ex, Me, "")
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Returns the VAT-free part of a VAT-included amount for the rate of nCodiceIva: 122 at 22%
    ''' gives 122*100/122 = 100. A zero rate returns the amount unchanged.
    ''' </summary>
    Public Overridable Function RettificaTotdoc_ScorporaImponibile(ByVal dIvaInclusa As Decimal, ByVal nCodiceIva As Integer) As Decimal
        Dim dAliqIva As Decimal = oCldBoll.AliquotaIva(nCodiceIva)
        If dAliqIva = 0 Then
            Return dIvaInclusa
        Else
            Return dIvaInclusa * 100 / (100 + dAliqIva)
        End If
    End Function


    ''' <summary>
    ''' Builds a single alert row saying that an already-posted document was modified, and passes it
    ''' to the menu component for generation. Returns True on success and False after GestErr
    ''' handles an exception.
    ''' </summary>
    Public Overridable Function AlertContabilizzato() As Boolean
        Dim dttAlert As DataTable = Nothing
        Dim strSQL As String = ""
        Try
            ' oCleComm must be a CLELBMENU: a failed cast throws and is handled by GestErr.
            dttAlert = CType(oCleComm, CLELBMENU).CreaDynasetAlert
            dttAlert.Rows.Add(dttAlert.NewRow)
            dttAlert.Rows(0).Item("codditt") = strDittaCorrente
            ' The message names the document by type, year, series and number, and cites the
            ' posting registration number and date from the header. The values are wrapped in '|'
            ' characters inside the text given to oApp.Tr.
            dttAlert.Rows(0).Item("strMsg") = oApp.Tr(Me, 128740015680545000, "E' stato modificato il documento tipo '|" & dttET.Rows(0).Item("et_tipork").ToString & "|' anno |" & dttET.Rows(0).Item("et_anno").ToString & "| serie '|" & dttET.Rows(0).Item("et_serie").ToString & "|' numero |" & dttET.Rows(0).Item("et_numdoc").ToString & "|. Tale documento risulta già contabilizzato con la registrazione numero |" & dttET.Rows(0).Item("et_numregef").ToString & "| del |" & NTSCDate(dttET.Rows(0).Item("et_datregef")).ToShortDateString & "|.Si consiglia pertanto di ricontabilizzarlo.")

            dttAlert.AcceptChanges()
            ' The alert table is committed first, then passed with the current company and
            ' "BSVEBOLL" to Verifica_Genera_Alert.
            CType(oCleComm, CLELBMENU).Verifica_Genera_Alert(2, strDittaCorrente, "BSVEBOLL", 2, 0, dttAlert)
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' Runs whether or not the alert was generated, emptying the alert table.
            dttAlert.Clear()
        End Try
    End Function

End Class
