' Handles the steps of importing orders into a document that work on the shared header table
' dttET, the body table dttEC and its size table dttECTC. ImportaOrdini_CalcolaPiedeDropShipping
' computes drop-shipping transport and packing expenses and then recalculates totals. Other steps
' add reference rows, lock the source documents and resolve the work-account warehouse.
' ImportaOrdini_InserisciRigaDaBarcodeNumeroDocZero appends a body row for an imported order line.
' ImportaOrdini_AcquisisciRigaDaBarcode then attaches serial numbers to the last row of dttEC, so
' it must run after that row has been added.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLU_STRUTT_DATI
Imports SytaVan.CLN_VARIANT
Imports SytaVan.CLE_VARIANT
Imports SytaVan.CLE_DOC_TESTATA_STAMPA
Imports SytaVan.CLN_DOC_TESTATA_STAMPA
Imports SytaVan.CLE_DOC_STATIC
Imports SytaVan.CLE_CLIENTE_CAT
Imports SytaVan.CLE__UNIMIS
Imports SytaVan.CLN__UNIMIS
Imports SytaVan.CLE2TABUMi
Imports SytaVan.CLE_STATIC
Imports SytaVan.CLE__ARMOV
Imports SytaVan.CLE__TIPDOC
Imports SytaVan.CLN__STIPAR
Imports SytaVan.CLE__CNFG
Imports SytaVan.CLN_FE_PA
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


    'Oggetto CLD

    Public Overridable Function ImportaOrdini_CalcolaSpesePiedeDropShipping() As Boolean
        ' dtt holds the TABPEDS row, which lists the service article codes. dtt1 holds the
        ' company's ANADITAC row, which gives the VAT rule for the expenses.
        Dim dtt As New DataTable
        Dim dtt1 As New DataTable
        Dim bDropShip As Boolean = False
        Dim nTotSpeseTrasp As Decimal = 0
        Dim dSpeseIpari As Decimal = 0
        Dim nCodaz As Integer = 0
        Try
            'AnaTABPEDs
            oCldBoll.ValCodiceDb("1", strDittaCorrente, "TABPEDS", "N", "", dtt, "", "", "")
            ' Without the TABPEDS row no expense can be classified, so an event is raised and
            ' nothing in dttET is changed.
            If dtt.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132367882248613377, "Non è stata compilata la tabella 'Personalizzazione" & vbCrLf & _
                                             "Drop Shipping'. Impossibile proseguire.")))
                Return False
            End If
            Dim structTestata As New CLELBMENU.OutTestata
            ' Fills structTestata with the nine per-VAT taxable slots and the document totals,
            ' which are used below to spread the transport expense proportionally.
            CalcolaTotali(structTestata)
            '************************************************
            'SCORPORO SPESE TRASPORTO
            '************************************************
            bDropShip = True
            nTotSpeseTrasp = 0
            dSpeseIpari = 0
            ' tb_codarttrasp is a semicolon-separated list of article codes. If any body row
            ' already uses one of them, the footer transport expense is not written.
            For Each strCodServ As String In NTSCStr(dtt.Rows(0)("tb_codarttrasp")).Trim.Split(";")
                If dttEC.Select("ec_codart = " & CStrSQL(strCodServ)).Length > 0 Then
                    bDropShip = False
                    Exit For
                End If
            Next
            If bDropShip Then
                'SPESE PER TRASPORTO
                If bCumulaSpeseTraspInEvasOrdini Then
                    ' With cumulation, the transport expenses of all evaded drop-shipping rows are
                    ' summed; otherwise only the first row's ts_spetrasp is used.
                    nTotSpeseTrasp = NTSCDec(dttDropShip_Evasione.Compute("SUM(ts_spetrasp)", ""))
                Else
                    nTotSpeseTrasp = NTSCDec(dttDropShip_Evasione.Rows(0)("ts_spetrasp"))
                End If
                'Aliquota I.V.A. da applicare alle spese ipari.
                oCldBoll.ValCodiceDb(strDittaCorrente, strDittaCorrente, "ANADITAC", "S", "", dtt1, "", "", "")
                ' The code read from ac_speseripariva chooses between the proportional split and
                ' the VAT removal below.
                nCodaz = NTSCInt(dtt1.Rows(0)("ac_speseripariva"))
                dtt1.Clear()
                dtt1 = New DataTable
                ''Scorporo aliquota ivata
                If NTSCStr(dttET.Rows(0)("et_scorpo")) = "S" AndAlso oApp.oGvar.SpesePiedeIvateDocScorporo Then
                    'spese incasso con scorporo
                    If NTSCInt(dttET.Rows(0)("et_valuta")) = 0 Then 'L.
                        ' The document is entered VAT-included and the global option keeps footer
                        ' expenses VAT-included, so the gross total is stored as is. et_valuta 0
                        ' selects the local-currency field, any other value the foreign-currency
                        ' field.
                        dttET.Rows(0)("et_speacc") = nTotSpeseTrasp
                    Else 'Valuta
                        dttET.Rows(0)("et_speaccv") = nTotSpeseTrasp
                    End If
                Else
                    ' Codes -2 and 3, or 1 and -1 on a document without scorporo, spread the
                    ' expense over the VAT slots.
                    If nCodaz = -2 OrElse nCodaz = 3 OrElse (NTSCStr(dttET.Rows(0)("et_scorpo")) = "N" AndAlso (nCodaz = 1 OrElse nCodaz = -1)) Then
                        'spese per trasporto senza scorporo
                        If NTSCInt(dttET.Rows(0)("et_valuta")) = 0 Then 'L.
                            For i As Integer = 0 To 8
                                If structTestata.nCodiva(i) <> 0 Then
                                    ' Each slot with a non-zero VAT code gets imponib × expense /
                                    ' document total. For example, slots of 600 and 400, a total
                                    ' of 1200 and an expense of 60 give 30 + 20 = 50. The divisor
                                    ' is the whole document total, not the sum of the slots.
                                    dSpeseIpari = dSpeseIpari + (structTestata.dImponib(i) * nTotSpeseTrasp) / structTestata.dTotdoc
                                End If
                            Next
                            dttET.Rows(0)("et_speacc") = dSpeseIpari
                        Else 'Valuta
                            For i As Integer = 0 To 8
                                If structTestata.nCodiva(i) <> 0 Then
                                    dSpeseIpari = dSpeseIpari + (structTestata.dImponibv(i) * nTotSpeseTrasp) / structTestata.dTotdocv
                                End If
                            Next
                            dttET.Rows(0)("et_speaccv") = dSpeseIpari
                        End If
                    Else
                        ' In every other case, VAT is removed from the expense using the VAT code
                        ' of the collection expenses. dSpeseIpari, reset to 0 above, is handed to
                        ' Scorporo and then stored.
                        Dim nCodIva As Integer = RitornaCodIvaSpeseIncasso()
                        Call Scorporo(nTotSpeseTrasp, nCodIva, dSpeseIpari, 0, -1)
                        If NTSCInt(dttET.Rows(0)("et_valuta")) = 0 Then 'L.
                            dttET.Rows(0)("et_speacc") = dSpeseIpari
                        Else 'Valuta
                            dttET.Rows(0)("et_speaccv") = dSpeseIpari
                        End If
                    End If
                End If
            End If

            '************************************************
            'SCORPORO SPESE IMBALLO
            '************************************************
            bDropShip = True
            dSpeseIpari = 0
            ' Both variables are reset so that the transport values do not carry over into the
            ' packing calculation.
            nTotSpeseTrasp = 0 'riutilizzo la var x le spese imballo
            ' Same exclusion rule as for transport, using the tb_codartimb list.
            For Each strCodServ As String In NTSCStr(dtt.Rows(0)("tb_codartimb")).Trim.Split(";")
                If dttEC.Select("ec_codart = " & CStrSQL(strCodServ)).Length > 0 Then
                    bDropShip = False
                    Exit For
                End If
            Next
            If bDropShip Then
                'SPESE PER IMBALLO
                If bCumulaSpeseImbInEvasOrdini Then
                    nTotSpeseTrasp = NTSCDec(dttDropShip_Evasione.Compute("SUM(ts_speseimb)", ""))
                Else
                    nTotSpeseTrasp = NTSCDec(dttDropShip_Evasione.Rows(0)("ts_speseimb"))
                End If
                ' Unlike transport, packing always goes through Scorporo, with no proportional
                ' split and no VAT-included shortcut.
                Dim nCodIva As Integer = RitornaCodIvaSpeseIncasso()
                Call Scorporo(nTotSpeseTrasp, nCodIva, dSpeseIpari, 0, -1)
                If NTSCInt(dttET.Rows(0)("et_valuta")) = 0 Then 'L.
                    dttET.Rows(0)("et_speimb") = dSpeseIpari
                Else 'Valuta
                    dttET.Rows(0)("et_speimbv") = dSpeseIpari
                End If
            End If
            Return True

        Catch ex As Exception
            ' After GestErr the function ends without a Return, so an exception yields the Boolean
            ' default False.
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Overridable hook that makes no checks and always succeeds, leaving both tables untouched.
    ''' </summary>
    Public Overridable Function ImportaOrdini_CheckBeatreex(ByRef dttMovord As DataTable, ByRef dttMovordTc As DataTable) As Boolean
        Try
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    Public Overridable Function ImportaOrdini_EliminaMultipleEvasioniASaldo() As Boolean
        Try
            ' Uses the document key of the first body row. An empty dttEC succeeds without doing
            ' anything.
            If dttEC.Rows.Count > 0 Then
                With dttEC.Rows(0)
                    If Not ApriDocumentoAggUnicaEvasioneSaldo(NTSCStr(.Item("ec_tipork")), _
                                                       NTSCInt(.Item("ec_anno")), _
                                                       NTSCStr(.Item("ec_serie")), _
                                                       NTSCInt(.Item("ec_numdoc"))) Then
                        Return False
                    End If
                    If NTSCStr(.Item("ec_tipork")) = "T" Then
                        ' A "T" document also gets the single-balance-evasion update applied under
                        ' type "U" with the same year, series and number.
                        If Not ApriDocumentoAggUnicaEvasioneSaldo("U", _
                                                           NTSCInt(.Item("ec_anno")), _
                                                           NTSCStr(.Item("ec_serie")), _
                                                           NTSCInt(.Item("ec_numdoc"))) Then
                            Return False
                        End If
                    End If
                End With
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    Public Overridable Function ImportaOrdini_AggiungiRigheDescrittiveDropShipping() As Boolean
        Dim dttGrRiferimOfDS As New DataTable
        Try
            ' Reference rows are added only when every condition holds: bModGds is set, the header
            ' type is A or B, the EvasioneRiportaRifForn setting is on, and the
            ' ArticoloRiportaRifForn code is non-blank and found in ARTICO.
            If bModGds Then
                If "AB".Contains(NTSCStr(dttET.Rows(0)("et_tipork"))) Then
                    If CBool(oCldBoll.GetSettingBus("BSDSGEST", "OPZIONI", ".", "EvasioneRiportaRifForn", "0", " ", "0")) Then
                        Dim strCodArtRifForn As String = oCldBoll.GetSettingBus("BSDSGEST", "OPZIONI", ".", "ArticoloRiportaRifForn", "D", " ", "D")

                        If strCodArtRifForn.Trim <> "" AndAlso oCldBoll.ValCodiceDb(strCodArtRifForn, strDittaCorrente, "ARTICO", "S", "", Nothing, "", "", "") Then
                            If Not oCldBoll.DS_GetriferimOf(strDittaCorrente, dttDropShip_Evasione, dttEC, dttGrRiferimOfDS) Then Return False
                            ' One descriptive row is added per supplier document, ordered by date
                            ' and then by document key.
                            For Each drEvasDS As DataRow In dttGrRiferimOfDS.Select("", "tm_datdoc, tm_tipork, tm_anno, tm_serie, tm_numdoc")
                                If Not AggiungiRigaCorpo(False, strCodArtRifForn, 0, 0, 0, 0) Then Return False
                                ' AggiungiRigaCorpo appends to dttEC, so the last row is the one
                                ' just added.
                                With dttEC.Rows(dttEC.Rows.Count - 1)
                                    Dim strDescr As String = "Rif. "
                                    ' For example, type "L" with tm_numpar 15, tm_alfpar "A" and a
                                    ' date gives "Rif. Fattura |15/A| del |date|". When tm_numpar
                                    ' is 0, tm_numdoc and tm_serie are used instead.
                                    If NTSCStr(drEvasDS("tm_tipork")) = "L" Then
                                        strDescr &= "Fattura |"
                                    ElseIf NTSCStr(drEvasDS("tm_tipork")) = "K" Then
                                        strDescr &= "Fattura differita |"
                                    Else
                                        strDescr &= "DDT |"
                                    End If
                                    If NTSCInt(drEvasDS("tm_numpar")) <> 0 Then
                                        strDescr &= NTSCInt(drEvasDS("tm_numpar")) & If(NTSCStr(drEvasDS("tm_alfpar")).Trim <> "", "/" & NTSCStr(drEvasDS("tm_alfpar")), "")
                                    Else
                                        strDescr &= NTSCInt(drEvasDS("tm_numdoc")) & If(NTSCStr(drEvasDS("tm_serie")).Trim <> "", "/" & NTSCStr(drEvasDS("tm_serie")), "")
                                    End If
                                    strDescr &= "| del |" & NTSCDate(drEvasDS("tm_datdoc")).ToShortDateString & "|"
                                    .Item("ec_descr") = oApp.Tr(Me, 132435238048007239, strDescr)
                                End With
                                ' Each row is saved as soon as it is built. A failure stops the
                                ' loop, and the rows saved before it stay saved.
                                If Not RecordSalva(dttEC.Rows(dttEC.Rows.Count - 1), False, Nothing) Then
                                    Return False
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        Finally
            ' Runs on every exit path, including the early Return False ones.
            dttGrRiferimOfDS.Clear()
            dttGrRiferimOfDS.Dispose()
        End Try
    End Function


    Public Overridable Sub ImportaOrdini_AggiungiBloccoConcorrenzaOggetti(ByRef dttGr As DataTable)
        Try
            ' When concurrency control is enabled, a lock is registered for each source document
            ' in dttGr, keyed by its type, year, series and number. Errors are only reported.
            If nControllaConcorrenzaOggetti <> ControllaConcorrenzaOggetti.NonControllare Then
                For Each row As DataRow In dttGr.Rows
                    With row
                        DocumentLockAdd(NTSCStr(.Item("tt_tipork")), NTSCInt(.Item("tt_anno")), NTSCStr(row("tt_serie")), NTSCInt(.Item("tt_numero")), 0, False)
                    End With
                Next
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Function ImportaOrdini_CalcolaPiedeDropShipping(ByVal bDaDropShipping As Boolean) As Boolean
        Try
            If bDaDropShipping Then
                If Not ImportaOrdini_CalcolaSpesePiedeDropShipping() Then Return False
                ' The totals are recalculated after the expenses are written so that the footer
                ' totals include them. A failed expense calculation skips this and returns False.
                CalcolaTotali()
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    Public Overridable Sub ImportaOrdini_ControlloAttivazioneContoLavoro(ByVal bAltrui As Boolean, ByRef nMagazCLav As Integer, ByRef bContoLavAtt As Boolean)
        Try
            ' Only acts while the warehouse is still DARICERCARE; a value already resolved is left
            ' as is.
            If nMagazCLav = ControlloMagazClav.DARICERCARE Then
                If bNoAttribRifCLav Then
                    nMagazCLav = ControlloMagazClav.NON_GESTIRE
                Else
                    ' First tries the processing unload check. Only if that gives NON_GESTIRE does
                    ' it fall back to the active work-account check, and only a hit in that
                    ' fallback sets bContoLavAtt.
                    nMagazCLav = CheckScaricoLavorazione(bAltrui)
                    If nMagazCLav = ControlloMagazClav.NON_GESTIRE Then
                        nMagazCLav = CheckScaricoCLavAttivo()
                        If nMagazCLav <> ControlloMagazClav.NON_GESTIRE Then
                            bContoLavAtt = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Function ImportaOrdini_InserisciRigaDaBarcodeNumeroDocZero(ByVal dtrOrd As DataRow, ByRef bAdded As Boolean, ByRef dtrOrdTc As DataRow()) As Boolean
        Dim j As Integer = 0
        Try
            dttEC.Rows.Add(dttEC.NewRow())
            ' bAdded is set before any validation, so it stays True even when the function later
            ' returns False.
            bAdded = True

            ' bInImportRigheOrd is True while codditt is assigned, False while the article and
            ' quantities are set, and True again for the remaining fields.
            bInImportRigheOrd = True
            With dttEC.Rows(dttEC.Rows.Count - 1)
                .Item("codditt") = "."
                .Item("codditt") = strDittaCorrente
                bInImportRigheOrd = False
                .Item("ec_codart") = dtrOrd.Item("tt_codart")
                If NTSCStr(.Item("ec_codart")).Trim = "" Then
                    ' RejectChanges on a newly added row removes it from dttEC. In this path
                    ' bInImportRigheOrd is left False.
                    dttEC.Rows(dttEC.Rows.Count - 1).RejectChanges()
                    Return False
                End If

                .Item("ec_fase") = dtrOrd.Item("tt_fase")
                ' Packages and quantity both take the quantity to evade.
                .Item("ec_colli") = dtrOrd.Item("tt_quadaeva")
                .Item("ec_quant") = dtrOrd.Item("tt_quadaeva")
                Dim bFound As Boolean = False
                ' Scans the 24 size columns tt_quadaeva01 to tt_quadaeva24. The "00" format
                ' produces the two-digit suffix.
                For j = 1 To 24
                    If NTSCDec(dtrOrd.Item("tt_quadaeva" & j.ToString("00"))) <> 0 Then
                        bFound = True
                        Exit For
                    End If
                Next
                If bFound Then
                    ' Looks for the size row matching the new row's full key, including the line
                    ' number. Only the first match receives the 24 size quantities, and the match
                    ' is returned to the caller through dtrOrdTc.
                    dtrOrdTc = dttECTC.Select("ec_tipork = " & CStrSQL(NTSCStr(.Item("ec_tipork"))) & _
                                               " AND ec_anno = " & NTSCInt(.Item("ec_anno")) & _
                                               " AND ec_serie = " & CStrSQL(NTSCStr(.Item("ec_serie"))) & _
                                               " AND ec_numdoc = " & NTSCInt(.Item("ec_numdoc")) & _
                                               " AND ec_riga = " & NTSCInt(.Item("ec_riga")))
                    If dtrOrdTc.Length > 0 Then
                        For j = 1 To 24
                            dtrOrdTc(0).Item("ec_quant" & j.ToString("00")) = NTSCDec(dtrOrd.Item("tt_quadaeva" & j.ToString("00")))
                        Next
                    End If
                End If

                bInImportRigheOrd = True
                ' The row is marked "N" only when the order line is flagged to evade with a zero
                ' quantity; otherwise it is "S".
                If NTSCStr(dtrOrd.Item("tt_flevasdaeva")) = "S" AndAlso NTSCDec(dtrOrd.Item("tt_quadaeva")) = 0 Then
                    .Item("ec_stasino") = "N"
                Else
                    .Item("ec_stasino") = "S"
                End If
                .Item("ec_commeca") = dtrOrd.Item("tt_commeca")
                .Item("ec_lotto") = dtrOrd.Item("tt_lotto")
            End With

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    Public Overridable Function ImportaOrdini_AcquisisciRigaDaBarcode(ByVal strTipo As String, ByVal dtrOrd As DataRow, ByRef strMatricole() As String, ByRef nIndexMatric As Integer) As Boolean
        Try
            ' Serial numbers are handled only for type "B" and a non-null, non-blank tt_matric.
            If strTipo = "B" Then
                If Not dtrOrd.Item("tt_matric").Equals(System.DBNull.Value) AndAlso NTSCStr(dtrOrd.Item("tt_matric")).Trim <> "" Then
                    ' The serials are pipe-separated. For example, "A1|B2" gives two MOVMATR rows
                    ' with mma_rigaa 1 and 2, each with quantity 1. After the loop, the ByRef
                    ' nIndexMatric equals the number of serials.
                    strMatricole = NTSCStr(dtrOrd.Item("tt_matric")).Split("|")
                    For nIndexMatric = 0 To strMatricole.Length - 1
                        dsShared.Tables("MOVMATR").Rows.Add(dsShared.Tables("MOVMATR").NewRow())
                        With dsShared.Tables("MOVMATR").Rows(dsShared.Tables("MOVMATR").Rows.Count - 1)
                            .Item("codditt") = strDittaCorrente
                            ' The key is taken from the last dttEC row, so the body row for this
                            ' order line must already be the last one.
                            .Item("mma_tipork") = NTSCStr(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_tipork"))
                            .Item("mma_anno") = NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_anno"))
                            .Item("mma_serie") = NTSCStr(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_serie"))
                            .Item("mma_numdoc") = NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_numdoc"))
                            .Item("mma_riga") = NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_riga"))
                            .Item("mma_rigaa") = nIndexMatric + 1
                            .Item("mma_quant") = 1
                            .Item("mma_matric") = strMatricole(nIndexMatric)
                            .Item("mma_note") = System.DBNull.Value
                        End With
                    Next
                    ' AcceptChanges marks every MOVMATR row, the new ones included, as unchanged
                    ' rather than added.
                    dsShared.Tables("MOVMATR").AcceptChanges()
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

End Class
