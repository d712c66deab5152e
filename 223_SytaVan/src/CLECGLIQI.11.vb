' Folds one VAT movement row into a per-VAT-code summary table and into running totals kept as
' class fields. It first works out the non-deductible percentage, an agricultural compensation
' rate and the signed amounts. It then returns early when the competence date falls outside the
' period, and otherwise finds or adds the summary row for the movement's VAT code. Next it
' branches on the register type (A, V or C) to update that row, the totals and the 74ter bracket
' rows in dtt74Ter. Finally it writes the row back through oCldLiqi and, when enabled, adds the
' net amount to the per-account rows in dttRegErario; the method only ever adds to the shared
' totals and never resets them.
Imports SytaVan.CLN__STD

Partial Public Class CLECGLIQI
    Inherits CLE__BASN

    Public Overridable Sub UpdateLiqiva(ByRef dttLiqiva As DataTable, ByVal dtrMoviva As DataRow)
        Dim bTrovata As Boolean = False
        Dim dRettIvadetr As Decimal
        Dim dImpIva As Decimal = 0
        Dim dImpImponib As Decimal = 0
        Dim dIvaInDetr As Decimal = 0
        Dim dAliqAgricEx As Decimal = 0
        Dim nIvaIndetr As Decimal = 0
        Dim row As Integer = 0
        Dim row2 As Integer = 0

        Dim cArt73T As String = ""
        Dim msgtext As String = ""
        Dim dttCodIVA As New DataTable
        Dim DRvs As DataRow() = Nothing
        Try

            ' Starts from the movement's own non-deductible percentage. Under prorata "P" the VAT
            ' table's tb_inded replaces it when the two differ, e.g. mi_indetr 40 with tb_inded
            ' 100 gives 100.
            dRettIvadetr = NTSCDec(dtrMoviva("mi_indetr"))

            If dRettIvadetr <> 0 And strProrata = "P" Then

                If NTSCDec(dtrMoviva("mi_indetr")) <> NTSCDec(dtrMoviva("tb_inded")) Then

                    dRettIvadetr = NTSCDec(dtrMoviva("tb_inded"))

                End If

            End If

            ' The agricultural check applies only to non-purchase registers; purchases and
            ' non-agricultural firms leave dAliqAgricEx at 0, so no compensation is computed for
            ' them later.
            If strAgric = "S" And NTSCStr(dtrMoviva("mi_tregiva")) <> "A" Then
                If NTSCInt(dtrMoviva("tb_codagr")) = 0 Then
                    msgtext = "ATTENZIONE: " + vbCrLf + "Nell'attività di tipo AGRICOLTURA nelle cessioni è stato utilizzato un codice IVA (" + dtrMoviva("tb_codciva").ToString + ") che non rilancia ad un codice IVA di tipo 'agricoltura'. La liquidazione non sarà corretta!"
                    LogWrite(msgtext, True)
                Else
                    'leggo il codice iva di rilancio e cerco l'aliquota agricola
                    oCldLiqi.GetDATIFromTabciva(NTSCInt(dtrMoviva("tb_codagr")), dttCodIVA)
                    ' A linked code flagged "N" only logs a warning and leaves the rate at 0. The
                    ' movement is still liquidated, just without compensation.
                    If NTSCStr(dttCodIVA.Rows(0).Item("tb_aliqagr")) = "N" Then
                        msgtext = "ATTENZIONE: " + vbCrLf + "Nell'attività di tipo AGRICOLTURA nelle cessioni è stato utilizzato un codice IVA (" + dtrMoviva("tb_codciva").ToString + ") che rilancia ad un codice IVA (" + dttCodIVA.Rows(0).Item("tb_codciva").ToString + ") non di tipo 'agricoltura'. La liquidazione non sarà corretta!"
                        LogWrite(msgtext, True)
                    Else
                        ' This rate is used only in the V and C branches, to build dIvaCompensaz
                        ' from the imponibile.
                        dAliqAgricEx = NTSCDec(dttCodIVA.Rows(0).Item("tb_aliq"))
                    End If
                    dttCodIVA.Clear()
                    dttCodIVA.Dispose()

                End If
            Else
                dAliqAgricEx = 0
            End If

            ' This value selects which 74ter bucket (UE, ExtraUE, mixed, margin) the amount goes
            ' to in each register branch.
            cArt73T = NTSCStr(dtrMoviva("tb_art73t"))

            ' A "P" type reverses the sign of both amounts, e.g. imponib 100 and importo 22 become
            ' -100 and -22. Every later sum uses these signed values.
            If NTSCStr(dtrMoviva("mi_tipoivaed")) = "P" Then
                dImpImponib = ArrDbl(NTSCDec(dtrMoviva("mi_imponib")) * -1, oCldLiqi.TrovaNdec(0))
                dImpIva = ArrDbl((NTSCDec(dtrMoviva("mi_importo")) * -1), oCldLiqi.TrovaNdec(0))
            Else
                dImpImponib = ArrDbl(NTSCDec(dtrMoviva("mi_imponib")), oCldLiqi.TrovaNdec(0))
                dImpIva = ArrDbl(NTSCDec(dtrMoviva("mi_importo")), oCldLiqi.TrovaNdec(0))
            End If

            ' If the competence date is outside the period, the tax is only subtracted from
            ' dIvaNoLiquiSiReg and the method returns. No summary row is created and no other
            ' total changes; the Finally block still runs.
            If NTSCDate(dtrMoviva("mi_dtcomiva")) < NTSCDate(stredDatregini) Or NTSCDate(dtrMoviva("mi_dtcomiva")) > NTSCDate(stredDatregfin) Then
                dIvaNoLiquiSiReg = dIvaNoLiquiSiReg - dImpIva
                Exit Sub
            End If

            ' This is a linear search on LI_CODIVA, and the first matching row wins. row2 keeps
            ' its index for all updates below.
            For row = 0 To dttLiqiva.Rows.Count - 1
                If NTSCInt(dttLiqiva.Rows(row)("LI_CODIVA")) = NTSCInt(dtrMoviva("mi_codiva")) Then
                    bTrovata = True
                    row2 = row
                    Exit For
                End If
            Next

            ' A new row starts every amount column at 0, so the later additions begin from zero.
            ' AcceptChanges comes before InsertIntoLIQIVAQ2 so that the row is no longer in the
            ' Added state.
            If bTrovata = False Then
                'Aggiungo riga
                dttLiqiva.Rows.Add(dttLiqiva.NewRow)
                row2 = dttLiqiva.Rows.Count - 1
                With dttLiqiva.Rows(row2)
                    .Item("codditt") = NTSCStr(strDitta)
                    .Item("instid") = lIILiqiva
                    .Item("LI_CODATTI") = nLcodatti
                    .Item("LI_CODIVA") = NTSCInt(dtrMoviva("mi_codiva"))
                    .Item("LI_DESIVA") = NTSCStr(dtrMoviva("tb_desciva"))
                    .Item("LI_ALIQ") = NTSCDec(dtrMoviva("mi_aliqiva"))
                    .Item("li_imponac") = 0
                    .Item("li_imposac") = 0
                    .Item("li_imponve") = 0
                    .Item("li_imposve") = 0
                    .Item("LI_IMPONCO") = 0
                    .Item("LI_IMPOSCO") = 0
                    .Item("li_imponacind") = 0
                    .Item("li_imposacind") = 0
                End With
                dttLiqiva.AcceptChanges()
                oCldLiqi.InsertIntoLIQIVAQ2(strDitta, lIILiqiva, nLcodatti, dtrMoviva)
            End If

            ' If the competence date is in the period but the registration date is not, the tax is
            ' subtracted from dIvaSiLiquiNoReg. Unlike the check above, processing continues.
            If NTSCDate(dtrMoviva("mi_datreg3")) < NTSCDate(stredDatregini) Or NTSCDate(dtrMoviva("mi_datreg3")) > NTSCDate(stredDatregfin) Then
                dIvaSiLiquiNoReg = dIvaSiLiquiNoReg - dImpIva
            End If

            Select Case NTSCStr(dtrMoviva("mi_tregiva"))
                Case "A" 'ACQUISTI

                    ' Purchases add the signed amounts as they are; the sales and receipts
                    ' branches negate them instead.
                    With dttLiqiva.Rows(row2)
                        .Item("li_imponac") = ArrDbl(NTSCDec(.Item("li_imponac")) + dImpImponib, oCldLiqi.TrovaNdec(0))
                        .Item("li_imposac") = ArrDbl(NTSCDec(.Item("li_imposac")) + dImpIva, oCldLiqi.TrovaNdec(0))
                    End With

                    ' A movement with 0% non-deductible adds its whole tax to both the deductible
                    ' totals.
                    If NTSCDec(dtrMoviva("mi_indetr")) = 0 Then 'detraibilità al 100%
                        dTotivaded = ArrDbl(dTotivaded + dImpIva, oCldLiqi.TrovaNdec(0))
                        dTotivadedNI = ArrDbl(dTotivadedNI + dImpIva, oCldLiqi.TrovaNdec(0))

                    Else

                        ' With strMentriinput "A" and any prorata other than "N", the percentage
                        ' comes from tb_inded rather than from the adjusted dRettIvadetr.
                        If strMentriinput = "A" And strProrata <> "N" Then
                            If NTSCDec(dtrMoviva("tb_inded")) = 0 Then
                                dTotivaded = ArrDbl(dTotivaded + dImpIva, oCldLiqi.TrovaNdec(0))

                                dTotivadedNI = ArrDbl(dTotivadedNI + dImpIva, oCldLiqi.TrovaNdec(0))

                            Else

                                ' The share is computed on the absolute value and its sign is
                                ' restored after ArrDblEcc, so ArrDblEcc always receives a
                                ' non-negative figure. For example, dImpIva -22 at 40 gives 8.8,
                                ' which becomes -8.8.
                                If dImpIva < 0 Then
                                    dIvaInDetr = Math.Abs(dImpIva) * NTSCDec(dtrMoviva("tb_inded")) / 100
                                    dIvaInDetr = ArrDblEcc(dIvaInDetr, oCldLiqi.TrovaNdec(0)) * -1
                                Else
                                    dIvaInDetr = dImpIva * NTSCDec(dtrMoviva("tb_inded")) / 100
                                    dIvaInDetr = ArrDblEcc(dIvaInDetr, oCldLiqi.TrovaNdec(0))
                                End If

                                ' Only the deductible part enters dTotivaded; e.g. 22 at 40% adds
                                ' 22 - 8.8 = 13.2. The non-deductible 8.8 goes to the row's
                                ' li_imposacind.
                                dTotivaded = ArrDbl(dTotivaded + dImpIva - dIvaInDetr, oCldLiqi.TrovaNdec(0))

                                dttLiqiva.Rows(row2)("li_imposacind") = NTSCDec(dttLiqiva.Rows(row2)("li_imposacind")) + dIvaInDetr
                            End If

                        Else

                            ' In this path the percentage is dRettIvadetr, which under prorata "P"
                            ' may already have been replaced by tb_inded.
                            If dImpIva < 0 Then
                                dIvaInDetr = Math.Abs(dImpIva) * dRettIvadetr / 100
                                dIvaInDetr = ArrDblEcc(dIvaInDetr, oCldLiqi.TrovaNdec(0)) * -1
                            Else
                                dIvaInDetr = dImpIva * dRettIvadetr / 100
                                dIvaInDetr = ArrDblEcc(dIvaInDetr, oCldLiqi.TrovaNdec(0))
                            End If

                            dTotivaded = ArrDbl(dTotivaded + dImpIva - dIvaInDetr, oCldLiqi.TrovaNdec(0))

                            dttLiqiva.Rows(row2)("li_imposacind") = NTSCDec(dttLiqiva.Rows(row2)("li_imposacind")) + dIvaInDetr

                            ' Under prorata the non-deductible share is also computed from the
                            ' original mi_indetr, and the gap between the two shares goes to
                            ' dTotivaindes. For example, dImpIva 22, mi_indetr 40 and tb_inded 100
                            ' give nIvaIndetr 8.8 and dIvaInDetr 22, so -13.2 is added. nIvaIndetr
                            ' is used again for the Erario rows.
                            If strProrata = "P" Then
                                'NUOVO
                                If dImpIva < 0 Then
                                    nIvaIndetr = Math.Abs(dImpIva) * NTSCDec(dtrMoviva("mi_indetr")) / 100
                                    nIvaIndetr = ArrDblEcc(nIvaIndetr, oCldLiqi.TrovaNdec(0)) * -1
                                Else
                                    nIvaIndetr = dImpIva * NTSCDec(dtrMoviva("mi_indetr")) / 100
                                    nIvaIndetr = ArrDblEcc(nIvaIndetr, oCldLiqi.TrovaNdec(0))
                                End If

                                dTotivaindes = ArrDbl(dTotivaindes + (nIvaIndetr - dIvaInDetr), oCldLiqi.TrovaNdec(0))
                                If NTSCStr(dtrMoviva("tb_nocalcint")) = "N" Then
                                    dTotivaindesNI = ArrDbl(dTotivaindesNI + (nIvaIndetr - dIvaInDetr), oCldLiqi.TrovaNdec(0))
                                End If
                            End If

                            'non devo liquidare l'iva detraibile se la tabella iva e' impostata a 'N'
                            If NTSCStr(dtrMoviva("tb_nocalcint")) = "N" Then
                                ' Here dTotivadedNI gets the same deductible amount as dTotivaded,
                                ' but only for codes whose tb_nocalcint is "N".
                                dTotivadedNI = ArrDbl(dTotivadedNI + dImpIva - dIvaInDetr, oCldLiqi.TrovaNdec(0))
                            End If
                        End If
                    End If

                    ' dImpIva is already sign-reversed for "P" movements, so this adds the
                    ' reversed tax.
                    If bIvaedintegr = True Then
                        If NTSCStr(dtrMoviva("mi_tipoivaed")) = "P" Then
                            dTotivincsacq = ArrDbl(dTotivincsacq + dImpIva, oCldLiqi.TrovaNdec(0))
                        End If
                    End If
                    '10/12/2008 Aggiunta parte per 74ter
                    If str74Ter = "S" Then
                        ' The bracket is the dtt74Ter row whose dtIni..dtFin range contains the
                        ' registration date, and only the first match is updated. With no match a
                        ' warning is logged and no bucket changes.
                        DRvs = dtt74Ter.Select("dtIni <= " & CDataSQL(NTSCDate(dtrMoviva("mi_datreg3"))) & _
                                      " AND dtFin >= " & CDataSQL(NTSCDate(dtrMoviva("mi_datreg3"))))
                        If DRvs.Length = 0 Then
                            msgtext = "ATTENZIONE: " + vbCrLf + "In anagrafica ditta, nell'attività di tipo AGENZIE DI VIAGGIO (74ter) non è presente nessuno scaglione di aliquota che contenga la data |" & NTSCDate(dtrMoviva("mi_datreg3")).ToShortDateString & "|. La liquidazione non sarà corretta!"
                            LogWrite(msgtext, True)
                        End If
                        ' Purchase codes 1, 2, 4 and 5 add only the imponibile to their acq_
                        ' bucket. Codes 3 and 0 log a warning, and any other value does nothing.
                        Select Case cArt73T
                            Case "1" 'UE
                                If DRvs.Length > 0 Then
                                    DRvs(0).Item("acq_UE") = ArrDbl(NTSCDec(DRvs(0).Item("acq_UE")) + dImpImponib, oCldLiqi.TrovaNdec(0)) 'solo l'imponibile
                                End If
                            Case "2" 'ExtraUE
                                If DRvs.Length > 0 Then
                                    DRvs(0).Item("acq_ExUE") = ArrDbl(NTSCDec(DRvs(0).Item("acq_ExUE")) + dImpImponib, oCldLiqi.TrovaNdec(0)) 'solo l'imponibile
                                End If
                            Case "4" 'UE Viaggio in Margine
                                If DRvs.Length > 0 Then
                                    DRvs(0).Item("acq_UEvm") = ArrDbl(NTSCDec(DRvs(0).Item("acq_UEvm")) + dImpImponib, oCldLiqi.TrovaNdec(0)) 'solo l'imponibile
                                End If
                            Case "5" 'ExtraUE Viaggio in Margine
                                If DRvs.Length > 0 Then
                                    DRvs(0).Item("acq_ExUEvm") = ArrDbl(NTSCDec(DRvs(0).Item("acq_ExUEvm")) + dImpImponib, oCldLiqi.TrovaNdec(0)) 'solo l'imponibile
                                End If
                            Case "3" 'UE/ExtraUE
                                msgtext = "ATTENZIONE: " + vbCrLf + "Nell'attività di tipo AGENZIE DI VIAGGIO (74ter) nel registro ACQUISTI sono stati utilizzati dei codici IVA relativi a vendite. La liquidazione potrebbe essere sbagliata!"
                                LogWrite(msgtext, True)
                            Case "0" 'niente
                                msgtext = "ATTENZIONE: " + vbCrLf + "Nell'attività di tipo AGENZIE DI VIAGGIO (74ter) nel registro ACQUISTI sono stati utilizzati dei codici IVA non corretti. La liquidazione potrebbe essere sbagliata!"
                                LogWrite(msgtext, True)
                        End Select
                    End If

                Case "V"  'VENDITE
                    'In questo caso non si gestisce la detrazione

                    dttLiqiva.Rows(row2)("li_imponve") = ArrDbl(NTSCDec(dttLiqiva.Rows(row2)("li_imponve")) + (dImpImponib * -1), oCldLiqi.TrovaNdec(0))
                    ' Sales negate the signed amounts, so a movement of -1000/-220 adds 1000 and
                    ' 220 to the row and 220 to dTotIvadov. No non-deductible share applies here.
                    dttLiqiva.Rows(row2)("li_imposve") = ArrDbl(NTSCDec(dttLiqiva.Rows(row2)("li_imposve")) + (dImpIva * -1), oCldLiqi.TrovaNdec(0))
                    dTotIvadov = ArrDbl(dTotIvadov + (dImpIva * -1), oCldLiqi.TrovaNdec(0))

                    'NUOVO
                    If NTSCStr(dtrMoviva("tb_tipmov")) = "P" Then
                        ' Movements whose tb_tipmov is "P" are also summed separately, both tax
                        ' and imponibile, in the split totals.
                        dTotIvasplit = ArrDbl(dTotIvasplit + (dImpIva * -1), oCldLiqi.TrovaNdec(0))
                        dTotImponIvasplit = ArrDbl(dTotImponIvasplit + (dImpImponib * -1), oCldLiqi.TrovaNdec(0))
                    End If

                    If NTSCStr(dtrMoviva("tb_nocalcint")) = "N" Then
                        ' As for purchases, the NI total takes only codes whose tb_nocalcint is
                        ' "N".
                        dTotivadovNI = ArrDbl(dTotivadovNI + (dImpIva * -1), oCldLiqi.TrovaNdec(0))
                    End If

                    ' The integrated-VAT total and the agricultural compensation that follows both
                    ' use the negated figures. For example, imponibile -1000 at an agricultural
                    ' rate of 10 adds 100 to dIvaCompensaz.
                    If bIvaedintegr = True Then
                        If NTSCStr(dtrMoviva("mi_tipoivaed")) = "P" Then
                            dTotivincs = ArrDbl(dTotivincs + (dImpIva * -1), oCldLiqi.TrovaNdec(0))
                        End If
                    End If

                    '11/07/2014
                    If strAgric = "S" And dAliqAgricEx <> 0 Then
                        'Calcolo l'iva da compensare per i codici iva riferiti ad aliquote agricole
                        dIvaCompensaz = ArrDbl(dIvaCompensaz + ((dImpImponib * -1) * dAliqAgricEx / 100), oCldLiqi.TrovaNdec(0))
                    End If

                    ' The bracket is found the same way as for purchases. Sales codes 1, 2 and 3
                    ' feed the ven_ buckets, and codes 4 and 5 are purchase codes, so they only
                    ' log a warning.
                    If str74Ter = "S" Then
                        DRvs = dtt74Ter.Select("dtIni <= " & CDataSQL(NTSCDate(dtrMoviva("mi_datreg3"))) & _
                                          " AND dtFin >= " & CDataSQL(NTSCDate(dtrMoviva("mi_datreg3"))))
                        If DRvs.Length = 0 Then
                            msgtext = "ATTENZIONE: " + vbCrLf + "In anagrafica ditta, nell'attività di tipo AGENZIE DI VIAGGIO (74ter) non è presente nessuno scaglione di aliquota che contenga la data |" & NTSCDate(dtrMoviva("mi_datreg3")).ToShortDateString & "|. La liquidazione non sarà corretta!"
                            LogWrite(msgtext, True)
                        End If
                        Select Case cArt73T
                            Case "1" 'UE
                                If DRvs.Length > 0 Then
                                    DRvs(0).Item("ven_UE") = ArrDbl(NTSCDec(DRvs(0).Item("ven_UE")) + (dImpImponib * -1), oCldLiqi.TrovaNdec(0))
                                End If
                            Case "2" 'ExtraUE
                                If DRvs.Length > 0 Then
                                    DRvs(0).Item("ven_ExUE") = ArrDbl(NTSCDec(DRvs(0).Item("ven_ExUE")) + (dImpImponib * -1), oCldLiqi.TrovaNdec(0))
                                End If
                            Case "3" 'UE/ExtraUE
                                If DRvs.Length > 0 Then
                                    DRvs(0).Item("ven_Misti") = ArrDbl(NTSCDec(DRvs(0).Item("ven_Misti")) + (dImpImponib * -1), oCldLiqi.TrovaNdec(0))
                                End If
                            Case "4", "5" 'UE Viaggio in margine / ExtraUE Viaggio in margine
                                msgtext = "ATTENZIONE: " + vbCrLf + "Nell'attività di tipo AGENZIE DI VIAGGIO (74ter) nel registro VENDITE sono stati utilizzati dei codici IVA relativi ad acquisti. La liquidazione potrebbe essere sbagliata!"
                                LogWrite(msgtext, True)

                            Case "0" 'niente
                                msgtext = "ATTENZIONE: " + vbCrLf + "Nell'attività di tipo AGENZIE DI VIAGGIO (74ter) nel registro VENDITE sono stati utilizzati dei codici IVA non corretti. La liquidazione potrebbe essere sbagliata!"
                                LogWrite(msgtext, True)
                        End Select
                    End If

                Case "C"  'CORRISPETTIVI
                    'In questo caso non si gestisce la detrazione
                    If strVentilazione = "N" Then
                        ' The row's receipt columns and the agricultural compensation are updated
                        ' only when strVentilazione is "N". The tax still reaches dTotIvadov and
                        ' the totals below in every case.
                        dttLiqiva.Rows(row2)("LI_IMPONCO") = ArrDbl(NTSCDec(dttLiqiva.Rows(row2)("LI_IMPONCO")) + (dImpImponib * -1), oCldLiqi.TrovaNdec(0))
                        dttLiqiva.Rows(row2)("LI_IMPOSCO") = ArrDbl(NTSCDec(dttLiqiva.Rows(row2)("LI_IMPOSCO")) + (dImpIva * -1), oCldLiqi.TrovaNdec(0))

                        '11/07/2014
                        If strAgric = "S" And dAliqAgricEx <> 0 Then
                            'Calcolo l'iva da compensare per i codici iva riferiti ad aliquote agricole
                            dIvaCompensaz = ArrDbl(dIvaCompensaz + ((dImpImponib * -1) * dAliqAgricEx / 100), oCldLiqi.TrovaNdec(0))
                        End If

                    End If
                    dTotIvadov = ArrDbl(dTotIvadov + (dImpIva * -1), oCldLiqi.TrovaNdec(0))
                    If NTSCStr(dtrMoviva("tb_tipmov")) = "P" Then
                        dTotIvasplit = ArrDbl(dTotIvasplit + (dImpIva * -1), oCldLiqi.TrovaNdec(0))
                        dTotImponIvasplit = ArrDbl(dTotImponIvasplit + (dImpImponib * -1), oCldLiqi.TrovaNdec(0))
                    End If

                    If NTSCStr(dtrMoviva("tb_nocalcint")) = "N" Then
                        dTotivadovNI = ArrDbl(dTotivadovNI + (dImpIva * -1), oCldLiqi.TrovaNdec(0))
                    End If

                    If bIvaedintegr = True Then
                        If NTSCStr(dtrMoviva("mi_tipoivaed")) = "P" Then
                            dTotivincs = ArrDbl(dTotivincs + (dImpIva * -1), oCldLiqi.TrovaNdec(0))
                        End If
                    End If

                    ' Receipts use the same bracket lookup and the same ven_ buckets as sales;
                    ' only the warning text names a different register.
                    If str74Ter = "S" Then
                        DRvs = dtt74Ter.Select("dtIni <= " & CDataSQL(NTSCDate(dtrMoviva("mi_datreg3"))) & _
                                          " AND dtFin >= " & CDataSQL(NTSCDate(dtrMoviva("mi_datreg3"))))
                        If DRvs.Length = 0 Then
                            msgtext = "ATTENZIONE: " + vbCrLf + "In anagrafica ditta, nell'attività di tipo AGENZIE DI VIAGGIO (74ter) non è presente nessuno scaglione di aliquota che contenga la data |" & NTSCDate(dtrMoviva("mi_datreg3")).ToShortDateString & "|. La liquidazione non sarà corretta!"
                            LogWrite(msgtext, True)
                        End If
                        Select Case cArt73T
                            Case "1" 'UE
                                If DRvs.Length > 0 Then
                                    DRvs(0).Item("ven_UE") = ArrDbl(NTSCDec(DRvs(0).Item("ven_UE")) + (dImpImponib * -1), oCldLiqi.TrovaNdec(0))
                                End If
                            Case "2" 'ExtraUE
                                If DRvs.Length > 0 Then
                                    DRvs(0).Item("ven_ExUE") = ArrDbl(NTSCDec(DRvs(0).Item("ven_ExUE")) + (dImpImponib * -1), oCldLiqi.TrovaNdec(0))
                                End If
                            Case "3" 'UE/ExtraUE
                                If DRvs.Length > 0 Then
                                    DRvs(0).Item("ven_Misti") = ArrDbl(NTSCDec(DRvs(0).Item("ven_Misti")) + (dImpImponib * -1), oCldLiqi.TrovaNdec(0))
                                End If
                            Case "4", "5" 'UE Viaggio in margine / ExtraUE Viaggio in margine
                                msgtext = "ATTENZIONE: " + vbCrLf + "Nell'attività di tipo AGENZIE DI VIAGGIO (74ter) nel registro CORRISPETTIVI sono stati utilizzati dei codici IVA relativi ad acquisti. La liquidazione potrebbe essere sbagliata!"
                                LogWrite(msgtext, True)
                            Case "0" 'niente
                                msgtext = "ATTENZIONE: " + vbCrLf + "Nell'attività di tipo AGENZIE DI VIAGGIO (74ter) nel registro CORRISPETTIVI sono stati utilizzati dei codici IVA non corretti. La liquidazione potrebbe essere sbagliata!"
                                LogWrite(msgtext, True)

                        End Select
                    End If

            End Select

            ' Every path that reaches here updates the row at row2 and then passes it to
            ' UpdateLIQIVAQ2.
            dttLiqiva.AcceptChanges()
            oCldLiqi.UpdateLIQIVAQ2(dttLiqiva.Rows(row2))

            'Calcolo l'importo da aggiungere alle righe del registro Erario
            If bGenRegErario = True And strNoGenRegErario = "" And ((dImpIva - dIvaInDetr <> 0) Or (str74Ter = "S") Or (strMargine <> "N")) Then
                ' Only runs when Erario generation is on and there is a net tax, a 74ter activity
                ' or a margin scheme. Rows are keyed by mi_conto, and a missing account gets a new
                ' row stamped with the register type; the Select is then repeated so that DRvs(0)
                ' is that new row.
                DRvs = dttRegErario.Select("conto = " & dtrMoviva("mi_conto").ToString)
                If DRvs.Length = 0 Then
                    dttRegErario.Rows.Add(dttRegErario.NewRow)
                    dttRegErario.Rows(dttRegErario.Rows.Count - 1).Item("conto") = dtrMoviva("mi_conto")
                    dttRegErario.Rows(dttRegErario.Rows.Count - 1).Item("tipo") = NTSCStr(dtrMoviva("mi_tregiva"))
                    DRvs = dttRegErario.Select("conto = " & dtrMoviva("mi_conto").ToString)
                End If
                ' Under prorata the net uses nIvaIndetr, otherwise dIvaInDetr, which stays 0
                ' outside purchases. The amount is negated, so a fully deductible purchase of 22
                ' adds -22 and a sale of -220 adds 220.
                If strProrata = "P" Then

                    DRvs(0).Item("importo") = NTSCDec(DRvs(0).Item("importo")) + ((dImpIva - nIvaIndetr) * -1) 'importo iva
                    DRvs(0).Item("impattcorr") = NTSCDec(DRvs(0).Item("impattcorr")) + ((dImpIva - nIvaIndetr) * -1) 'importo attività corrente
                Else

                    DRvs(0).Item("importo") = NTSCDec(DRvs(0).Item("importo")) + ((dImpIva - dIvaInDetr) * -1) 'importo iva
                    DRvs(0).Item("impattcorr") = NTSCDec(DRvs(0).Item("impattcorr")) + ((dImpIva - dIvaInDetr) * -1) 'importo attività corrente
                End If
            End If

        Catch ex As Exception

            ' When GestErrorCallThrow() is True the error is rethrown as an NTSException.
            ' Otherwise it is raised through ThrowRemoteEvent and the method returns, keeping any
            ' updates already made to the tables and totals.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

        Finally
            'Pulizia di tutto e distruzione degli oggetti
            dttCodIVA.Clear()
            ' Runs on every exit, including the early return for out-of-period movements.
            dttCodIVA.Dispose()
        End Try
    End Sub

End Class
