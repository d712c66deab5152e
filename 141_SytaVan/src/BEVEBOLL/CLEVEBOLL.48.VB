Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    '
    '
    Public Overridable Sub AggiungiRigaDaProgetto(ByVal drRiga As DataRow, ByVal nRiga As Integer, ByVal strTipo As String)
        Dim dttT As New DataTable
        Dim nIva As Integer
        '
        Try
            ' carico correttamente i dati.
            ' carico l'articolo
            oCldBoll.ValCodiceDb(NTSCStr(drRiga("ivm_codart")), strDittaCorrente, "ARTICO", "S", "", dttT, "", "", "")
            '
            dttEC.Rows.Add()
            '
            dttEC.Rows(dttEC.Rows.Count - 1).Item("codditt") = strDittaCorrente
            dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_magaz") = dttET.Rows(0).Item("et_magaz")
            dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_causale") = dttET.Rows(0).Item("et_causale")
            '
            If Not String.IsNullOrWhiteSpace(NTSCStr(drRiga("ivm_codart"))) Then
                If dttT.Rows.Count > 0 Then
                    dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_codart") = drRiga("ivm_codart")
                    ' gestione unità di misura corretta.
                    If strTipo = "F" Then
                        If NTSCStr(drRiga("ivm_umprz")) = "S" Then
                            dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_unmis") = drRiga("ivm_unmis")
                        Else
                            dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_unmis") = drRiga("ivm_ump")
                        End If
                    Else
                        If NTSCStr(drRiga("ivm_umcosto")) = "S" Then
                            dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_unmis") = drRiga("ivm_unmis")
                        Else
                            dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_unmis") = drRiga("ivm_ump")
                        End If
                    End If
                    dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_ump") = drRiga("ivm_ump")
                Else
                    dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_codart") = "D"
                    dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_unmis") = " "
                    dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_ump") = " "
                End If
            Else
                dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_codart") = "D"
                dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_unmis") = " "
                dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_ump") = " "
            End If
            '
            dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_descr") = drRiga("ivm_descr")
            '
            ' gestione unità di misura corretta.
            If strTipo = "F" Then
                Dim nQuant As Decimal
                Dim nColli As Decimal
                If drRiga("ivm_tipopr").ToString = "C" Then
                    nQuant = NTSCDec(drRiga("ivm_quant"))
                    nColli = NTSCDec(drRiga("ivm_colli"))
                Else
                    If NTSCDec(drRiga("ivm_quantdafat")) <> 0 Then
                        nQuant = NTSCDec(drRiga("ivm_quantdafat"))
                        nColli = NTSCDec(drRiga("ivm_collidafatt"))
                    Else
                        nQuant = NTSCDec(drRiga("ivm_quantcons"))
                        nColli = NTSCDec(drRiga("ivm_collicons"))
                    End If
                    If nQuant = 0 And drRiga("ivm_flkit").ToString <> " " Then
                        nQuant = NTSCDec(drRiga("ivm_quant"))
                        nColli = NTSCDec(drRiga("ivm_colli"))
                    End If
                End If
                dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_umprz") = NTSCStr(drRiga("ivm_umprz"))
                If NTSCStr(drRiga("ivm_umprz")) = "S" Then
                    dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_colli") = nColli - NTSCDec(drRiga("ivm_collifatt"))
                Else
                    dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_colli") = nQuant - NTSCDec(drRiga("ivm_quantfatt"))
                End If
            Else
                dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_umprz") = NTSCStr(drRiga("ivm_umcosto"))
                If NTSCStr(drRiga("ivm_umcosto")) = "S" Then
                    dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_colli") = NTSCDec(drRiga("ivm_colli")) - NTSCDec(drRiga("ivm_collicons"))
                Else
                    dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_colli") = NTSCDec(drRiga("ivm_quant")) - NTSCDec(drRiga("ivm_quantcons"))
                End If
            End If
            '
            nIva = NTSCInt(drRiga("ivm_codiva"))
            If strTipo <> "F" Then
                ' carico correttamente i dati.
                Dim dttArt As New DataTable
                oCldBoll.ValCodiceDb(NTSCStr(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_codart")), strDittaCorrente, "ARTICO", "S", "", dttArt, "", "", "")
                If dttArt.Rows.Count > 0 AndAlso NTSCInt(dttArt.Rows(0).Item("ar_codivaa")) <> 0 Then nIva = NTSCInt(dttArt.Rows(0).Item("ar_codivaa"))
            End If
            '
            dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_codiva") = nIva
            '
            If strTipo = "F" Then
                dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_flkit") = drRiga("ivm_flkit")
                If drRiga("ivm_flkit").ToString = "T" Or drRiga("ivm_flkit").ToString = "B" Then
                    dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_ktriga") = nRiga
                End If
                If String.IsNullOrWhiteSpace(NTSCStr(drRiga("ivm_flkit"))) Or NTSCStr(drRiga("ivm_flkit")) = "S" Or NTSCStr(drRiga("ivm_flkit")) = "B" Then
                    If NTSCDec(drRiga("ivm_totman")) = 0 Then
                        dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_prezzo") = drRiga("ivm_prezzo")
                        dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_scont1") = drRiga("ivm_sconto")
                    Else
                        If NTSCDec(drRiga("ivm_quant")) <> 0 Then
                            dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_prezzo") = NTSCDec(drRiga("ivm_totman")) / NTSCDec(drRiga("ivm_quant"))
                        Else
                            dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_prezzo") = NTSCDec(drRiga("ivm_totman"))
                        End If
                    End If
                End If
            Else
                ' per il preventivato di bollettazione non carico il prezzo come da default ma lo tengo vuoto.
                If (Not bRicalcolaPrezziImpiantistiConsuntivaz OrElse
                            (NTSCStr(drRiga("ivm_tiporiga")) = "B" AndAlso dttT.Rows.Count = 0)) Then
                    dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_prezzo") = NTSCDec(drRiga("ivm_costo"))
                End If
            End If
            '
            dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_commeca") = drRiga("ivm_commeca")
            dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_ivmid") = drRiga("ivm_id")
            '
            If oCldBoll.GetFlagMatricole(strDittaCorrente, dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_codart").ToString) = "S" Then
                dttMOVMATR.Rows.Add(dttMOVMATR.NewRow)
                dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).Item("codditt") = strDittaCorrente
                dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).Item("mma_tipork") = dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_tipork")
                dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).Item("mma_anno") = dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_anno")
                dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).Item("mma_serie") = dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_serie")
                dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).Item("mma_numdoc") = dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_numdoc")
                dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).Item("mma_riga") = dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_riga")
                dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).Item("mma_rigaa") = 1
                If String.IsNullOrEmpty(drRiga("ivm_matric").ToString) Then
                    dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).Item("mma_matric") = " "
                Else
                    dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).Item("mma_matric") = drRiga("ivm_matric")
                End If
                dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).Item("mma_quant") = 1
            End If
            '
            If oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSIMPERS", "OPZIONI", ".", "RiportaNoteProgettoInRigheDoc", "N", "", "N") = "S" Then
                dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_note") = NTSCStr(drRiga("ivm_note"))
            End If
            dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_ultagg") = Now
            '
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

End Class
