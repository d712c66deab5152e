' Imports one Invoice XML line into the document body as a new row, or adds a description-only
' row. Both methods advance the caller's row counter and call AggiungiRigaCorpo to append a row to
' dttEC, then fill the last row of dttEC and commit it through RecordSalva. bNufe_DaImport stays
' True while each method runs and is cleared in Finally. Most problems are reported as text in
' strLogImportRighe and the method still returns True, so the caller can go on with the next line.
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Returns False only when the size lookup fails or an exception is handled by GestErr, since a
    ''' VB Function with no Return yields its default value. Lines that could not be added or saved
    ''' return True and are only logged. The per-row notes are gathered in strAppoMsgNoUnmis and
    ''' added to the log under a single heading.
    ''' </summary>
    Public Overridable Function Nufe_ImportaRigaFe(ByRef nRiga As Integer, ByVal dtrFemovmag As DataRow, ByRef strLogImportRighe As String) As Boolean
        Dim strUm As String = ""
        Dim strArUm As String
        Dim bUnmisGestita As Boolean
        Dim dtbSel As New DataTable
        Dim DtrTc As DataRow() = Nothing


        Try
            ' nRiga is ByRef, so the caller gets the row number that was used and builds the next
            ' one from it.
            nRiga = nRiga + nIncremContatoreRiga
            bNufe_DaImport = True
            If Not Me.AggiungiRigaCorpo(False, NTSCStr(dtrFemovmag("xx_fecodart")), NTSCInt(dtrFemovmag("xx_fefase")), nRiga, 0, 0) Then
                strLogImportRighe &= oApp.Tr(Me, 132162959576425757, "Riga |" & NTSCInt(dtrFemovmag("xx_feriga")) & "| della fattura elettronica: si è verificato un errore nell'inserimento della riga nel corpo del documento, riga non aggiunta.") & Chr(13) & Chr(10)
                Return True
            End If
            ' Everything below works on the last row of dttEC, which is taken to be the row just
            ' added. If that row has no article code, the row is dropped with RejectChanges.
            If NTSCStr(dttEC.Rows(dttEC.Rows.Count - 1)("ec_codart")).Trim = "" Then
                strLogImportRighe &= oApp.Tr(Me, 134093949209642132, "Riga |" & NTSCInt(dtrFemovmag("xx_feriga")) & "| della fattura elettronica non inserita nel corpo del documento.") & Chr(13) & Chr(10)
                dttEC.Rows(dttEC.Rows.Count - 1).RejectChanges()
                Return True
            End If
            Dim strAppoMsgNoUnmis As String = ""
            With dttEC.Rows(dttEC.Rows.Count - 1)
                Dim strDescr As String = NTSCStr(dtrFemovmag("xx_fedesart"))
                ' When the setting is -1, the article's own description replaces the invoice text,
                ' but only if the article is marked for printing (ar_stainv = "S").
                If nRiportaDescrizioneArticolo_FE = -1 Then
                    ' descrizione dell'articolo, se l'articolo la riporta in stampa
                    Dim dttArtico As New DataTable
                    Dim strDescrArt As String = ""
                    oCldBoll.ValCodiceDb(NTSCStr(.Item("ec_codart")), strDittaCorrente, "ARTICO", "S", strDescrArt, dttArtico, "", "", "")
                    If dttArtico.Rows.Count > 0 AndAlso NTSCStr(dttArtico.Rows(0)("ar_stainv")) = "S" Then strDescr = NTSCStr(dttArtico.Rows(0)("ar_descr"))
                End If
                ' ec_descr holds at most 255 characters, so longer text is cut there.
                If strDescr.Length > 255 Then
                    .Item("ec_descr") = strDescr.Substring(0, 255)
                Else
                    .Item("ec_descr") = strDescr
                End If
                .Item("ec_codiva") = dtrFemovmag("xx_fecodiva")
                .Item("ec_controp") = dtrFemovmag("xx_fecontrop")

                If Not bNufeFt_IsSemplificata Then
                    If NTSCStr(dtrFemovmag("xx_feunmis")).Trim <> "" Then
                        ' cerco codice in tabella UMIS
                        Dim dttUmis As DataTable = Nothing
                        ' The invoice unit is first checked against the TABUMIS table. If it is
                        ' not there, only ec_quant gets the invoice quantity.
                        If oCldBoll.ValCodiceDb(NTSCStr(dtrFemovmag("xx_feunmis")).Trim, strDittaCorrente, "TABUMIS", "S", strUm, dttUmis, "", "", "") Then
                            ' UM principale dell'articolo
                            strArUm = GetArticoUnMis(NTSCStr(.Item("ec_codart")))

                            ' GetArticoUnMis returns the article's units joined by "§". For
                            ' example, "PZ§CF" with an invoice unit of "CF" counts as handled, so
                            ' the quantity goes into ec_colli under that unit.
                            bUnmisGestita = strArUm.Split("§"c).Any(Function(x) x = NTSCStr(dtrFemovmag("xx_feunmis")).Trim)
                            If bUnmisGestita Then
                                .Item("ec_unmis") = NTSCStr(dtrFemovmag("xx_feunmis")).Trim
                                .Item("ec_colli") = NTSCDec(dtrFemovmag("xx_fequant"))
                                ' se parametro cliente 'lNoModifQuantSuColli' = 1
                                ' riporto la quantita riportata nella fattura ricevuta senza cambiarla
                                If lNoModifQuantSuColli = 1 Then
                                    ' The quantity is copied unchanged only when the row's ec_ump
                                    ' equals the whole string from GetArticoUnMis, ignoring case
                                    ' and outer spaces.
                                    If NTSCStr(.Item("ec_ump")).Trim.ToUpper = strArUm.Trim.ToUpper Then
                                        .Item("ec_quant") = NTSCDec(dtrFemovmag("xx_fequant"))
                                    End If

                                End If
                            Else
                                'Se l'unità di misura indicata non è gestita per l'articolo
                                strAppoMsgNoUnmis &= oApp.Tr(Me, 132175303188621826, "L'unità di misura indicata nella riga |" & NTSCInt(dtrFemovmag("xx_feriga")) & "| della fattura elettronica non è gestita per l'articolo indicato. Verrà quindi impostata solo la quantità riferita all'unità di misura principale dell'articolo.") & Chr(13) & Chr(10)
                                .Item("ec_quant") = NTSCDec(dtrFemovmag("xx_fequant"))
                            End If
                        Else
                            ' Se non trovo la UM indicata 
                            strAppoMsgNoUnmis &= oApp.Tr(Me, 132163815051959326, "L'unità di misura indicata nella riga |" & NTSCInt(dtrFemovmag("xx_feriga")) & "| della fattura elettronica non è presente in Business. Verrà quindi impostata solo la quantità riferita all'unità di misura principale dell'articolo.") & Chr(13) & Chr(10)
                            .Item("ec_quant") = NTSCDec(dtrFemovmag("xx_fequant"))
                        End If
                    Else
                        ' UM non indicata
                        If NTSCDec(dtrFemovmag("xx_fequant")) <> 0 OrElse NTSCDec(dtrFemovmag("xx_feprztot")) <> 0 Then
                            strAppoMsgNoUnmis &= oApp.Tr(Me, 132163816116728249, "Nella riga |" & NTSCInt(dtrFemovmag("xx_feriga")) & "| della fattura elettronica non è indicata l'unità di misura. Verrà quindi impostata solo la quantità riferita all'unità di misura principale dell'articolo.") & Chr(13) & Chr(10)
                        End If
                        ' A line with a total but no quantity gets quantity 1. For example,
                        ' quantity 0 and total 50 give ec_quant = 1.
                        If NTSCDec(dtrFemovmag("xx_fequant")) = 0 AndAlso NTSCDec(dtrFemovmag("xx_feprztot")) <> 0 Then
                            .Item("ec_quant") = 1 'Quantita = 1
                        Else
                            .Item("ec_quant") = NTSCDec(dtrFemovmag("xx_fequant"))
                        End If
                    End If
                Else
                    'Sulle fatture semplificate Quantita = 1 a prescindere da tutto
                    .Item("ec_quant") = 1
                End If


                ' Simplified invoices take the price from the taxable amount, other invoices from
                ' the unit price. Both are multiplied by ec_perqta; for example, 2.50 with
                ' ec_perqta 100 gives 250.
                If bNufeFt_IsSemplificata Then
                    .Item("ec_prezzo") = NTSCDec(dtrFemovmag("xx_feimponib")) * NTSCDec(.Item("ec_perqta"))
                Else
                    .Item("ec_prezzo") = NTSCDec(dtrFemovmag("xx_feprzun")) * NTSCDec(.Item("ec_perqta"))
                End If

                ' Copies the six percentage discounts one to one, e.g. xx_fescont3 into ec_scont3.
                For nSetColonna As Integer = 1 To 6
                    .Item("ec_scont" & nSetColonna.ToString()) = NTSCDec(dtrFemovmag("xx_fescont" + nSetColonna.ToString()))
                Next
                ' When the invoice has discounts or surcharges as amounts, the gap between
                ' ec_valore and the invoice total goes into ec_scontv. For example, a value of 100
                ' against a total of 95 gives 5, which is logged as a discount.
                If NTSCDec(dtrFemovmag("xx_fescontv")) <> 0 Then
                    Dim nSconti_NRighe As Decimal

                    'Se ci sono sconti/maggiorazioni a importo, metto la differenza sullo sconto di riga a valore
                    nSconti_NRighe = NTSCDec(.Item("ec_valore")) - NTSCDec(dtrFemovmag("xx_feprztot"))
                    If nSconti_NRighe <> 0 Then
                        .Item("ec_scontv") = nSconti_NRighe
                    End If

                    Dim strLog As String = ""
                    strLog = oApp.Tr(Me, 132869778084579126, "Nella riga |" & NTSCInt(dtrFemovmag("xx_feriga")) & "| della fattura elettronica sono presenti sconti/maggiorazioni a importo per un totale di |" & NTSCDec(dtrFemovmag("xx_fescontv")).ToString(oApp.FormatImporti) & "|" & If(NTSCDec(dtrFemovmag("xx_fescontv")) < 0, " (sconto)", " (maggiorazione)") & ":")
                    strLog &= oApp.Tr(Me, 132869871408259607, " sulla riga del documento è stato inserito uno sconto a valore di |" & nSconti_NRighe.ToString(oApp.FormatImporti) & "|" & If(nSconti_NRighe > 0, " (sconto)", " (maggiorazione)") & " per far quadrare i totali di riga.")

                    strAppoMsgNoUnmis = strAppoMsgNoUnmis & strLog & vbCrLf
                End If
                ' The remaining gap is rounded to the decimals from TrovaNdec(0), so a leftover
                ' below that precision is not reported.
                If ArrDbl(NTSCDec(.Item("ec_valore")) - NTSCDec(dtrFemovmag("xx_feprztot")), oCldBoll.TrovaNdec(0)) <> 0 Then
                    strAppoMsgNoUnmis = strAppoMsgNoUnmis & oApp.Tr(Me, 132869885821546562, "Nella riga |" & NTSCInt(dtrFemovmag("xx_feriga")) & "| della fattura elettronica il prezzo totale (|" & NTSCDec(dtrFemovmag("xx_feprztot")).ToString(oApp.FormatImporti) & "|) differisce dal valore di riga (|" & NTSCDec(.Item("ec_valore")).ToString(oApp.FormatImporti) & "|).") & vbCrLf
                End If

                ' The print flag defaults to "S". "PR" changes it to "O", and "SC" changes it to
                ' "M" only when the price is not negative. "AB" and "AC" keep "S" but add a note.
                ' Any other code leaves "S" with no note.
                .Item("ec_stasino") = "S"
                Select Case NTSCStr(dtrFemovmag("xx_fetipopr")).Trim()
                    Case "PR"
                        'Premio
                        .Item("ec_stasino") = "O"
                        strAppoMsgNoUnmis &= oApp.Tr(Me, 132175880556921253, "Nella riga |" & NTSCInt(dtrFemovmag("xx_feriga")) & "| della fattura elettronica è indicato come tipo prestazione 'Premio'. Sulla riga del documento è stato impostato 'Stampa riga = Omaggi (imponibile)'.") & Chr(13) & Chr(10)
                    Case "SC"
                        'Sconto
                        If NTSCDec(.Item("ec_prezzo")) < 0 Then
                            strAppoMsgNoUnmis &= oApp.Tr(Me, 132568265099381504, "Nella riga |" & NTSCInt(dtrFemovmag("xx_feriga")) & "| della fattura elettronica è indicato come tipo prestazione 'Sconto', ma siccome il prezzo è negativo, sulla riga del documento è stato impostato 'Stampa riga = Sì'.") & Chr(13) & Chr(10)
                        Else
                            'Se il prezzo è positivo il comportamento da tenere è lo sconto merce
                            .Item("ec_stasino") = "M"
                            strAppoMsgNoUnmis &= oApp.Tr(Me, 132175884062060752, "Nella riga |" & NTSCInt(dtrFemovmag("xx_feriga")) & "| della fattura elettronica è indicato come tipo prestazione 'Sconto'. Sulla riga del documento è stato impostato 'Stampa riga = Sconto merce'.") & Chr(13) & Chr(10)
                        End If
                    Case "AB", "AC"
                        'Abbuono, spesa accessoria
                        strAppoMsgNoUnmis &= oApp.Tr(Me, 132175884942378029, "Nella riga |" & NTSCInt(dtrFemovmag("xx_feriga")) & "| della fattura elettronica è indicato come tipo prestazione '" & If(NTSCStr(dtrFemovmag("xx_fetipopr")).Trim() = "AB", "Abbuono", "Spesa accessoria") & "'. Sulla riga del documento è stato impostato 'Stampa riga = Sì'.") & Chr(13) & Chr(10)
                End Select

                .Item("ec_fase") = dtrFemovmag("xx_fefase")
                .Item("ec_lotto") = dtrFemovmag("xx_felotto")
                .Item("xxo_lottox") = dtrFemovmag("xx_felottox")
                .Item("ec_commeca") = dtrFemovmag("xx_fecomm")
                .Item("ec_ubicaz") = dtrFemovmag("xx_feubic")
                .Item("ec_codcena") = dtrFemovmag("xx_fecodcena")

                ' ---- Se l'articolo e' gestito a matricole, inserisco la riga dettaglio della matricola fittizia
                ' ---- nella tabella matricola, per consentire il salvataggio della riga.

                If NTSCStr(dttArti.Rows(0)("ar_gestmatr")) = "S" Then
                    dttMOVMATR.Rows.Add(dttMOVMATR.NewRow)
                    dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1)("codditt") = "."
                    dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1)("codditt") = strDittaCorrente
                    dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1)("mma_tipork") = .Item("ec_tipork")
                    dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1)("mma_anno") = .Item("ec_anno")
                    dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1)("mma_serie") = .Item("ec_serie")
                    dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1)("mma_numdoc") = .Item("ec_numdoc")
                    dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1)("mma_riga") = .Item("ec_riga")
                    dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1)("mma_rigaa") = 1
                    dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1)("mma_matric") = "MATR_FITTIZIA"
                    dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1)("mma_quant") = .Item("ec_quant")

                    strAppoMsgNoUnmis = strAppoMsgNoUnmis & oApp.Tr(Me, 132163821087975170, "È stato indicato un articolo gestito a matricole. Nel 'Dettaglio matricole' è stata riportata la 'MATR_FITTIZIA' con quantità pari a quella dell'articolo per consentire l'inserimento della riga. Verificare e correggere il dettaglio prima di salvare il documento.") & vbCrLf
                End If

                'Gestione della taglia
                If NTSCInt(dttArti.Rows(0)("ar_codtagl")) <> 0 Then

                    If Not (oCldBoll.Nufe_TrovaPrimaTagliaArticoloTC(strDittaCorrente, NTSCInt(dttArti.Rows(0)("ar_codtagl")), dtbSel)) Then
                        Return False
                    Else
                        If dtbSel.Rows.Count = 0 Then

                            strAppoMsgNoUnmis = strAppoMsgNoUnmis & oApp.Tr(Me, 132175323749696576, "È stato indicato un articolo gestito a taglie e colori, ma non è stata trovata alcuna taglia valida per l'articolo.") & vbCrLf


                        Else

                            ' ---- Carico una riga nel dettaglio taglie per la prima taglia della taglia, altrimenti
                            ' ---- il batch in caso di proposta automatica del documento non troverebbe la riga del dettaglio
                            ' ---- e lascerebbe vuoto il campo.

                            DtrTc = dttECTC.Select("ec_tipork = " & CStrSQL(NTSCStr(.Item("ec_tipork"))) & " and ec_anno = " & NTSCInt(.Item("ec_anno")) & " and ec_serie = " & CStrSQL(NTSCStr(.Item("ec_serie"))) _
                                                   & " and ec_numdoc = " & NTSCInt(.Item("ec_numdoc")) & " and ec_riga = " & NTSCInt(.Item("ec_riga")))
                            If DtrTc.Length > 0 Then
                                ' The target column is "ec_quant" followed by xx_taglia; for
                                ' example, a size value of 1 targets ec_quant1.
                                DtrTc(0)("ec_quant" & NTSCStr(dtbSel.Rows(0)("xx_taglia"))) = .Item("ec_quant")
                            Else
                                dttECTC.Rows.Add(dttECTC.NewRow)
                                dttECTC.Rows(dttECTC.Rows.Count - 1)("codditt") = "."
                                dttECTC.Rows(dttECTC.Rows.Count - 1)("codditt") = strDittaCorrente
                                dttECTC.Rows(dttECTC.Rows.Count - 1)("ec_tipork") = .Item("ec_tipork")
                                dttECTC.Rows(dttECTC.Rows.Count - 1)("ec_anno") = .Item("ec_anno")
                                dttECTC.Rows(dttECTC.Rows.Count - 1)("ec_serie") = .Item("ec_serie")
                                dttECTC.Rows(dttECTC.Rows.Count - 1)("ec_numdoc") = .Item("ec_numdoc")
                                dttECTC.Rows(dttECTC.Rows.Count - 1)("ec_riga") = .Item("ec_riga")
                                dttECTC.Rows(dttECTC.Rows.Count - 1)("ec_quant" & NTSCStr(dtbSel.Rows(0)("xx_taglia"))) = .Item("ec_quant")
                            End If

                            strAppoMsgNoUnmis = strAppoMsgNoUnmis & oApp.Tr(Me, 132175325469840050, "È stato indicato un articolo gestito a taglie e colori. Nel 'Dettaglio taglie' è stata inserita la quantità dell'articolo SOLO sulla prima taglia (|" & NTSCStr(dtbSel.Rows(0)("xx_dest")) & "|). Verificare e correggere il dettaglio prima di salvare il documento.") & vbCrLf

                        End If
                    End If
                End If

                ' The row's notes appear in the log only when at least one was produced, under a
                ' heading that gives both the document row and the invoice row.
                If strAppoMsgNoUnmis <> "" Then
                    strLogImportRighe &= Chr(13) & Chr(10) & oApp.Tr(Me, 132175901541491215, "Riga |" & NTSCInt(.Item("ec_riga")) & "| riferita alla riga |" & NTSCInt(dtrFemovmag("xx_feriga")) & "| della fattura elettronica: " & vbCrLf & strAppoMsgNoUnmis)
                End If
            End With

            ' If saving fails, RejectChanges is called on the whole of dttEC. That undoes every
            ' pending change in the table, not only the new row.
            If Not Me.RecordSalva(dttEC.Rows(dttEC.Rows.Count - 1), False, Nothing) Then
                strLogImportRighe &= oApp.Tr(Me, 132162960935423521, "Riga |" & NTSCInt(dtrFemovmag("xx_feriga")) & "| della fattura elettronica si è verificato un errore nel salvataggio della riga nel corpo del documento, riga non aggiunta.") & Chr(13) & Chr(10)
                dttEC.RejectChanges()
                Return True
            End If

            Return True

        Catch Exc As Exception
            GestErr(Exc, Me, "")
        Finally
            ' dtbSel is disposed on every path, including the early returns and the exception
            ' path.
            dtbSel.Clear()
            dtbSel.Dispose()
            ' The import flag is always cleared, even after an exception.
            bNufe_DaImport = False
        End Try
    End Function


    ''' <summary>
    ''' Adds a row that only carries text, using the article in strCodartRiferimDdt_FE with phase 0.
    ''' Failures are handled the same way as in Nufe_ImportaRigaFe: a failed add or save returns
    ''' True with a log entry, and an exception returns False after GestErr.
    ''' </summary>
    Public Overridable Function Nufe_ImportaRigaDescrittiva(ByRef nRiga As Integer, ByVal strDescr As String, ByRef strLogImportRighe As String) As Boolean
        Try
            nRiga = nRiga + nIncremContatoreRiga
            bNufe_DaImport = True
            If Not Me.AggiungiRigaCorpo(False, strCodartRiferimDdt_FE, 0, nRiga, 0, 0) Then
                strLogImportRighe &= oApp.Tr(Me, 132405912055162314, "Si è verificato un errore nell'inserimento della riga descrittiva nel corpo del documento, riga non aggiunta.") & Chr(13) & Chr(10)
                Return True
            End If

            With dttEC.Rows(dttEC.Rows.Count - 1)
                If strDescr.Length > 255 Then
                    .Item("ec_descr") = strDescr.Substring(0, 255)
                Else
                    .Item("ec_descr") = strDescr
                End If
                ' Setting the price and all six discounts to zero makes sure the text row adds
                ' nothing to the document's value.
                .Item("ec_prezzo") = 0
                .Item("ec_scont1") = 0
                .Item("ec_scont2") = 0
                .Item("ec_scont3") = 0
                .Item("ec_scont4") = 0
                .Item("ec_scont5") = 0
                .Item("ec_scont6") = 0
            End With

            ' A failed save undoes all pending changes in dttEC and only logs the error, so the
            ' import goes on.
            If Not Me.RecordSalva(dttEC.Rows(dttEC.Rows.Count - 1), False, Nothing) Then
                strLogImportRighe &= oApp.Tr(Me, 132405913212249492, "Si è verificato un errore nel salvataggio della riga descrittiva nel corpo del documento, riga non aggiunta.") & Chr(13) & Chr(10)
                dttEC.RejectChanges()
                Return True
            End If

            Return True

        Catch Exc As Exception
            GestErr(Exc, Me, "")
        Finally
            ' The flag is reset on every exit path, so later edits made outside the import are not
            ' treated as import edits.
            bNufe_DaImport = False
        End Try
    End Function

End Class
