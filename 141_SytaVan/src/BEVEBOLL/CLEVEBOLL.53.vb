' Reconciles the current document header (first row of dttET, et_ fields) with the header of an
' order being imported (first row of dttTd, td_ fields). Each method handles one part: the
' tax-included flag, exemption code, payment, destination, linked commitment warehouse and reason,
' accessory and packing costs, and carrier. Several methods raise MSG_INFO or MSG_YESNO remote
' events to inform the user or ask for a decision. For drop-shipping imports, payment and carrier
' values come from the order row dtrOrd (tt_ds fields) rather than from the order header. Errors
' go to CLN__STD.GestErr: the functions then return a failure result, while the Subs just return.
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU
    '
    '***** 20140102 Parametro di evasione
    ''' <summary>
    ''' Returns "T" to keep the order row, "S" to skip it and "F" on failure. It compares the order
    ''' header's tax-included flag (td_scorpo) with the current document's flag (et_scorpo).
    ''' </summary>
    Public Overridable Function ImportaOrdini_VariazioneIndicazioneScorporo(ByRef dttTd As DataTable, ByRef dtrOrd As DataRow) As String
        ' The default "T" keeps the row when the two flags already match, since no variation is
        ' attempted then.
        Dim strRet As String = "T"
        Try
            Dim dtrTd As DataRow
            ' dtrTd refers to the header row inside dttTd itself, so when the header is refreshed
            ' below, the caller's ByRef table sees the new values.
            dtrTd = dttTd.Rows(0)
            'Variazione dell'indicazione di scorporo
            If CLN__STD.NTSCStr(dttTd.Rows(0)("td_scorpo")) <> CLN__STD.NTSCStr(dttET.Rows(0)("et_scorpo")) Then
                ' Only the value -1 allows an attempt to convert the order; any other value skips
                ' the row after an informational message.
                If Me.nVariazioneScorporoInEvasione = -1 Then
                    Dim oParamVariaz As DTOMGDOCU_ParamVariazScorpo
                    oParamVariaz = MyBase.NTSIstanziaDTO(Of DTOMGDOCU_ParamVariazScorpo)()
                    Dim strScorporoSN As String = "", nRet As Integer

                    ' The target setting is the current document's flag, so the order is brought
                    ' into line with the document and not the other way round.
                    oParamVariaz.bConScorporo = (CLN__STD.NTSCStr(dttET.Rows(0)("et_scorpo")) = "S")
                    oParamVariaz.bDaEvasione = True
                    oParamVariaz.strTipoRk = CLN__STD.NTSCStr(dttTd.Rows(0)("td_tipork"))
                    oParamVariaz.nAnno = CLN__STD.NTSCInt(dttTd.Rows(0)("td_anno"))
                    oParamVariaz.strSerie = CLN__STD.NTSCStr(dttTd.Rows(0)("td_serie"))
                    ' The order is identified to VariazioneScorporo by type, year, series and
                    ' td_numord.
                    oParamVariaz.lNumdoc = CLN__STD.NTSCInt(dttTd.Rows(0)("td_numord"))

                    ' The return code decides the outcome: -1 skips silently, -2 fails, 0 skips
                    ' with a message, and 1 continues after refreshing the header. Any other value
                    ' leaves strRet at "T". strOut holds the text shown to the user in both
                    ' message cases.
                    nRet = Me.VariazioneScorporo(oParamVariaz)
                    strScorporoSN = oParamVariaz.strOut

                    Select Case nRet
                        Case -1
                            Return "S"
                        Case -2
                            Return "F"
                        Case 0
                            ' The message names the order by type, series and number, includes
                            ' strOut, and states that the row is discarded.
                            MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133094516917987625, oApp.TraduciTipoRk(CLN__STD.NTSCStr(dtrTd("td_tipork")), False) & "| serie '|" & CLN__STD.NTSCStr(dtrTd("td_serie")) & "|' numero |" & CLN__STD.NTSCInt(dtrTd("td_numord")) & ":" & vbCrLf & strScorporoSN & vbCrLf & "La riga sarà scartata dall'importazione per differenza dello scorporo dal documento corrente.")))
                            Return "S"
                        Case 1
                            ' The informational text says whether the order now has the
                            ' tax-included setting ("con") or not ("senza"), following et_scorpo.
                            MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133094516917987625, oApp.TraduciTipoRk(CLN__STD.NTSCStr(dtrTd("td_tipork")), False) & "| serie '|" & CLN__STD.NTSCStr(dtrTd("td_serie")) & "|' numero |" & CLN__STD.NTSCInt(dtrTd("td_numord")) & ":" & vbCrLf & strScorporoSN & vbCrLf & " reso correttamente " & If(CLN__STD.NTSCStr(dttET.Rows(0)("et_scorpo")) = "S", "con", "senza") & " scorporo. Si prosegue con l'importazione.")))
                            Dim dttTest As New DataTable()
                            ' The order header is reread from the database using the tt_ keys of
                            ' dtrOrd, so the cached dtrTd reflects the variation just applied. A
                            ' failed read returns "F".
                            If Not Me.oCldBoll.GetTestord(strDittaCorrente, dtrOrd("tt_tipork").ToString, CLN__STD.NTSCInt(dtrOrd("tt_anno")), dtrOrd("tt_serie").ToString, CLN__STD.NTSCInt(dtrOrd("tt_numero")), dttTest) Then
                                Return "F"
                            End If
                            ' Every column of the reread row is copied into dtrTd by name. This
                            ' assumes dttTest has a row and that dtrTd has each of its columns;
                            ' otherwise the exception ends in the catch block with "F".
                            For Each oDataColumn As DataColumn In dttTest.Columns()
                                dtrTd(oDataColumn.ColumnName) = dttTest.Rows(0)(oDataColumn.ColumnName)
                            Next
                            ' AcceptChanges leaves the copied values as the row's current state
                            ' instead of pending modifications.
                            dtrTd.AcceptChanges()
                    End Select
                Else
                    ' When variation is not enabled, a mismatch always discards the row and tells
                    ' the user why.
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133094516917987625, oApp.TraduciTipoRk(CLN__STD.NTSCStr(dtrTd("td_tipork")), False) & "| serie '|" & CLN__STD.NTSCStr(dtrTd("td_serie")) & "|' numero |" & CLN__STD.NTSCInt(dtrTd("td_numord")) & ":" & vbCrLf & "la riga sarà scartata dall'importazione per differenza dello scorporo dal documento corrente.")))
                    Return "S"
                End If
            End If
            '---Fine riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            dtrTd = Nothing

            Return strRet
        Catch Excp As Exception
            CLN__STD.GestErr(Excp, Me, "")
            ' Any exception becomes "F", the same result as a failed variation or reread.
            Return "F"
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Returns False to stop the import, either on the user's NO or on an error. strMess is ByRef
    ''' and only appended to here, so text already passed in by the caller is included in the
    ''' prompt.
    ''' </summary>
    Public Overridable Function ImportaOrdini_ImportaCodeseInEvasione(ByVal dttTd As DataTable, ByVal strTipodoc As String, ByVal strHead As String, ByRef strMess As String, ByRef bForzatoCodEse As Boolean) As Boolean 'CLE__DEL
        Dim oEBArgs As NTSEventArgs = Nothing
        Try
            Dim dtrTd As DataRow 'DO__DOC_DB.tb_ordini ---record master
            dtrTd = dttTd.Rows(0)
            '---Inizio riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            If Not bRiportaCodeseInEvasione Then
                'se diverso imposto codice esenzione e data esenzione e segnalo
                If CLN__STD.NTSCInt(dtrTd("td_codese")) <> CLN__STD.NTSCInt(dttET.Rows(0)("et_codese")) Then
                    ' The order's exemption code is added to the list of differing header data.
                    strMess &= oApp.Tr(Me, 128581071120781250, "- Codice esenzione |" & CLN__STD.NTSCInt(dtrTd("td_codese")).ToString & "|" & vbCrLf)
                End If
                ' The user is asked only when something was collected and prompts are not
                ' suppressed. When prompts are suppressed, the function returns True with strMess
                ' still filled.
                If strMess <> "" AndAlso Not bNoMessaggioCambioDatiTestInEvasione Then
                    strMess = strHead & strMess & vbCrLf & oApp.Tr(Me, 128706345495937500, "Forzare l'inserimento dell'|" & strTipodoc & "|?")
                    oEBArgs = New NTSEventArgs("MSG_YESNO", strMess)
                    MyBase.ThrowRemoteEvent(oEBArgs)
                    ' Only an explicit "NO" aborts, and it clears strMess. Any other answer marks
                    ' the exemption code as forced.
                    If oEBArgs.RetValue = "NO" Then
                        strMess = ""
                        Return False
                    Else
                        bForzatoCodEse = True
                    End If
                End If
            End If
            '---Fine riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            dtrTd = Nothing
            Return True
        Catch Excp As Exception
            CLN__STD.GestErr(Excp, Me, "")
            Return False
        Finally
            oEBArgs = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Acts only when the order has a payment code above zero and the same account as the document;
    ''' otherwise the document's payment data stay unchanged.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_ImpostaPagamentoDiTestata(ByVal dttTd As DataTable, ByVal dtrOrd As DataRow, ByVal bDaDropShipping As Boolean) 'CLE__DEL
        Try
            Dim dtrTd As DataRow 'DO__DOC_DB.tb_ordini ---record master
            dtrTd = dttTd.Rows(0)
            If CLN__STD.NTSCInt(dtrTd("td_codpaga")) > 0 Then
                If CLN__STD.NTSCInt(dtrTd("td_conto")) = CLN__STD.NTSCInt(dttET.Rows(0)("et_conto")) Then
                    ' With drop shipping, the payment code comes from the order row's tt_dscodpaga
                    ' and not from the order header.
                    If bDaDropShipping AndAlso CLN__STD.NTSCInt(dttET.Rows(0)("et_codpaga")) <> CLN__STD.NTSCInt(dtrOrd("tt_dscodpaga")) Then
                        dttET.Rows(0)("et_codpaga") = dtrOrd("tt_dscodpaga")
                    ElseIf Not bDaDropShipping Then
                        If CLN__STD.NTSCInt(dttET.Rows(0)("et_codpaga")) <> CLN__STD.NTSCInt(dtrTd("td_codpaga")) Then
                            dttET.Rows(0)("et_codpaga") = dtrTd("td_codpaga")
                        End If
                    End If
                    ' Once the account matches, the payment date is always recalculated from the
                    ' document type, et_datpar and the document date as a short date string, even
                    ' when the payment code did not change.
                    dttET.Rows(0)("et_datapag") = CalcolaDataScadenza(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork")), CLN__STD.NTSCStr(dttET.Rows(0)("et_datpar")), CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")).ToShortDateString)
                    '***** 20140102 Parametro di evasione
                    If Me.nEvasione_RiportaDataPagamentoDiversa = -1 AndAlso Not (CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")) > CLN__STD.NTSCDate(dtrTd("td_datapag"))) Then
                        Dim dttPaga As New DataTable
                        ' The document's payment code is looked up in TABPAGA to read tb_decpaga.
                        Me.oCldBoll.ValCodiceDb(CLN__STD.NTSCStr(dttET.Rows(0)("et_codpaga")), strDittaCorrente, "TABPAGA", "N", "", dttPaga, "", "", "")
                        ' The order's date is copied only when the lookup found a row and
                        ' tb_decpaga equals 4; in every other case the recalculated date stays.
                        If dttPaga.Rows.Count > 0 AndAlso CLN__STD.NTSCInt(dttPaga.Rows(0)("tb_decpaga")) = 4 Then
                            dttET.Rows(0)("et_datapag") = dtrTd("td_datapag")
                        End If
                        ' The lookup table is local to this branch and is released here.
                        dttPaga.Clear()
                        dttPaga.Dispose()
                    End If
                    '*****
                End If
            End If
            '---Fine riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            dtrTd = Nothing
        Catch Excp As Exception
            CLN__STD.GestErr(Excp, Me, "")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Returns False only when the user does not confirm a destination mismatch, or on an error.
    ''' </summary>
    Public Overridable Function ImportaOrdini_ImpostaDestinazioneDiTestata(ByVal dttTd As DataTable) As Boolean 'CLE__DEL
        Dim oEBArgs As NTSEventArgs = Nothing
        Try
            Dim dtrTd As DataRow 'DO__DOC_DB.tb_ordini ---record master
            dtrTd = dttTd.Rows(0)
            '---Inizio riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            If nNonRilevareCodDestInEvasione = -1 OrElse nNonRilevareCodDestInEvasione = 1 Then
                'se codice destinazione diverso o conto destinazione diverso
                If (nNonRilevareCodDestInEvasione = -1 AndAlso CLN__STD.NTSCInt(dttET.Rows(0)("et_coddest")) <> CLN__STD.NTSCInt(dtrTd("td_coddest"))) OrElse CLN__STD.NTSCInt(dttET.Rows(0)("et_contodest")) <> CLN__STD.NTSCInt(dtrTd("td_contodest")) Then
                    'chiedo se vuole continuare
                    oEBArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 131824194846024557, "Si sta importando un ordine con destinazione diversa da quella del documento. Continuare l'importazione?"))
                    MyBase.ThrowRemoteEvent(oEBArgs)
                    ' Any answer other than "YES" stops the import, which makes a dismissed prompt
                    ' count as a refusal.
                    If oEBArgs.RetValue <> "YES" Then
                        Return False
                    End If
                End If
            Else
                '***** 20130125 *****
                dttET.Rows(0)("et_contodest") = dtrTd("td_contodest")
                dttET.Rows(0)("et_coddest") = dtrTd("td_coddest")
                '*********************
            End If
            '---Fine riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            dtrTd = Nothing
            Return True
        Catch Excp As Exception
            CLN__STD.GestErr(Excp, Me, "")
            Return False
        Finally
            oEBArgs = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sets warehouse and reason data on the document header depending on the order type and the
    ''' current document type.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_ImpostaDatiTestataDaImpegnoCollegato(ByVal dttTd As DataTable) 'CLE__DEL
        Dim dttTab As New DataTable
        Try
            Dim dtrTd As DataRow 'DO__DOC_DB.tb_ordini ---record master
            dtrTd = dttTd.Rows(0)
            '---Inizio riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            If dtrTd("td_tipork").ToString = "Y" AndAlso (Not (dttET.Rows(0)("et_tipork").ToString <> "Z" AndAlso dttET.Rows(0)("et_tipork").ToString <> "W") OrElse dttET.Rows(0)("et_tipork").ToString = ")") Then
                ' In this case the commitment warehouse is cleared, and the order's commitment
                ' warehouse can become the main warehouse instead.
                dttET.Rows(0)("et_magimp") = 0
                If CLN__STD.NTSCInt(dtrTd("td_magimp")) > 0 And CLN__STD.NTSCInt(dttET.Rows(0)("et_magaz")) <> CLN__STD.NTSCInt(dtrTd("td_magimp")) Then
                    ' The main warehouse is replaced only when the order has a commitment
                    ' warehouse, it differs from et_magaz, and bIgnoraMagTestata1Ordine is False.
                    If Me.bIgnoraMagTestata1Ordine = False Then dttET.Rows(0)("et_magaz") = dtrTd("td_magimp")
                End If
                ' The document's et_tipobf is looked up in TABTPBF to choose the reason.
                Me.oCldBoll.ValCodiceDb(dttET.Rows(0)("et_tipobf").ToString, strDittaCorrente, "TABTPBF", "N", "", dttTab, "", "", "")
                If dttTab.Rows.Count > 0 Then
                    ' When tb_new506 is "S", the reason comes from tb_tcauscap; otherwise
                    ' nPeacScapro is used. If the lookup finds nothing, et_causale is left
                    ' unchanged.
                    If dttTab.Rows(0)("tb_new506").ToString = "S" Then
                        dttET.Rows(0)("et_causale") = dttTab.Rows(0)("tb_tcauscap")
                    Else
                        dttET.Rows(0)("et_causale") = Me.nPeacScapro
                    End If
                End If
            Else
                ' For all other type combinations, a nonzero and different order commitment
                ' warehouse is copied, unless first-order header warehouses are ignored.
                If CLN__STD.NTSCInt(dtrTd("td_magimp")) <> 0 And CLN__STD.NTSCInt(dttET.Rows(0)("et_magimp")) <> CLN__STD.NTSCInt(dtrTd("td_magimp")) And Me.bIgnoraMagTestata1Ordine = False Then
                    dttET.Rows(0)("et_magimp") = dtrTd("td_magimp")
                End If
            End If
            '---Fine riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            dtrTd = Nothing
        Catch Excp As Exception
            CLN__STD.GestErr(Excp, Me, "")
        Finally
            ' The lookup table is created outside Try, so it is cleared and disposed here on both
            ' success and error.
            dttTab.Clear()
            dttTab.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Sets the document's accessory costs from the order header, either adding to the current
    ''' values or replacing them.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_ImpostaSpeseAccessorie(ByVal dttTd As DataTable, ByVal bDaDropShipping As Boolean) 'CLE__DEL
        Try
            Dim dtrTd As DataRow 'DO__DOC_DB.tb_ordini ---record master
            dtrTd = dttTd.Rows(0)
            '---Inizio riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            If bDaDropShipping Then
                '***** Nel caso di dropshipping non esistendo un documento di destinazione assegnata 
                'e dovendo il documento di destinazione essere sempre direttamente utilizzabile 
                'e contabilizzabile, lo svincolo delle spese in importazione da ddt ed ordini
                'viene fatto in fase di generazione del documento intero
            Else 'fine if bDaDropShipping ovvero non importazione ordini
                'da testata cumulate a testata nuova
                If Me.bCumulaSpeseTraspInEvasOrdini Then
                    ' Cumulating adds the order's amount to the current one, so importing orders
                    ' with 5 and then 3 gives 8. Without cumulation, the last imported order's
                    ' amount wins.
                    dttET.Rows(0)("et_speaccv") = CLN__STD.NTSCDec(dttET.Rows(0)("et_speaccv")) + CLN__STD.NTSCDec(dtrTd("td_speaccv"))
                Else
                    dttET.Rows(0)("et_speaccv") = dtrTd("td_speaccv")
                End If
                ' et_speacc is updated only when the document has no currency code or the
                ' et_speaccv value just set is zero; otherwise it keeps its current value.
                If CLN__STD.NTSCInt(dttET.Rows(0)("et_valuta")) = 0 Or CLN__STD.NTSCDec(dttET.Rows(0)("et_speaccv")) = 0 Then
                    '***** 20130321
                    If Me.bCumulaSpeseTraspInEvasOrdini Then
                        dttET.Rows(0)("et_speacc") = CLN__STD.NTSCDec(dttET.Rows(0)("et_speacc")) + CLN__STD.NTSCDec(dtrTd("td_speacc"))
                    Else
                        dttET.Rows(0)("et_speacc") = dtrTd("td_speacc")
                    End If
                End If
            End If
            '---Fine riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            dtrTd = Nothing
        Catch Excp As Exception
            CLN__STD.GestErr(Excp, Me, "")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as the accessory costs, applied to packing costs and controlled by their own
    ''' cumulation flag.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_ImpostaSpeseImballo(ByVal dttTd As DataTable, ByVal bDaDropShipping As Boolean) 'CLE__DEL
        Try
            Dim dtrTd As DataRow 'DO__DOC_DB.tb_ordini ---record master
            dtrTd = dttTd.Rows(0)
            '---Inizio riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            If bDaDropShipping Then
                '***** Nel caso di dropshipping non esistendo un documento di destinazione assegnata 
                'e dovendo il documento di destinazione essere sempre direttamente utilizzabile 
                'e contabilizzabile, lo svincolo delle spese in importazione da ddt ed ordini
                'viene fatto in fase di generazione del documento intero
            Else 'fine if bDaDropShipping ovvero non importazione ordini
                If Me.bCumulaSpeseImbInEvasOrdini Then
                    ' Cumulation adds each order's amount in turn. For example, 2 and then 4 give
                    ' 6, while replacement would leave 4.
                    dttET.Rows(0)("et_speimbv") = CLN__STD.NTSCDec(dttET.Rows(0)("et_speimbv")) + CLN__STD.NTSCDec(dtrTd("td_speimbv"))
                Else
                    dttET.Rows(0)("et_speimbv") = dtrTd("td_speimbv")
                End If
                ' et_speimb changes only when there is no currency code or the et_speimbv value
                ' just set is zero.
                If CLN__STD.NTSCInt(dttET.Rows(0)("et_valuta")) = 0 Or CLN__STD.NTSCDec(dttET.Rows(0)("et_speimbv")) = 0 Then
                    '***** 20130321
                    If Me.bCumulaSpeseImbInEvasOrdini Then
                        dttET.Rows(0)("et_speimb") = CLN__STD.NTSCDec(dttET.Rows(0)("et_speimb")) + CLN__STD.NTSCDec(dtrTd("td_speimb"))
                    Else
                        dttET.Rows(0)("et_speimb") = dtrTd("td_speimb")
                    End If
                End If
            End If
            '---Fine riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            dtrTd = Nothing
        Catch Excp As Exception
            CLN__STD.GestErr(Excp, Me, "")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Reconciles the carrier and "a cura di" values between the document and the order, or the
    ''' drop-shipping order row.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_ImpostaDatiTrasporto(ByVal dttTd As DataTable, ByVal bDaDropShipping As Boolean, ByVal dttOrd As DataTable, ByVal strHead As String, ByRef strMess As String, ByVal dtrOrd As DataRow) 'CLE__DEL
        Dim oEBArgs As NTSEventArgs = Nothing
        Try
            Dim dtrTd As DataRow 'DO__DOC_DB.tb_ordini ---record master
            dtrTd = dttTd.Rows(0)
            '---Inizio riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            If bDaDropShipping = False Then
                ' The check runs only on the first imported order (dttOrd holds exactly one row),
                ' with the check enabled and a carrier already present on the document.
                If bEvasionePrimoOrdineVerificaDiffVettore AndAlso CLN__STD.NTSCInt(dttET.Rows(0)("et_vettor")) <> 0 AndAlso dttOrd.Rows.Count = 1 Then
                    ' An order without a carrier leaves the document's carrier data unchanged.
                    If CLN__STD.NTSCInt(dtrTd("td_vettor")) <> 0 Then
                        ' strMess is ByRef and is reset here, so any text collected before this
                        ' call is discarded.
                        strMess = ""
                        If CLN__STD.NTSCInt(dtrTd("td_vettor")) <> CLN__STD.NTSCInt(dttET.Rows(0)("et_vettor")) Then
                            strMess &= oApp.Tr(Me, 131750995355193854, "- Vettore |" & CLN__STD.NTSCInt(dtrTd("td_vettor")).ToString & "|" & vbCrLf)
                        End If
                        If CLN__STD.NTSCInt(dtrTd("td_acuradi")) <> CLN__STD.NTSCInt(dttET.Rows(0)("et_acuradi")) Then
                            strMess &= oApp.Tr(Me, 131750995373686649, "- A cura di |" & CLN__STD.NTSCInt(dtrTd("td_acuradi")).ToString & "|" & vbCrLf)
                        End If
                        ' The prompt asks whether to keep the document's data. If prompts are
                        ' suppressed, nothing changes and strMess keeps the differences.
                        If strMess <> "" AndAlso Not bNoMessaggioCambioDatiTestInEvasione Then
                            strMess = strHead & strMess & vbCrLf & oApp.Tr(Me, 131750997138146163, "Mantenere i dati del documento?")
                            oEBArgs = New NTSEventArgs("MSG_YESNO", strMess)
                            MyBase.ThrowRemoteEvent(oEBArgs)
                            ' Only "NO" takes the order's carrier and "a cura di"; any other
                            ' answer keeps the document's values.
                            If oEBArgs.RetValue = "NO" Then
                                strMess = ""
                                dttET.Rows(0)("et_vettor") = dtrTd("td_vettor")
                                dttET.Rows(0)("et_acuradi") = dtrTd("td_acuradi")
                            End If
                        End If
                    End If
                Else
                    ' Without the first-order check, the order's values always overwrite the
                    ' document's values, including a zero carrier.
                    dttET.Rows(0)("et_vettor") = dtrTd("td_vettor")
                    dttET.Rows(0)("et_acuradi") = dtrTd("td_acuradi")
                End If
            Else
                'se prima volta che importo, vettore diverso racchiudo l'ordine
                If bEvasionePrimoOrdineVerificaDiffVettore AndAlso CLN__STD.NTSCInt(dttET.Rows(0)("et_vettor")) <> 0 AndAlso dttOrd.Rows.Count = 1 Then
                    ' The drop-shipping path repeats the same logic, using the order row's
                    ' tt_dscodvett and tt_dstraspacuradi instead of the header fields.
                    If CLN__STD.NTSCInt(dtrOrd("tt_dscodvett")) <> 0 Then
                        strMess = ""
                        If CLN__STD.NTSCInt(dtrOrd("tt_dscodvett")) <> CLN__STD.NTSCInt(dttET.Rows(0)("et_vettor")) Then
                            strMess &= oApp.Tr(Me, 132367874426912607, "- Vettore |" & CLN__STD.NTSCInt(dtrOrd("tt_dscodvett")).ToString & "|" & vbCrLf)
                        End If
                        If CLN__STD.NTSCInt(dtrOrd("tt_dstraspacuradi")) <> CLN__STD.NTSCInt(dttET.Rows(0)("et_acuradi")) Then
                            strMess &= oApp.Tr(Me, 132367874412424302, "- A cura di |" & CLN__STD.NTSCInt(dtrOrd("tt_dstraspacuradi")).ToString & "|" & vbCrLf)
                        End If
                        If strMess <> "" AndAlso Not bNoMessaggioCambioDatiTestInEvasione Then
                            strMess = strHead & strMess & vbCrLf & oApp.Tr(Me, 132367874245265883, "Mantenere i dati del documento?")
                            oEBArgs = New NTSEventArgs("MSG_YESNO", strMess)
                            MyBase.ThrowRemoteEvent(oEBArgs)
                            ' Answering "NO" replaces the document's data with the drop-shipping
                            ' carrier and "a cura di".
                            If oEBArgs.RetValue = "NO" Then
                                strMess = ""
                                dttET.Rows(0)("et_vettor") = dtrOrd("tt_dscodvett")
                                dttET.Rows(0)("et_acuradi") = dtrOrd("tt_dstraspacuradi")
                            End If
                        End If
                    End If
                Else
                    ' Without the check, the drop-shipping values overwrite the document's values
                    ' unconditionally.
                    dttET.Rows(0)("et_vettor") = dtrOrd("tt_dscodvett")
                    dttET.Rows(0)("et_acuradi") = dtrOrd("tt_dstraspacuradi")
                End If
            End If
            '---Fine riga di testata documento: tt_tipork tt_anno tt_serie tt_numero
            dtrTd = Nothing
        Catch Excp As Exception
            ' Errors are only logged, so the caller cannot tell from this Sub whether the carrier
            ' data were applied.
            CLN__STD.GestErr(Excp, Me, "")
        Finally
            oEBArgs = Nothing
        End Try
    End Sub
End Class
