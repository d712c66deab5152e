' Works out the installment schedule of a stored document and how each installment shares the
' scheduled amount. Elabora_CalcolaTotaliDoc reads the document row and fills P with the total,
' tax and expenses. It takes installments from CalcolaScad or from the document's own stored
' installment columns, then collapses or merges them by installment type and strTipoProv, leaving
' the count in nTotRate. Elabora_CalcolaQuote then uses that same P, nTotRate and the unsigned tax
' total dTm_totiva to give each installment its fraction. Both methods read the current document
' row of dttTestmag at nIndiceTestmag.
Imports SytaVan.CLN__STD
Imports SytaVan.CLELBMENU
Imports System.Data

Partial Public Class CLEPRGNPV
    Inherits CLE__BASN

    ''' <summary>
    ''' Fills P and the ByRef totals for one document row, and sets nTotRate, nTiprata and
    ''' nTipoPaga. It returns True when the schedule is usable. It returns False when a calculated
    ''' schedule has fewer than one installment, or when an exception is reported through the remote
    ''' event.
    ''' </summary>
    Public Overridable Function Elabora_CalcolaTotaliDoc(ByRef dtrT As DataRow, ByRef P As ParamCalcScad, _
                            ByRef dPv_totiva As Decimal, ByRef dPv_totivav As Decimal, _
                            ByRef dTm_totiva As Decimal, ByRef dTm_totivav As Decimal, _
                            ByRef nRataRd As Integer, ByRef nTotRate As Integer, ByRef lPv_conto As Integer, _
                            ByRef nTipoPaga As Integer, _
                            ByRef dPv_totrd As Decimal, ByRef dPv_totrdv As Decimal, _
                            ByRef dPv_totrb As Decimal, ByRef dPv_totrbv As Decimal, _
                            ByVal strTipoProv As String, _
                            ByRef nTotRatenew As Integer, ByRef PNew As ParamCalcScad, _
                            ByRef nTiprata() As Integer, ByRef nTipratanew() As Integer, ByVal strOrigine As String) As Boolean
        Dim nI As Integer
        Dim strErr As String = ""
        Try

            ' Tax totals are reset on every call because the loop below only adds to them.
            dPv_totiva = 0
            dPv_totivav = 0
            dTm_totiva = 0
            dTm_totivav = 0

            With dtrT

                P.nCodpaga = NTSCInt(.Item("tm_codpaga"))
                P.strDatrif = NTSCStr(.Item("tm_datdoc"))

                ' With tb_decpaga 4, due dates run from the payment date instead of the document
                ' date, but only when that date is filled.
                If NTSCInt(.Item("tb_decpaga")) = 4 And NTSCStr(.Item("tm_datapag")) <> "" Then _
                                P.strDatrif = NTSCStr(.Item("tm_datapag"))

                ' The scheduled amount excludes tm_totomag, for example 1000 total with 100 in
                ' tm_totomag gives 900.
                P.dTotfat = NTSCDec(.Item("tm_totdoc")) - NTSCDec(.Item("tm_totomag"))
                P.dIva = 0
                P.dIvaval = 0

                ' All eight tax slots are read from row nIndiceTestmag of dttTestmag, not from
                ' dtrT. They are added into the dTm/dPv totals only when tb_prirata is positive
                ' and bConsIvaSuPagamenti is set; otherwise those totals stay zero.
                For nI = 1 To 8
                    P.dIva += NTSCDec(dttTestmag.Rows(nIndiceTestmag).Item("tm_imposta_" & nI.ToString))
                    P.dIvaval += NTSCDec(dttTestmag.Rows(nIndiceTestmag).Item("tm_impostav_" & nI.ToString))

                    If NTSCInt(.Item("tb_prirata")) > 0 And bConsIvaSuPagamenti Then
                        dPv_totiva += NTSCDec(dttTestmag.Rows(nIndiceTestmag).Item("tm_imposta_" & nI.ToString))
                        dPv_totivav += NTSCDec(dttTestmag.Rows(nIndiceTestmag).Item("tm_impostav_" & nI.ToString))
                    End If
                Next
                ' The dTm copies are taken before the sign change below, so they stay positive for
                ' document kinds N, £ and M. Elabora_CalcolaQuote receives this unsigned value.
                dTm_totiva = dPv_totiva
                dTm_totivav = dPv_totivav

                If NTSCStr(.Item("tm_tipork")) = "N" Or NTSCStr(.Item("tm_tipork")) = "£" Or NTSCStr(.Item("tm_tipork")) = "M" Then
                    dPv_totiva *= -1
                    dPv_totivav *= -1
                End If

                ' Only tm_speaccv has a currency counterpart, so dSpeseval holds less than
                ' dSpese's three parts.
                P.dSpese = NTSCDec(.Item("tm_bolli")) + NTSCDec(.Item("tm_speinc")) + NTSCDec(.Item("tm_speacc"))
                P.dSpeseval = NTSCDec(.Item("tm_speaccv"))

                nRataRd = 0

                ' Bit 1 of tm_ccambiati marks installments already saved on the document;
                ' tb_flcondp "S" asks for a schedule split by type.
                If (NTSCInt(.Item("tm_ccambiati")) And &H1) <> 0 Or _
                                      NTSCStr(.Item("tb_flcondp")) = "S" Then
                    If (NTSCInt(.Item("tm_ccambiati")) And &H1) = 0 Then
                        nTotRate = CType(oCleComm, CLELBMENU).CalcolaScad(strDittaCorrente, P.nCodpaga, P.strDatrif, _
                                                      P.dTotfat, P.dTotfatval, P.dIva, P.dIvaval, _
                                                      P.dSpese, P.dSpeseval, P.strDatsca, P.dImpsca, P.dImpscaval, nTiprata, strErr, _
                                                      NTSCInt(.Item("tm_valuta")), lPv_conto)
                        If strErr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strErr))
                    Else
                        ' nTotRate ends at the last slot with a nonzero type. For example, types
                        ' in slots 1 and 3 give 3, and slot 2 keeps whatever P already held there.
                        For nI = 1 To 8
                            If NTSCInt(dttTestmag.Rows(nIndiceTestmag).Item("tm_tippaga_" & nI.ToString)) <> 0 Then
                                nTotRate = nI
                                P.strDatsca(nI) = NTSCStr(dttTestmag.Rows(nIndiceTestmag).Item("tm_datsca_" & nI.ToString))
                                P.dImpsca(nI) = NTSCDec(dttTestmag.Rows(nIndiceTestmag).Item("tm_impsca_" & nI.ToString))
                                P.dImpscaval(nI) = NTSCDec(dttTestmag.Rows(nIndiceTestmag).Item("tm_impscav_" & nI.ToString))
                                nTiprata(nI) = NTSCInt(dttTestmag.Rows(nIndiceTestmag).Item("tm_tippaga_" & nI.ToString))
                            End If
                        Next
                    End If

                    dPv_totrd = 0 : dPv_totrdv = 0 : dPv_totrb = 0 : dPv_totrbv = 0
                    ' Types below 3 add to the dPv_totrb totals and all other types add to the
                    ' dPv_totrd totals, in both document and currency amounts.
                    For nI = 1 To nTotRate
                        If nTiprata(nI) < 3 Then
                            dPv_totrb += P.dImpsca(nI)
                            dPv_totrbv += P.dImpscaval(nI)
                        Else
                            dPv_totrd += P.dImpsca(nI)
                            dPv_totrdv += P.dImpscaval(nI)
                        End If
                    Next

                    ' With no type 3 or higher, the first installment's type stands for the whole
                    ' payment, and kind F keeps a single installment.
                    If dPv_totrd = 0 Then
                        nTipoPaga = nTiprata(1)
                        If strTipoProv = "F" Then nTotRate = 1
                    Else
                        If dPv_totrb = 0 Then
                            Select Case strTipoProv
                                Case "I", "M"
                                    If strTipoProv = "I" Then
                                        If nTiprata(1) > 2 Then
                                            nTotRate = 1
                                            nTipoPaga = nTiprata(1)
                                        Else
                                            nTipoPaga = nTiprata(1)
                                        End If
                                        Return True
                                    End If
                                Case Else
                                    nTotRate = 1
                                    nTipoPaga = nTiprata(1)
                                    Return True
                            End Select
                        End If

                        If strTipoProv = "F" Then
                            nTotRate = 1
                            nTipoPaga = nTiprata(1)
                        Else

                            ' Types below 3 are kept one by one, while all type 3+ installments
                            ' fold into the first one found, keeping its date. For example, types
                            ' 1,3,3,2 with amounts 100,50,30,20 give 1:100, 3:80, 2:20, with
                            ' nRataRd 2.
                            nTotRatenew = 0
                            nRataRd = 0

                            For nI = 1 To nTotRate
                                If nTiprata(nI) < 3 Then
                                    nTotRatenew += 1
                                    PNew.strDatsca(nTotRatenew) = P.strDatsca(nI)
                                    PNew.dImpsca(nTotRatenew) = P.dImpsca(nI)
                                    PNew.dImpscaval(nTotRatenew) = P.dImpscaval(nI)
                                    nTipratanew(nTotRatenew) = nTiprata(nI)
                                Else
                                    If nRataRd = 0 Then
                                        nTotRatenew += 1
                                        PNew.strDatsca(nTotRatenew) = P.strDatsca(nI)
                                        PNew.dImpsca(nTotRatenew) = P.dImpsca(nI)
                                        PNew.dImpscaval(nTotRatenew) = P.dImpscaval(nI)
                                        nTipratanew(nTotRatenew) = nTiprata(nI)
                                        nRataRd = nTotRatenew
                                    Else
                                        PNew.dImpsca(nRataRd) = PNew.dImpsca(nRataRd) + P.dImpsca(nI)
                                        PNew.dImpscaval(nRataRd) = PNew.dImpscaval(nRataRd) + P.dImpscaval(nI)
                                    End If
                                End If
                            Next nI
                            nTotRate = nTotRatenew

                            ' The merged list is copied back over P and nTiprata, so callers see
                            ' only the reduced schedule.
                            For nI = 1 To nTotRate
                                P.strDatsca(nI) = PNew.strDatsca(nI)
                                P.dImpsca(nI) = PNew.dImpsca(nI)
                                P.dImpscaval(nI) = PNew.dImpscaval(nI)
                                nTiprata(nI) = nTipratanew(nI)
                            Next
                            nTipoPaga = 2

                        End If
                    End If


                Else
                    ' Without custom conditions the payment type comes from the table, and slot 1
                    ' of nTiprata is seeded with it before CalcolaScad runs.
                    nTipoPaga = NTSCInt(.Item("tb_tippaga"))
                    nTiprata(1) = nTipoPaga
                    If strTipoProv = "M" Or strTipoProv = "I" Then
                        If strTipoProv = "I" Then
                            If nTipoPaga > 2 Then
                                nTotRate = 1
                                If strOrigine <> "X" Then Return True
                            End If
                        End If

                        nTotRate = CType(oCleComm, CLELBMENU).CalcolaScad(strDittaCorrente, P.nCodpaga, P.strDatrif, _
                                              P.dTotfat, P.dTotfatval, P.dIva, P.dIvaval, _
                                              P.dSpese, P.dSpeseval, P.strDatsca, P.dImpsca, P.dImpscaval, nTiprata, strErr, _
                                              NTSCInt(.Item("tm_valuta")), lPv_conto)

                        If strErr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strErr))

                        If strTipoProv = "I" And strOrigine = "X" Then _
                                        dtrT.Item("tm_datsca_1") = NTSCDate(P.strDatsca(1))

                        ' A calculated schedule with no installments rejects the document with a
                        ' translated message that names its kind, number, series, year and date.
                        If nTotRate < 1 Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128728578726911205, _
                                "Attenzione!" & vbNewLine & _
                                "Documento '|" & .Item("tm_tipork").ToString & "|' n° |" & .Item("tm_numdoc").ToString & _
                                IIf(.Item("tm_serie").ToString.Trim <> "", "/", "").ToString & .Item("tm_serie").ToString.Trim & _
                                "| del |" & .Item("tm_anno").ToString & _
                                "|data |" & .Item("tm_datdoc").ToString & "|" & vbNewLine & _
                                "NON elaborato." & vbNewLine & _
                                "Numero di rate inferiore a 1.")))
                            Return False
                        End If

                    Else
                        nTotRate = 1
                        Return True
                    End If
                End If


            End With

            Return True

        Catch ex As Exception
            ' After the error is raised or thrown, Exit Function returns the Boolean default
            ' False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Sets dQuozRate(1..nTotRate) to each installment's share of the scheduled total, using
    ''' P.dImpsca as left by Elabora_CalcolaTotaliDoc.
    ''' </summary>
    Public Overridable Function Elabora_CalcolaQuote(ByRef dtrT As DataRow, _
                                            ByVal nTotRate As Integer, ByRef dQuozRate() As Decimal, ByVal dTm_totiva As Decimal, _
                                            ByRef P As ParamCalcScad) As Boolean
        Dim nI As Integer, dT_Totdoc As Decimal, dTm_Imposta_n As Decimal
        Dim dPerco_iva As Decimal

        Try

            dPerco_iva = 0
            dT_Totdoc = 0

            With dtrT
                ' dT_Totdoc is the part of the document not covered by installments, so the
                ' divisor below equals the sum of the installments.
                dT_Totdoc = NTSCDec(.Item("tm_totdoc")) - NTSCDec(.Item("tm_totomag"))
                For nI = 1 To nTotRate
                    dT_Totdoc -= P.dImpsca(nI)
                Next

                dTm_Imposta_n = dTm_totiva

                ' If the installments sum to zero, every share is 0, which avoids division by
                ' zero.
                For nI = 1 To nTotRate
                    If NTSCDec(.Item("tm_totdoc")) - NTSCDec(.Item("tm_totomag")) - dT_Totdoc = 0 Then
                        dQuozRate(nI) = 0
                    Else
                        dQuozRate(nI) = P.dImpsca(nI) / (NTSCDec(.Item("tm_totdoc")) - dT_Totdoc - NTSCDec(.Item("tm_totomag")))
                        ' Here tax is absorbed by the first installments, and shares are taken of
                        ' the amount left after tax. For example, installments 60, 40, 100 with
                        ' tax 50 give 10/150, 40/150 and then 1 minus their sum.
                        If NTSCInt(.Item("tb_prirata")) > 0 And bConsIvaSuPagamenti Then
                            If nI = nTotRate Then
                                ' The last installment takes whatever is left, so the shares add
                                ' up to exactly 1 despite decimal rounding.
                                dQuozRate(nI) = 1 - dPerco_iva
                            Else
                                ' Once the tax is used up, the installment share is its plain
                                ' amount over the net total, and it is added to dPerco_iva.
                                If dTm_Imposta_n = 0 Then
                                    dQuozRate(nI) = P.dImpsca(nI) / (NTSCDec(.Item("tm_totdoc")) - dT_Totdoc - NTSCDec(.Item("tm_totomag")) - dTm_totiva)
                                    dPerco_iva += dQuozRate(nI)
                                ElseIf dTm_Imposta_n <= P.dImpsca(nI) Then
                                    dQuozRate(nI) = (P.dImpsca(nI) - dTm_Imposta_n) / (NTSCDec(.Item("tm_totdoc")) - dT_Totdoc - NTSCDec(.Item("tm_totomag")) - dTm_totiva)
                                    dTm_Imposta_n = 0
                                    dPerco_iva += dQuozRate(nI)
                                Else
                                    ' The tax exceeds this installment, so it gets no share and
                                    ' the remaining tax drops by its amount. For example, tax 50
                                    ' against 30 leaves 20.
                                    dQuozRate(nI) = 0
                                    dTm_Imposta_n = dTm_Imposta_n - P.dImpsca(nI)
                                End If
                            End If
                        End If
                    End If
                Next
            End With


            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Exit Function
        End Try

    End Function
End Class
