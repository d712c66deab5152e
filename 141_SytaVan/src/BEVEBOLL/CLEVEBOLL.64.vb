' Turns the advance-payment documents selected in dttAcconti into deduction rows of the current
' document's line table dttEC, adding at most one row per selected document. It first checks that
' the configured articles exist. It then works out how much of the selected residuals the document
' still needs, and may ask whether to import only the part that closes the document. For each
' document it caps the residual against linked order rows, adds VAT, scales it to the open amount,
' derives commissions and saves the row through RecordSalva. CalcolaTotali runs before and after
' each row so the header dttET always reflects earlier rows. In Finally, the caller's table and
' the helper tables are cleared and disposed on every exit.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports SytaVan.CLE__CLASS

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Importa in Temp i doc di acconto
    ''' </summary>
    ''' <param name="dttAcconti">Contiene i documenti da importare</param>
    ''' <returns>True o False</returns>
    Public Overridable Function ImportaAcconti(ByRef dttAcconti As System.Data.DataTable) As Boolean

        ' Most of the amount and reference variables below are reset at the top of each loop pass.
        ' dblSpeseTot and dblSpeseTotV are not reset, so a value changed while capping one advance
        ' carries over to the next one.
        Dim lngIndAcconti As Int32
        Dim bStornoAutomatico As Boolean = False
        Dim bNewEC As Boolean = False
        Dim bTrovatoIvaDiversa As Boolean = False
        Dim iNumDocAcc As Integer = 0
        Dim iPos As Integer = 0
        Dim dblImpEvasoAcc As Decimal = 0
        Dim dblImpEvasoAccV As Decimal = 0
        Dim dblImpTotAcc As Decimal = 0
        Dim dblImpTotAccIva As Decimal = 0
        Dim dblMerceTot As Decimal = 0
        Dim dblMerceTotV As Decimal = 0
        Dim dblIva As Decimal = 0
        Dim dblImpEvasoAccIva As Decimal = 0
        Dim dblPrezzoAcc As Decimal = 0
        Dim dblPrezValcAcc As Decimal = 0
        Dim dblProvv1Acc As Decimal = 0
        Dim dblProvv2Acc As Decimal = 0
        Dim dblProvv3Acc As Decimal = 0
        Dim dblProvv4Acc As Decimal = 0
        Dim dblProvv5Acc As Decimal = 0
        Dim dblScontoTot As Decimal = 0
        Dim dblProvv1Tot As Decimal = 0
        Dim dblProvv2Tot As Decimal = 0
        Dim dblProvv3Tot As Decimal = 0
        Dim dblProvv4Tot As Decimal = 0
        Dim dblProvv5Tot As Decimal = 0
        Dim dblAbbuonoTot As Decimal = 0
        Dim dblImportov_T As Decimal = 0
        Dim strRifIntAcc As String = ""
        Dim strRifOrigAcc As String = ""
        Dim strNumParAcc As String = ""
        Dim strStringaMessagioIn As String = ""
        Dim datDataOrigAcc As Date = Date.MinValue
        Dim objEventArgs As NTSEventArgs = Nothing
        Dim dttContrAcc As New System.Data.DataTable
        Dim strNumDocEstAcc As String = ""
        Dim dttTestMm As New DataTable
        Dim dblSpeseTot As Decimal = 0
        Dim dblSpeseTotV As Decimal = 0
        ' Amount the document still needs from advances: the manual rows (blank ec_actipo) plus
        ' the header expenses. It is compared with the sum of the selected residuals to decide
        ' whether to ask about a partial import.
        Dim dblTotImpEvasoAcc As Decimal = 0

        Try
            ' An empty selection succeeds without any checks, but the Finally block still runs and
            ' clears and disposes dttAcconti.
            If dttAcconti.Rows.Count = 0 Then Return True

            'Controllo che sia codificato il Cod. Art. da utilizzare per le descrizioni nelle righe
            If Not oCldBoll.ValCodiceDb(strCodArtAcconti, strDittaCorrente, "ARTICO", "S", "", Nothing, "", "", "") Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734887811563839, "Attenzione!" & vbCrLf &
                                                               "Non è codificato l'articolo '|" & strCodArtAcconti & "|'" & vbCrLf & "utilizzato per i riferimenti ai documenti di acconto.")))
                ' Returning here adds no row; the caller's table is still disposed in Finally.
                Return False
            End If

            ' The withholding article is optional and is validated only when a code is configured.
            If strCodArtAccontiRitenuta <> "" AndAlso Not oCldBoll.ValCodiceDb(strCodArtAccontiRitenuta, strDittaCorrente, "ARTICO", "S", "", Nothing, "", "", "") Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734887811563840, "Attenzione!" & vbCrLf &
                                                               "Non è codificato l'articolo '|" & strCodArtAccontiRitenuta & "|'" & vbCrLf & "utilizzato per i riferimenti ai documenti di acconto.")))
                Return False
            End If

            'Calcola i totali al di fuori delle linee da eventuali archivi
            CalcolaTotali()

            ' Varibili appoggio su valori uguali all'origine dto appena caricati oppure modificati
            dblImpEvasoAcc = 0 'Acconto residuo per gli importi in valuta fattura

            'Calcolo delle spese totali inserite sul doc acconto
            'NB - Queste saranno considerate solo nel primo importo di acconto per evitare inconvenienti
            'dovuti ad arrotondamenti se selezionati più di uno
            dblSpeseTot = NTSCDec(dttET.Rows(0).Item("et_speinc")) + NTSCDec(dttET.Rows(0).Item("et_speacc")) + NTSCDec(dttET.Rows(0).Item("et_speimb"))
            ' The expenses are taken from the single header row dttET.Rows(0), in account currency
            ' and in foreign currency.
            dblSpeseTotV = NTSCDec(dttET.Rows(0).Item("et_speincv")) + NTSCDec(dttET.Rows(0).Item("et_speaccv")) + NTSCDec(dttET.Rows(0).Item("et_speimbv"))
            'Calcola il totale dell'acconto residuo gia detratto in buffer',
            'ossia qunto già è stato scelto per l'importazione
            For Each dtrriga As DataRow In dttAcconti.Rows
                ' Sum of the residuals of all selected advances, used only for the comparison
                ' below; the variable is reset before the loop.
                dblImpEvasoAcc += NTSCDec(dtrriga.Item("xx_accresiduo"))
            Next

            'Somma gli acconi inseriti manualmente
            For Each dtrRow As DataRow In dttEC.Rows
                ' Only rows not already linked to an advance document count as manual rows.
                If String.IsNullOrWhiteSpace(NTSCStr(dtrRow.Item("ec_actipo"))) Then dblTotImpEvasoAcc += NTSCDec(dtrRow("ec_valore"))
            Next
            ' Example: manual rows 800 plus expenses 20 give 820. Two advances with residuals 500
            ' and 400 give 900, which is more than 820, so the question below is raised when
            ' et_totmerce is not zero.
            dblTotImpEvasoAcc += dblSpeseTot

            ' This question is asked up front only when several advances are selected; for a
            ' single advance it is asked inside the loop, once the amount still open is known. The
            ' And operators evaluate all three conditions.
            If dttAcconti.Rows.Count > 1 And NTSCDec(dttET.Rows(0).Item("et_totmerce")) <> 0 And dblImpEvasoAcc > dblTotImpEvasoAcc Then
                strStringaMessagioIn = oApp.Tr(Me, 132018600244326208, "Considerare, dei documenti di acconto selezionati," & vbCrLf &
                                                                      "solo la parte occorrente per chiudere questo documento?")
                objEventArgs = New NTSEventArgs("MSG_YESNO", strStringaMessagioIn)
                ' On an "N" document that has no rows with ec_acanno = 0, automatic reversal stays
                ' off and nothing is asked. Otherwise bDS_StornoAutomAcc forces the answer to YES
                ' without showing the message.
                If NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N" AndAlso dttEC.Select("ec_acanno = 0").Length = 0 Then
                    'Non ha lo scostamento in nota di credito
                    bStornoAutomatico = False
                Else
                    If Not bDS_StornoAutomAcc Then
                        MyBase.ThrowRemoteEvent(objEventArgs)
                    Else
                        objEventArgs.RetValue = "YES"
                    End If
                    If objEventArgs.RetValue = "YES" Then bStornoAutomatico = True
                End If
            Else
                If NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N" AndAlso dttEC.Select("ec_acanno = 0").Length = 0 Then
                    'Non ha lo scostamento in nota di credito
                    bStornoAutomatico = False
                End If
            End If

            ' The variable is reused below as the residual of the advance being processed.
            dblImpEvasoAcc = 0
            If dttEC.Rows.Count > 0 Then

                ' recupero gli sconti che sono fuori dalle spese e provato da importazione che non sono li anche 
                ' per gli acconti allora devo calcolare l'imponibile dell'acconto senza sconto cosi da maggiorarlo per
                ' compensare lo sconto cosi che sull'acconto cerchi di compensare l imponibile
                Dim dttImp As New DataTable
                Dim clsgb As New CLEGROUPBY
                ' Groups the rows not tied to an advance by VAT code. More than one group means
                ' mixed VAT codes, so the open amount is later narrowed to the taxable amount of
                ' the advance's own VAT code.
                If clsgb.NTSGroupBy(dttEC, dttImp, "ec_codiva", "ec_acanno = 0", "ec_codiva") Then
                    If Not dttImp Is Nothing AndAlso dttImp.Rows.Count > 1 Then
                        bTrovatoIvaDiversa = True
                    End If
                End If
                dttImp.Clear()
                dttImp.Dispose()
            End If

            ' One pass per selected advance. A pass can end without adding a row: when a duplicate
            ' is found, the advance has been deleted, the row lookup fails, or the capped amount
            ' is not positive.
            For lngIndAcconti = 0 To dttAcconti.Rows.Count - 1

                Dim objDar As System.Data.DataRow = dttAcconti.Rows(lngIndAcconti)
                strNumParAcc = ""
                iNumDocAcc = 0
                datDataOrigAcc = Date.MinValue
                strRifIntAcc = ""
                strRifOrigAcc = ""
                strNumDocEstAcc = ""
                dblImpEvasoAcc = 0
                dblImpEvasoAccV = 0
                dblImpTotAcc = 0
                dblImpTotAccIva = 0
                dblMerceTot = 0
                dblMerceTotV = 0
                dblIva = 0
                dblImpEvasoAccIva = 0
                dblPrezzoAcc = 0
                dblPrezValcAcc = 0
                dblProvv1Acc = 0
                dblProvv2Acc = 0
                dblProvv3Acc = 0
                dblProvv4Acc = 0
                dblProvv5Acc = 0
                dblScontoTot = 0
                dblProvv1Tot = 0
                dblProvv2Tot = 0
                dblProvv3Tot = 0
                dblProvv4Tot = 0
                dblProvv5Tot = 0
                dblAbbuonoTot = 0

                'Siccome le provvigioni sono incrementali, devo propocionare anche l'acconto a sconto nullo
                'in relazione a quanto manca per chiudere l'acconto stesso
                iPos = 0
                bNewEC = False


                ' Questo riporta il tutto nel modo originale ripristinando l'errore dello gnr 124114

                'Modifica per evadere più documenti di acconto senza riferimenti per il Gnr 124114
                If IsDocumentoEmesso(objDar.Item("tm_tipork").ToString, False) OrElse NTSCInt(objDar.Item("tm_numpar")) = 0 Then
                    strNumParAcc = objDar.Item("tm_serie").ToString
                    iNumDocAcc = NTSCInt(objDar.Item("tm_numdoc"))
                    datDataOrigAcc = NTSCDate(objDar.Item("tm_datdoc"))
                Else
                    strNumParAcc = objDar.Item("tm_alfpar").ToString
                    iNumDocAcc = NTSCInt(objDar.Item("tm_numpar"))
                    datDataOrigAcc = NTSCDate(objDar.Item("tm_datpar"))
                End If


                ' For non-issued documents, the external number tm_numdocex is read and later
                ' takes precedence in the reference text. A failed read aborts the whole import,
                ' but rows added in earlier passes stay in dttEC.
                If Not IsDocumentoEmesso(NTSCStr(objDar.Item("tm_tipork")), False) Then
                    Dim dtt As New DataTable
                    If Not oCldBoll.GetTestmagc(strDittaCorrente, NTSCStr(objDar.Item("tm_tipork")), NTSCInt(objDar.Item("tm_anno")), NTSCStr(objDar.Item("tm_serie")), NTSCInt(objDar.Item("tm_numdoc")), dtt) Then
                        Return False
                    End If
                    If dtt.Rows.Count > 0 Then
                        strNumDocEstAcc = NTSCStr(dtt.Rows(0).Item("tm_numdocex"))
                    End If
                    dtt.Clear()
                    dtt.Dispose()
                End If

                'Legge l'opzione con cui impostare i riferimenti ai documenti Acconto nella 
                'testata delle FATTURE E RICEVUTE fiscali
                LeggiOpzioneRifAcc(strNumParAcc, iNumDocAcc, datDataOrigAcc, nTabling, strRifIntAcc, strRifOrigAcc)

                'Prepara il riferimento da inserire nella causale delle righe di fatturazione
                If strRifIntAcc.Trim = "" Then
                    ' Only the codes listed get a label; any other tm_tipork leaves the label
                    ' empty.
                    Select Case NTSCStr(objDar.Item("tm_tipork"))
                        Case "A", "L"
                            strRifIntAcc = oApp.Tr(Me, 132152788766991091, "Fattura")
                        Case "F"
                            strRifIntAcc = oApp.Tr(Me, 132152788766991092, "Ric. fisc.")
                        Case "S"
                            strRifIntAcc = oApp.Tr(Me, 132152788766991093, "Fat/Ric.fisc.")
                        Case "J"
                            strRifIntAcc = oApp.Tr(Me, 132152788766991094, "Nota Accr. ric.")
                    End Select
                    ' The text is made of the label, then the external number if present,
                    ' otherwise the number followed by "/series" when the series is not blank,
                    ' then the document date.
                    strRifIntAcc = oApp.Tr(Me, 132152788766991095, "Rif. |" & strRifIntAcc & "| acc. |" & If(strNumDocEstAcc.Trim <> "", strNumDocEstAcc, iNumDocAcc & IIf(strNumParAcc.Trim = "", "", "/" & strNumParAcc).ToString()) & "| del |" & datDataOrigAcc & "|")
                    ' Over 255 characters, the text is cut just before "del" and " del " is
                    ' appended, and the date moves to strRifOrigAcc. If " del " is not found,
                    ' InStr returns 0 and the cut leaves only " del ".
                    If strRifIntAcc.Length > 255 Then
                        iPos = InStr(1, strRifIntAcc, " del ")
                        strRifIntAcc = Mid(strRifIntAcc, 1, iPos) & " del "
                        strRifOrigAcc = CStr(datDataOrigAcc)
                    Else
                        strRifOrigAcc = ""
                    End If
                End If

                ' Starting residual of this advance in account currency and in foreign currency,
                ' before any capping.
                dblImpEvasoAcc = NTSCDec(objDar.Item("xx_accresiduo"))
                dblImpEvasoAccV = NTSCDec(objDar.Item("xx_accresiduov"))

                ' When the advance is tied to an order, the rows of that order already in dttEC
                ' are summed so that the import does not exceed what the order needs.
                If oCldBoll.RitornaRiferimentiImpegnoImportato(strDittaCorrente, dttAcconti.Rows(lngIndAcconti), dttTestMm) Then

                    Dim dtt1 As New DataTable
                    Dim clsgb1 As New CLEGROUPBY
                    ' The filter uses the first row returned in dttTestMm, matching order type,
                    ' year, series and number.
                    If clsgb1.NTSGroupBy(dttEC, dtt1, "SUM(ec_valore) AS ec_valore, SUM(ec_valorev) AS ec_valorev", "ec_ortipo = " & CStrSQL(NTSCStr(dttTestMm.Rows(0).Item("ac_tdtipork"))) & " AND ec_oranno = " & CStr(NTSCInt(dttTestMm.Rows(0).Item("ac_tdanno"))) & " AND ec_orserie = " & CStrSQL(NTSCStr(dttTestMm.Rows(0).Item("ac_tdserie"))) & " AND ec_ornum = " & CStr(NTSCInt(dttTestMm.Rows(0).Item("ac_tdnumord"))), "ec_ortipo, ec_oranno, ec_orserie, ec_ornum") Then
                        If Not dtt1 Is Nothing AndAlso dtt1.Rows.Count > 0 Then
                            ' Capping applies only when the residual exceeds the order rows, in
                            ' absolute value. The foreign residual is used when the header has a
                            ' currency (et_valuta non-zero).
                            If Math.Abs(NTSCDec(IIf(NTSCInt(dttET.Rows(0).Item("et_valuta")) = 0, dblImpEvasoAcc, dblImpEvasoAccV))) > NTSCDec(dtt1.Rows(0).Item("ec_valore")) Then

                                ' The automatic-reversal branch also subtracts dblImportov_T,
                                ' using the value it holds after the call.
                                If bStornoAutomatico AndAlso oCldBoll.RitornaRiferimentiOrdineDaDatiFatturaAcconto(strDittaCorrente, dttTestMm.Rows(0), dttEC, dblImportov_T) Then

                                    ' Example: order rows 1000, expenses 50, dblImportov_T 200. A
                                    ' residual of 600 (below 850) gives 600 - 200 = 400, and
                                    ' dblSpeseTot becomes 1050 - 400 - 200 = 450. A residual of
                                    ' 900 gives 850, and expenses become 0.
                                    If dblImpEvasoAcc < ((NTSCDec(dtt1.Rows(0).Item("ec_valore")) + dblSpeseTot) - dblImportov_T) Then
                                        'Verifica se l'importo scelto + lo storno è maggiore dell'acconto residuo proporzionale
                                        'In questo caso importa la quota parte dell'acconto ancora disponibile al fine di chiudere esattamente l'ordine autorizzativo collegato
                                        dblImpEvasoAcc = ((NTSCDec(dtt1.Rows(0).Item("ec_valore")) + dblSpeseTot) - ((NTSCDec(dtt1.Rows(0).Item("ec_valore")) + dblSpeseTot) - dblImpEvasoAcc)) - dblImportov_T
                                        dblSpeseTot = ((NTSCDec(dtt1.Rows(0).Item("ec_valore")) + dblSpeseTot) - dblImpEvasoAcc) - dblImportov_T

                                    Else
                                        dblImpEvasoAcc = (NTSCDec(dtt1.Rows(0).Item("ec_valore")) + dblSpeseTot) - dblImportov_T
                                        dblSpeseTot = 0
                                    End If
                                    ' A non-positive capped amount skips this advance entirely, so
                                    ' no row is added for it.
                                    If Not dblImpEvasoAcc > 0 Then Continue For

                                Else
                                    ' The long expression reduces to the residual itself. Example:
                                    ' rows 1000, expenses 50, residual 600: the amount stays 600
                                    ' and dblSpeseTot becomes 450. A residual of 0, or 1050 and
                                    ' above, imports 1050 and zeroes the expenses.
                                    If dblImpEvasoAcc <> 0 AndAlso dblImpEvasoAcc < NTSCDec(dtt1.Rows(0).Item("ec_valore")) + dblSpeseTot Then
                                        dblImpEvasoAcc = (NTSCDec(dtt1.Rows(0).Item("ec_valore")) + dblSpeseTot) - ((NTSCDec(dtt1.Rows(0).Item("ec_valore")) + dblSpeseTot) - dblImpEvasoAcc)
                                        dblSpeseTot = (NTSCDec(dtt1.Rows(0).Item("ec_valore")) + dblSpeseTot) - dblImpEvasoAcc
                                    Else
                                        'Warning - importazione totale, limitata alle righe dell'ordine più spese
                                        dblImpEvasoAcc = NTSCDec(dtt1.Rows(0).Item("ec_valore")) + dblSpeseTot
                                        dblSpeseTot = 0
                                    End If
                                    ' Same capping applied to the foreign-currency amounts and
                                    ' expenses.
                                    If dblImpEvasoAccV <> 0 AndAlso dblImpEvasoAccV < NTSCDec(dtt1.Rows(0).Item("ec_valorev")) + dblSpeseTotV Then
                                        dblImpEvasoAccV = (NTSCDec(dtt1.Rows(0).Item("ec_valorev")) + dblSpeseTotV) - ((NTSCDec(dtt1.Rows(0).Item("ec_valorev")) + dblSpeseTotV) - dblImpEvasoAccV)
                                        dblSpeseTotV = (NTSCDec(dtt1.Rows(0).Item("ec_valorev")) + dblSpeseTotV) - dblImpEvasoAccV

                                    Else
                                        'Warning - importazione totale, non faccio niente
                                        dblImpEvasoAccV = NTSCDec(dtt1.Rows(0).Item("ec_valorev")) + dblSpeseTotV
                                        dblSpeseTotV = 0
                                    End If
                                End If


                            End If
                        End If
                    End If
                    dtt1.Clear()
                    dtt1.Dispose()

                    dttTestMm.Clear()
                    dttTestMm.Dispose()

                End If

                ' Gross amount is the taxable amount plus the VAT of code tm_codiva_1: 2 decimals
                ' in account currency and oApp.NDecImpVal decimals in foreign currency.
                dblImpTotAcc = dblImpEvasoAcc + oCldBoll.CalcolaIva(dblImpEvasoAcc, NTSCInt(objDar.Item("tm_codiva_1")), 2)
                dblImpTotAccIva = dblImpEvasoAccV + oCldBoll.CalcolaIva(dblImpEvasoAccV, NTSCInt(objDar.Item("tm_codiva_1")), oApp.NDecImpVal)

                ' Esempio totali distinta con 0.33 e tot 10001,61
                '         Imponibile Iva Totale da importazione
                '         10002      1,6    10003,6 se non porto la valuta scorporata ricalcola l'iva sull'imponibile 
                ' da errore
                If ((dblImpTotAcc - 0.01D) = NTSCDec(objDar.Item("tm_totdoc")) OrElse (dblImpTotAcc + 0.01D) = NTSCDec(objDar.Item("tm_totdoc"))) Then
                    dblImpTotAcc = NTSCDec(objDar.Item("tm_totdoc"))
                End If

                ' Se è selezionato l'acconto lo escludo altrimenti non becco gli importi sommati e mi dava errore
                If dttEC.Select("ec_actipo = " & CStrSQL(objDar.Item("tm_tipork")) & " AND ec_acanno = " & objDar.Item("tm_anno").ToString & " AND ec_acserie = " & CStrSQL(objDar.Item("tm_serie")) & " AND ec_acnum = " & objDar.Item("tm_numdoc").ToString & " AND ec_accodiva = " & objDar.Item("tm_codiva_1").ToString & " AND ec_provv = " & CDblSQL(NTSCDec(objDar.Item("mm_provv")))).Length > 0 Then
                    If Not bEvadiAutomAcconti Then
                        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128704591964531250, "Documento di acconto già inserito" & vbCrLf &
                                                                           "con questo Codice IVA (|" & objDar.Item("tm_codiva_1").ToString & "|).")))
                    End If
                Else
                    ' From here on, the selected row is read through
                    ' dttAcconti.Rows(lngIndAcconti). Totals are recomputed so that rows added in
                    ' earlier passes reduce the open amount.
                    objDar = Nothing
                    CalcolaTotali()

                    With dttET.Rows(0)
                        ' Open amount is the document total minus amount paid, rounding-off and
                        ' et_totomag. Example: 1220 - 200 - 0 - 0 = 1020.
                        dblMerceTot = NTSCDec(.Item("et_totdoc")) - NTSCDec(.Item("et_pagato")) - NTSCDec(.Item("et_abbuono")) - NTSCDec(.Item("et_totomag"))
                        dblMerceTotV = NTSCDec(.Item("et_totdocv")) - NTSCDec(.Item("et_pagatov")) - NTSCDec(.Item("et_abbuonov")) - NTSCDec(.Item("et_totomagv"))

                        ' Nella funzione dovra essere inserito l'imponibile che fa il prorata
                        If bTrovatoIvaDiversa Then
                            RitornaImponibileDaCastelletti(NTSCInt(dttAcconti.Rows(lngIndAcconti).Item("mm_codiva")), dblMerceTot, dblMerceTotV)
                        End If
                    End With

                    ' With several advances under automatic reversal, an open amount already at
                    ' zero ends the whole import with True, and the remaining advances are not
                    ' processed.
                    If dttAcconti.Rows.Count = 1 Then
                        strStringaMessagioIn = oApp.Tr(Me, 128704595122656250, "Considerare, del documento di acconto selezionato," & vbCrLf &
                                                        "solo la parte occorrente per chiudere questo documento?")
                    Else
                        'Se esiste il cont.dare mi prendo i riferimenti di questo e suppongo che tutti i dare abbiano la stessa struttura
                        If dttEC.Rows.Count > 0 Then
                            If bStornoAutomatico Then
                                If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 AndAlso dblMerceTotV = 0 Then Return True
                                If NTSCInt(dttET.Rows(0).Item("et_valuta")) = 0 AndAlso dblMerceTot = 0 Then Return True
                            End If
                        End If
                    End If

                    ' With a currency set, the comparison and scaling use the foreign amounts; the
                    ' account-currency amount is derived proportionally.
                    If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then 'non importo nella valuta ma nella divisa conto 
                        If dblMerceTotV <> 0 AndAlso dblMerceTotV < dblImpTotAccIva Then
                            If dttAcconti.Rows.Count = 1 Then
                                objEventArgs = New NTSEventArgs("MSG_YESNO", strStringaMessagioIn)
                                If NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N" AndAlso dttEC.Select("ec_acanno = 0").Length = 0 Then
                                    'Non ha lo scostamento in nota di credito
                                    bStornoAutomatico = False
                                Else
                                    If Not bDS_StornoAutomAcc Then
                                        MyBase.ThrowRemoteEvent(objEventArgs)
                                    Else
                                        objEventArgs.RetValue = "YES"
                                    End If
                                    If objEventArgs.RetValue = "YES" Then bStornoAutomatico = True
                                End If
                            End If

                            If bStornoAutomatico Then
                                ' Example: account gross 1220, foreign gross 610, foreign open 305
                                ' gives 1220 * 305 / 610 = 610. Both gross amounts then pass
                                ' through Scorporo, which yields the net amounts dblImpEvasoAccV
                                ' and dblImpEvasoAcc used as prices below.
                                dblImpTotAcc = ArrDbl((dblMerceTotV * dblImpTotAcc) / dblImpTotAccIva, oCldBoll.TrovaNdec(0))
                                dblImpTotAccIva = dblMerceTotV

                                '-Scorpora Iva (1,2) Prende dblImpTotAccIva e Ndecvalu come decimali
                                oCldBoll.Scorporo(dblImpTotAccIva, NTSCInt(dttAcconti.Rows(lngIndAcconti).Item("tm_codiva_1")), dblImpEvasoAccV, dblIva, oCldBoll.TrovaNdecSuPrzUn(NTSCInt(dttET.Rows(0).Item("et_valuta"))))

                                oCldBoll.Scorporo(dblImpTotAcc, NTSCInt(dttAcconti.Rows(lngIndAcconti).Item("tm_codiva_1")), dblImpEvasoAcc, dblIva, oCldBoll.TrovaNdecSuPrzUn(0))

                            End If
                        End If
                    Else 'IMPORTAZIONE TOTALE digli acconti
                        ' Without a currency, the advance is reduced only when it exceeds a
                        ' non-zero open amount.
                        If dblMerceTot <> 0 AndAlso dblMerceTot < dblImpTotAcc Then
                            If dttAcconti.Rows.Count = 1 Then
                                objEventArgs = New NTSEventArgs("MSG_YESNO", strStringaMessagioIn)
                                If NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N" AndAlso dttEC.Select("ec_acanno = 0").Length = 0 Then
                                    'Non ha lo scostamento in nota di credito
                                    bStornoAutomatico = False
                                Else
                                    If Not bDS_StornoAutomAcc Then
                                        MyBase.ThrowRemoteEvent(objEventArgs)
                                    Else
                                        objEventArgs.RetValue = "YES"
                                    End If
                                    If objEventArgs.RetValue = "YES" Then bStornoAutomatico = True
                                End If
                            End If

                            If bStornoAutomatico Then
                                ' gestione consumatori
                                If NTSCDec(dttET.Rows(0).Item("et_bolli")) <> 0 And dblMerceTot > 0 Then

                                    oCldDocu.ValCodiceDb("1", strDittaCorrente, "TABBOTR", "N", "", dttTestMm, "", "", "")
                                    Dim dblimponibile As Decimal = 0
                                    If dttTestMm.Rows.Count > 0 Then
                                        For i1 As Integer = 1 To 8
                                            If NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_1")) Or NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_2")) Or
                                                        NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_3")) Or NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_4")) Or
                                                        NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_5")) Or NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_6")) Or
                                                        NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_7")) Or NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_8")) Or
                                                        NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_9")) Or NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_10")) Or
                                                        NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_11")) Or NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_12")) Or
                                                        NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_13")) Or NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_14")) Or
                                                        NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_15")) Or NTSCInt(dttET.Rows(0).Item("et_codiva_" & i1)) = NTSCInt(dttTestMm.Rows(0).Item("tb_codesb_16")) Then _
                                            dblimponibile = ArrDbl(dblimponibile + NTSCDec(dttET.Rows(0).Item("et_imponib_" & i1)), oCldBoll.TrovaNdec(0))
                                        Next
                                        If dblimponibile > NTSCDec(dttTestMm.Rows(0).Item("tb_impftes")) AndAlso NTSCDec(dttTestMm.Rows(0).Item("tb_impftes")) > 0 Then
                                            dblMerceTot = dblMerceTot - NTSCDec(dttTestMm.Rows(0).Item("tb_impboes"))
                                        End If
                                    End If
                                    dttTestMm.Clear()
                                End If


                                ' The advance is reduced to exactly the open amount and then split
                                ' into net and VAT for the row price.
                                dblImpTotAcc = dblMerceTot
                                ' Scorpora Iva (1,2) Prende dblImpTotAcc e Ndecvalu come decimali
                                ' dblImponib_residuo non serve perchè si è assegnato il totale
                                oCldBoll.Scorporo(dblImpTotAcc, NTSCInt(dttAcconti.Rows(lngIndAcconti).Item("tm_codiva_1")), dblImpEvasoAcc, dblIva, oCldBoll.TrovaNdecSuPrzUn(0))
                            End If
                        End If
                    End If

                    ' With et_scorpo "S" the row carries the gross price as well as the net price.
                    ' Otherwise it gets only the net price, plus the foreign price when a currency
                    ' is set.
                    If dttET.Rows(0).Item("et_scorpo").ToString = "S" Then
                        dblImpEvasoAccIva = dblImpTotAcc
                        dblPrezzoAcc = dblImpEvasoAcc
                        dblPrezValcAcc = 0
                    Else
                        If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                            dblImpEvasoAccIva = 0
                            dblPrezzoAcc = dblImpEvasoAcc
                            dblPrezValcAcc = dblImpEvasoAccV
                        Else
                            ' scorpora non considero lo scorporo 
                            dblImpEvasoAccIva = 0
                            dblPrezzoAcc = dblImpEvasoAcc
                            dblPrezValcAcc = 0
                        End If
                    End If

                    With dttAcconti.Rows(lngIndAcconti)
                        ' Reads the advance's first line for this VAT code, to copy its
                        ' counter-account and analytic codes. A failed read skips the advance
                        ' silently.
                        If Not oCldBoll.GetContropAccontiPrimaRiga(strDittaCorrente, .Item("tm_tipork").ToString, NTSCInt(.Item("tm_anno")), .Item("tm_serie").ToString, NTSCInt(.Item("tm_numdoc")), dttContrAcc, NTSCInt(.Item("tm_codiva_1"))) Then
                            Continue For
                        End If
                    End With

                    ' No line found means the advance document no longer exists; no row is added.
                    If dttContrAcc.Rows.Count = 0 Then
                        If Not bEvadiAutomAcconti Then
                            MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128704602605624722, "Attenzione!" & vbCrLf &
                                                               "Il documento d'acconto selezionato è stato eliminato." & vbCrLf & "Impossibile continuare.")))
                        End If
                    Else

                        dblProvv1Acc = 0
                        dblProvv2Acc = 0
                        dblProvv3Acc = 0
                        dblProvv4Acc = 0
                        dblProvv5Acc = 0
                        dblProvv1Tot = 0
                        dblProvv2Tot = 0
                        dblProvv3Tot = 0
                        dblProvv4Tot = 0
                        dblProvv5Tot = 0
                        With dttContrAcc.Rows(0)
                            'Recupera le provvigioni sul doc acconto e ricostruisce varibili come se fosse gia stata dichiarata la classe come su insdoc
                            If .Item("mm_flstat").ToString = "N" AndAlso bStornaProvvAcconti Then
                                'Calcolo la provvigione del'acconto stornato solo se appartiene al agente della provvigione sul doc acc
                                If NTSCInt(.Item("tm_codagen")) = NTSCInt(dttET.Rows(0).Item("et_codagen")) Then
                                    ' Unlike slots 2 to 5, the first rate is taken from the
                                    ' selected row's mm_provv, the same value the duplicate check
                                    ' filters on.
                                    dblProvv1Acc = NTSCDec(dttAcconti.Rows(lngIndAcconti).Item("mm_provv"))
                                    dblProvv1Tot = ArrDbl((((dblPrezzoAcc * -1) * dblProvv1Acc) / 100), oCldBoll.TrovaNdec(0))
                                End If
                                'Calcolo la provvigione del'acconto stornato solo se appartiene al agente della provvigione sul doc acc
                                If NTSCInt(.Item("tm_codagen2")) = NTSCInt(dttET.Rows(0).Item("et_codagen2")) Then
                                    dblProvv2Acc = NTSCDec(.Item("mm_provv2"))
                                    dblProvv2Tot = ArrDbl((((dblPrezzoAcc * -1) * dblProvv2Acc) / 100), oCldBoll.TrovaNdec(0))
                                End If
                                'Calcolo la provvigione del'acconto stornato solo se appartiene al agente della provvigione sul doc acc
                                If NTSCInt(.Item("tm_codagen3")) = NTSCInt(dttET.Rows(0).Item("et_codagen3")) Then
                                    dblProvv3Acc = NTSCDec(.Item("mm_provv3"))
                                    dblProvv3Tot = ArrDbl((((dblPrezzoAcc * -1) * dblProvv3Acc) / 100), oCldBoll.TrovaNdec(0))
                                End If
                                'Calcolo la provvigione del'acconto stornato solo se appartiene al agente della provvigione sul doc acc
                                If NTSCInt(.Item("tm_codagen4")) = NTSCInt(dttET.Rows(0).Item("et_codagen4")) Then
                                    dblProvv4Acc = NTSCDec(.Item("mm_provv4"))
                                    dblProvv4Tot = ArrDbl((((dblPrezzoAcc * -1) * dblProvv4Acc) / 100), oCldBoll.TrovaNdec(0))
                                End If
                                'Calcolo la provvigione del'acconto stornato solo se appartiene al agente della provvigione sul doc acc
                                If NTSCInt(.Item("tm_codagen5")) = NTSCInt(dttET.Rows(0).Item("et_codagen5")) Then
                                    dblProvv5Acc = NTSCDec(.Item("mm_provv5"))
                                    dblProvv5Tot = ArrDbl((((dblPrezzoAcc * -1) * dblProvv5Acc) / 100), oCldBoll.TrovaNdec(0))
                                End If
                            End If
                        End With


                        ' bNewEC lets the Catch block remove this row if an exception occurs
                        ' before the pass ends.
                        dttEC.Rows.Add(dttEC.NewRow())
                        bNewEC = True

                        With dttEC.Rows(dttEC.Rows.Count - 1)
                            .Item("codditt") = "."
                            .Item("codditt") = strDittaCorrente

                            'Deve stornare un doc. d'acconto costuito da una ritenuta d'acconto
                            If strCodArtAccontiRitenuta <> "" AndAlso dttAcconti.Columns.Contains("tm_ritenut") AndAlso NTSCDec(dttAcconti.Rows(lngIndAcconti).Item("tm_ritenut")) <> 0 Then
                                .Item("ec_codart") = strCodArtAccontiRitenuta
                            Else
                                .Item("ec_codart") = strCodArtAcconti
                            End If

                            .Item("ec_descr") = strRifIntAcc
                            .Item("ec_desint") = strRifOrigAcc

                            ' These ec_ac fields link the row to its advance. They are what the
                            ' duplicate check queries, and a non-blank ec_actipo keeps the row out
                            ' of the manual-row sum.
                            .Item("ec_actipo") = dttAcconti.Rows(lngIndAcconti).Item("tm_tipork")
                            .Item("ec_acanno") = dttAcconti.Rows(lngIndAcconti).Item("tm_anno")
                            .Item("ec_acserie") = dttAcconti.Rows(lngIndAcconti).Item("tm_serie")
                            .Item("ec_acnum") = dttAcconti.Rows(lngIndAcconti).Item("tm_numdoc")
                            .Item("ec_accodiva") = dttAcconti.Rows(lngIndAcconti).Item("tm_codiva_1")

                            .Item("ec_colli") = 0
                            .Item("ec_quant") = 1


                            ' On "N" and "J" documents the price stays positive; on other types it
                            ' is negated so that the advance reduces the total. With a currency,
                            ' only the foreign price is set on those other types.
                            If NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N" OrElse NTSCStr(dttET.Rows(0).Item("et_tipork")) = "J" Then
                                .Item("ec_prezvalc") = dblPrezValcAcc
                                .Item("ec_preziva") = dblImpEvasoAccIva
                                .Item("ec_prezzo") = dblPrezzoAcc
                            Else
                                If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                                    .Item("ec_prezvalc") = dblPrezValcAcc * -1
                                Else
                                    .Item("ec_preziva") = dblImpEvasoAccIva * -1
                                    .Item("ec_prezzo") = dblPrezzoAcc * -1
                                End If
                            End If

                            ' Discounts are zeroed so that the row deducts exactly the computed
                            ' amount.
                            .Item("ec_scont1") = 0
                            .Item("ec_scont2") = 0
                            .Item("ec_scont3") = 0
                            .Item("ec_scont4") = 0
                            .Item("ec_scont5") = 0
                            .Item("ec_scont6") = 0
                            .Item("ec_scontp") = 0
                            .Item("ec_scontv") = 0

                            .Item("ec_codiva") = NTSCInt(dttAcconti.Rows(lngIndAcconti).Item("tm_codiva_1"))

                            .Item("ec_controp") = dttContrAcc.Rows(0).Item("mm_controp")

                            .Item("ec_provv") = dblProvv1Acc
                            .Item("ec_provv2") = dblProvv2Acc
                            .Item("ec_provv3") = dblProvv3Acc
                            .Item("ec_provv4") = dblProvv4Acc
                            .Item("ec_provv5") = dblProvv5Acc

                            .Item("ec_codcfam") = dttContrAcc.Rows(0).Item("mm_codcfam")
                            .Item("ec_commeca") = dttContrAcc.Rows(0).Item("mm_commeca")
                            .Item("ec_subcommeca") = dttContrAcc.Rows(0).Item("mm_subcommeca")
                            .Item("ec_codcena") = dttContrAcc.Rows(0).Item("mm_codcena")
                        End With

                        ' bInIncollaRiga is raised only while RecordSalva runs and is lowered on
                        ' both outcomes and again in Finally. A failed save deletes the new row; a
                        ' successful one refreshes the totals for the next advance.
                        bInIncollaRiga = True
                        If Not RecordSalva(dttEC.Rows.Count - 1, False, Nothing) Then
                            bInIncollaRiga = False
                            dttEC.Rows(dttEC.Rows.Count - 1).Delete()
                        Else
                            bInIncollaRiga = False
                            CalcolaTotali()
                        End If
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            ' bNewEC is reset at the start of each pass, so only a row added in the failing pass
            ' is removed, even one already saved. Rows from earlier passes remain.
            If bNewEC Then dttEC.Rows(dttEC.Rows.Count - 1).Delete()
            GestErr(ex, Me, "")
            Return False
        Finally
            bInIncollaRiga = False
            ' The caller's table is cleared and disposed on every exit, including success and the
            ' early empty return, so callers cannot reuse it afterwards.
            dttAcconti.Clear()
            dttAcconti.Dispose()

            dttContrAcc.Clear()
            dttContrAcc.Dispose()

            dttTestMm.Clear()
            dttTestMm.Dispose()
        End Try

    End Function

End Class
