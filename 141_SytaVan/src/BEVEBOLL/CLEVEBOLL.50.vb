' Runs the checks and data preparation for importing selected orders into the document whose
' header is the first row of dttET. When strTipo is "T", the selected rows are whole orders with
' td_ columns. Other values mean order lines with mo_ and xx_ columns. The header checks and
' defaults run first. Then the tt_ table is built: AggiungiColonne must come before AggiungiRighe,
' because rows are written into the columns it creates. ControllaOrdiniInModifica then reads that
' tt_ table to check for locks. Messages go out through ThrowRemoteEvent, errors go to GestErr,
' and the functions return False on error.
Partial Public Class CLEVEBOLL

    Inherits CLEMGDOCU

    ''' <summary>
    ''' Only ever raises an informational message and never stops the import. It warns only when
    ''' bModGds is set and the header type code is one of "ABLM".
    ''' </summary>
    Public Overridable Sub ImportaOrdini_ControlliDropShipping(ByVal strTipo As String, ByVal dttOrd As DataTable)

        Try

            Select Case strTipo

                Case "T"
                    ' For whole orders, the xx_dsspedabil column is read without first checking
                    ' that it exists.
                    If bModGds AndAlso "ABLM".Contains(NTSCStr(dttET.Rows(0).Item("et_tipork"))) AndAlso dttOrd.Select("xx_dsspedabil = 'N'").Length > 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132369686110187357, "Attenzione! Sono stati selezionati ordini riferiti a una spedizione non abilitata.")))
                    End If

                Case "R"
                    If bModGds AndAlso "ABLM".Contains(NTSCStr(dttET.Rows(0).Item("et_tipork"))) Then
                        ' Line selections may lack the drop-shipping column. Its presence is
                        ' checked first because Select on an unknown column raises an exception.
                        If dttOrd.Columns.Contains("xx_dsspedabil") Then
                            If dttOrd.Select("xx_dsspedabil = 'N'").Length > 0 Then
                                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132369661451035013, "Attenzione! Sono state selezionate righe riferite a una spedizione non abilitata.")))
                            End If
                        End If
                    End If

            End Select

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Only the first selected row decides the result. The output is set to "S" when that row's
    ''' type code is found in TABTPBF and the row found has tb_tprofor = "S". The output is never
    ''' reset to "N", so the caller's starting value remains when these conditions fail.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_ControlloTipobfProforma(ByVal dttOrd As DataTable, ByRef strTipoBFProformaNew As String)

        Dim dttTemp As New DataTable

        Try
            ' Exit Sub still passes through Finally, so the temporary table is disposed on this
            ' path too.
            If dttOrd Is Nothing OrElse dttOrd.Rows.Count = 0 Then Exit Sub

            With dttOrd.Rows(0)
                If dttOrd.Columns.Contains("td_tipobf") Then
                    If ocldBase.ValCodiceDb(NTSCStr(.Item("td_tipobf")), strDittaCorrente, "TABTPBF", "N", "", dttTemp, "", "", "") AndAlso NTSCStr(dttTemp.Rows(0).Item("tb_tprofor")) = "S" Then
                        strTipoBFProformaNew = "S"
                    End If
                Else
                    ' AndAlso stops at the first failing test. So DBNull, blank, non-numeric or
                    ' non-positive values (for example "abc" or "0") never reach the lookup, and
                    ' dttTemp.Rows(0) is read only after a successful lookup.
                    If Not .Item("xx_tipobf").Equals(DBNull.Value) AndAlso NTSCStr(.Item("xx_tipobf")).Trim <> "" AndAlso IsNumeric(.Item("xx_tipobf")) AndAlso NTSCInt(.Item("xx_tipobf")) > 0 AndAlso ocldBase.ValCodiceDb(NTSCStr(.Item("xx_tipobf")), strDittaCorrente, "TABTPBF", "N", "", dttTemp, "", "", "") AndAlso NTSCStr(dttTemp.Rows(0).Item("tb_tprofor")) = "S" Then
                        strTipoBFProformaNew = "S"
                    End If
                End If
            End With

        Catch ex As Exception
            GestErr(ex, Me, "")

        Finally
            dttTemp.Clear()
            dttTemp.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' For "R" and "B" nothing is written, and the ByRef argument keeps whatever the caller passed
    ''' in.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_AnnullaEffettoOpzioneConsMultiEvasRigheOrdNote(ByVal strTipo As String, ByRef bConsMultiEvasRigheOrdNoteORIGIN As Boolean)

        Try

            If strTipo <> "R" AndAlso strTipo <> "B" Then
                'impostazione non rilevate in importazione righe, keep attuale valore e disabilita opzione
                bConsMultiEvasRigheOrdNoteORIGIN = bConsMultiEvasRigheOrdNote
                bConsMultiEvasRigheOrdNote = False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' nDecpaga is overwritten only when the header payment code is positive and found in TABPAGA.
    ''' For example, et_codpaga = 0 skips the lookup and leaves the caller's value unchanged.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_MemorizzaDecpaga(ByRef nDecpaga As Integer)

        Dim dttPaga As New DataTable

        Try
            With dttET.Rows(0)
                If (NTSCInt(.Item("et_codpaga")) > 0 AndAlso ocldBase.ValCodiceDb(NTSCStr(.Item("et_codpaga")), strDittaCorrente, "TABPAGA", "N", "", dttPaga, "", "", "")) Then nDecpaga = NTSCInt(dttPaga.Rows(0).Item("tb_decpaga"))
            End With
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dttPaga.Clear()
            dttPaga.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The check runs only for whole orders with no header account and at least two rows. Each row
    ''' is compared with the one before it, so passing the loop means every row matches the first.
    ''' For example, accounts 10, 10, 12 fail at i = 2 with the account message. The order of the
    ''' tests decides which message appears when several fields differ.
    ''' </summary>
    Public Overridable Function ImportaOrdini_ControllaCoerenzaDatiOrdiniSelezionati(ByVal strTipo As String, ByRef dttOrd As DataTable) As Boolean

        Try

            With dttOrd
                ' When the header already has an account, none of the three fields is checked
                ' here.
                If strTipo = "T" AndAlso NTSCInt(dttET.Rows(0).Item("et_conto")) = 0 AndAlso .Rows.Count > 1 Then
                    For i As Integer = 1 To .Rows.Count - 1
                        If NTSCInt(.Rows(i - 1).Item("td_conto")) <> NTSCInt(.Rows(i).Item("td_conto")) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129584705401845703, "Gli ordini selezionati non sono intestati tutti allo stesso cliente/fornitore. Operazione interrotta.")))
                            Return False
                        End If
                        If NTSCStr(.Rows(i - 1).Item("td_scorpo")) <> NTSCStr(.Rows(i).Item("td_scorpo")) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131550390460695567, "Gli ordini selezionati non sono tutti con scorporo o senza scorporo dell'IVA. Operazione interrotta.")))
                            Return False
                        End If
                        If NTSCInt(.Rows(i - 1).Item("td_valuta")) <> NTSCInt(.Rows(i).Item("td_valuta")) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131550390478775841, "Gli ordini selezionati hanno valute differenti. Operazione interrotta.")))
                            Return False
                        End If
                    Next
                End If
            End With

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Always reads the header proforma flag and type code into the outputs. Only for whole orders
    ''' with no header account does it copy account, type, scorporo, currency and, if needed, the
    ''' second warehouse from the first selected order. It then returns the result of OkTestata.
    ''' </summary>
    Public Overridable Function ImportaOrdini_EstrapolaIndicazioneTipoBFTestata(ByVal strTipo As String, ByVal dttOrd As DataTable, ByRef strTipoBFProforma As String, ByRef bTipoBFProforma As Boolean) As Boolean

        Dim nTipoBf As Integer = 0
        Dim strTipoBFProformaNew As String = "N"
        Dim dttTemp As New DataTable

        Try

            strTipoBFProforma = NTSCStr(dttET.Rows(0).Item("et_proforma"))
            bTipoBFProforma = (strTipoBFProforma = "S")
            nTipoBf = NTSCInt(dttET.Rows(0).Item("et_tipobf"))

            'imposta tipo filtro a quello della 1a riga per selezione del cliente e del tipo b/f se non sono già selezionati!
            If strTipo = "T" AndAlso NTSCInt(dttET.Rows(0).Item("et_conto")) = 0 AndAlso dttOrd.Rows.Count > 0 Then

                With dttOrd.Rows(0)

                    dttET.Rows(0).Item("et_conto") = NTSCInt(.Item("td_conto"))

                    ' Values of nIgnoraTipobfTestata1Ordine other than 0, -1 and -2 have no Case,
                    ' so they leave the header type as it is.
                    If nTipoBf <> NTSCInt(.Item("td_tipobf")) Then
                        ' Mode 0 always takes the order's type and -1 always keeps the header's.
                        ' Mode -2 takes the order's type unless the header is already proforma, in
                        ' which case it writes back the unchanged header type.
                        Select Case nIgnoraTipobfTestata1Ordine
                            Case 0
                                dttET.Rows(0).Item("et_tipobf") = NTSCInt(.Item("td_tipobf"))
                            Case -1

                            Case -2
                                If strTipoBFProforma <> "S" Then
                                    dttET.Rows(0).Item("et_tipobf") = NTSCInt(.Item("td_tipobf"))
                                Else
                                    dttET.Rows(0).Item("et_tipobf") = nTipoBf
                                End If
                        End Select
                    End If

                    ' The lookup only confirms that the chosen type exists. The new flag is then
                    ' read from the header's et_proforma, not from the row found, and it stays "N"
                    ' when the lookup fails.
                    If ocldBase.ValCodiceDb(dttET.Rows(0).Item("et_tipobf").ToString(), strDittaCorrente, "TABTPBF", "N", "", dttTemp, "", "", "") Then

                        strTipoBFProformaNew = NTSCStr(dttET.Rows(0).Item("et_proforma"))
                        bTipoBFProforma = (strTipoBFProformaNew = "S")

                    End If
                    dttTemp.Clear()
                    dttTemp.Dispose()

                    ' The message needs both a changed flag and a changed type code. A different
                    ' flag with the same type raises nothing.
                    If strTipoBFProforma <> strTipoBFProformaNew AndAlso nTipoBf <> NTSCInt(dttET.Rows(0).Item("et_tipobf")) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132648711243455432, "Il campo 'Proforma' è stato aggiornato.")))
                    End If

                    dttET.Rows(0).Item("et_scorpo") = NTSCStr(.Item("td_scorpo"))
                    dttET.Rows(0).Item("et_valuta") = NTSCInt(.Item("td_valuta"))
                    ' Returning False here leaves the account, type, scorporo and currency already
                    ' written into the header.
                    If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 AndAlso NTSCDec(dttET.Rows(0).Item("et_cambio")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131550390927731760, "Per importare documenti in valuta, prima occorre aver salvato il cambio in vigore alla data del documento nella tabella dei cambi. Operazione interrotta.")))
                        Return False
                    End If

                    ' The second warehouse is filled from the first order only when tb_causec in
                    ' the first row of dttTabucamTesta is non-zero and the header has none. An
                    ' existing value is never overwritten.
                    If NTSCInt(Me.dttTabucamTesta.Rows(0).Item("tb_causec")) <> 0 AndAlso NTSCInt(dttET.Rows(0).Item("et_magaz2")) = 0 Then dttET.Rows(0).Item("et_magaz2") = NTSCInt(dttOrd.Rows(0).Item("td_magaz2"))

                    If Not OkTestata() Then Return False

                End With

            End If

            ' Also reached for line imports, or when the header already had an account, with
            ' nothing copied.
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        Finally
            dttTemp.Clear()
            dttTemp.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' The columns are cleared first, so calling this again rebuilds the schema instead of adding
    ''' duplicates. The numbered columns come out as tt_quadaeva01 to tt_quadaeva24 through the "00"
    ''' format. The seven tt_ds columns exist only when bDaDropShipping is set.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_CopiaDatiInDatatableStandardizzato_AggiungiColonne(ByVal bDaDropShipping As Boolean, ByRef dttSelord As DataTable)

        Try

            dttSelord.Columns.Clear()

            With dttSelord.Columns

                .Add("tt_tipork", GetType(String))
                .Add("tt_anno", GetType(Integer))
                .Add("tt_serie", GetType(String))
                .Add("tt_numero", GetType(Integer))
                .Add("tt_riga", GetType(Integer))
                .Add("tt_quadaeva", GetType(Decimal))
                .Add("tt_flevasdaeva", GetType(String))
                For i As Integer = 1 To 24
                    .Add("tt_quadaeva" & i.ToString("00"), GetType(Decimal))
                Next
                .Add("tt_codart", GetType(String))
                .Add("tt_fase", GetType(Integer))
                .Add("tt_conto", GetType(Integer))
                .Add("tt_tipobf", GetType(Integer))
                .Add("tt_commeca", GetType(Integer))
                .Add("tt_lotto", GetType(Integer))
                .Add("tt_ubicaz", GetType(String))
                .Add("tt_matric", GetType(String))

                If bDaDropShipping Then
                    .Add("tt_dsanno", GetType(Integer))
                    .Add("tt_dsprogr", GetType(Integer))
                    .Add("tt_dscodpaga", GetType(Integer))
                    .Add("tt_dscodvett", GetType(Integer))
                    .Add("tt_dstraspacuradi", GetType(String))
                    .Add("tt_dsnotecons", GetType(String))
                    .Add("tt_dsnotefatt", GetType(String))
                End If

                .Add("tt_flkit", GetType(String))

                dttSelord.Columns.Add("tt_tipoprzstp", GetType(Integer))
                dttSelord.Columns.Add("tt_przstp", GetType(String))

            End With

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Adds one tt_ row for each source row. Drop-shipping values are written only if
    ''' AggiungiColonne ran with the same bDaDropShipping, because those target columns exist only
    ''' then.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_CopiaDatiInDatatableStandardizzato_AggiungiRighe(ByVal strTipo As String, ByVal bDaDropShipping As Boolean, ByVal dttOrd As DataTable, ByRef dttSelord As DataTable)

        Dim nConta As Integer = 0

        Try

            For Each dR1 As DataRow In dttOrd.Rows
                ' The new row is added empty and then filled through the last index, which is the
                ' row just added.
                dttSelord.Rows.Add(dttSelord.NewRow)
                With dttSelord.Rows(dttSelord.Rows.Count - 1)
                    If strTipo = "T" Then
                        .Item("tt_tipork") = dR1.Item("td_tipork")
                        .Item("tt_anno") = dR1.Item("td_anno")
                        .Item("tt_serie") = dR1.Item("td_serie")
                        .Item("tt_numero") = dR1.Item("td_numord")
                        .Item("tt_riga") = 0
                        .Item("tt_quadaeva") = 0
                        .Item("tt_flevasdaeva") = "C"
                        .Item("tt_codart") = ""
                        .Item("tt_fase") = 0
                        .Item("tt_conto") = dR1.Item("td_conto")

                        .Item("tt_tipobf") = dR1.Item("td_tipobf")

                        .Item("tt_tipoprzstp") = dR1.Item("td_tipoprzstp")
                        .Item("tt_przstp") = dR1.Item("td_przstp")

                        For nConta = 1 To 24
                            dttSelord.Rows(dttSelord.Rows.Count - 1).Item("tt_quadaeva" & nConta.ToString("00")) = 0
                        Next

                    Else

                        .Item("tt_tipork") = dR1.Item("mo_tipork")
                        .Item("tt_anno") = dR1.Item("mo_anno")
                        .Item("tt_serie") = dR1.Item("mo_serie")
                        .Item("tt_numero") = dR1.Item("mo_numord")
                        .Item("tt_riga") = dR1.Item("mo_riga")
                        .Item("tt_quadaeva") = dR1.Item("xx_quadaeva")
                        .Item("tt_flevasdaeva") = dR1.Item("xx_flevasdaeva")
                        .Item("tt_codart") = dR1.Item("mo_codart")
                        .Item("tt_fase") = dR1.Item("mo_fase")
                        .Item("tt_conto") = dR1.Item("xx_conto")

                        .Item("tt_tipobf") = dR1.Item("xx_tipobf")

                        .Item("tt_commeca") = dR1.Item("mo_commeca")
                        .Item("tt_lotto") = dR1.Item("mo_lotto")
                        .Item("tt_ubicaz") = dR1.Item("mo_ubicaz")

                        ' Only xx_quadaeva01 is checked, yet all 24 source columns are read once
                        ' it is present. Without it, every numbered quantity is set to 0.
                        If dttOrd.Columns.Contains("xx_quadaeva01") Then
                            For nConta = 1 To 24
                                dttSelord.Rows(dttSelord.Rows.Count - 1).Item("tt_quadaeva" & nConta.ToString("00")) = dR1.Item("xx_quadaeva" & nConta.ToString("00"))
                            Next
                        Else
                            For nConta = 1 To 24
                                dttSelord.Rows(dttSelord.Rows.Count - 1).Item("tt_quadaeva" & nConta.ToString("00")) = 0
                            Next
                        End If

                        If bDaDropShipping AndAlso dttOrd.Columns.Contains("xx_dsanno") Then
                            .Item("tt_dsanno") = dR1.Item("xx_dsanno")
                            .Item("tt_dsprogr") = dR1.Item("xx_dsprogr")
                            .Item("tt_dscodpaga") = dR1.Item("xx_dscodpaga")
                            .Item("tt_dscodvett") = dR1.Item("xx_dscodvett")
                            .Item("tt_dstraspacuradi") = dR1.Item("xx_dstraspacuradi")
                            .Item("tt_dsnotecons") = dR1.Item("xx_dsnotecons")
                            .Item("tt_dsnotefatt") = dR1.Item("xx_dsnotefatt")
                        End If

                        'matricola
                        If strTipo = "B" AndAlso Not dR1.Item("xx_matric").Equals(DBNull.Value) _
                            AndAlso NTSCStr(dR1.Item("xx_matric")).Trim <> "" Then
                            .Item("tt_matric") = dR1.Item("xx_matric")
                        End If

                        If dttOrd.Columns.Contains("mo_flkit") AndAlso dttSelord.Columns.Contains("tt_flkit") Then
                            .Item("tt_flkit") = dR1.Item("mo_flkit")
                        End If

                    End If
                End With
            Next

            ' Every added row is marked Unchanged, so later change tracking on this table starts
            ' from the imported state.
            dttSelord.AcceptChanges()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Returns True at once when nControllaConcorrenzaOggetti is 0. Otherwise rows are grouped by
    ''' order key, so an order with many selected lines is checked only once. dttGr is returned to
    ''' the caller with one row per order.
    ''' </summary>
    Public Overridable Function ImportaOrdini_ControllaOrdiniInModifica(ByVal dttSelord As DataTable, ByRef strMsg As String, ByRef dttGr As DataTable) As Boolean

        Dim dttGroup As New CLEGROUPBY

        Try
            If nControllaConcorrenzaOggetti = 0 Then Return True

            If Not dttGroup.NTSGroupBy(dttSelord, dttGr, "tt_tipork, tt_anno, tt_serie, tt_numero", "", "tt_tipork, tt_anno, tt_serie, tt_numero") Then Return False

            For Each dR1 As DataRow In dttGr.Rows
                With dR1
                    DocumentLockCheck(NTSCStr(.Item("tt_tipork")), NTSCInt(dR1.Item("tt_anno")), NTSCStr(.Item("tt_serie")), NTSCInt(.Item("tt_numero")), 0, strMsg)
                End With
                If strMsg.Trim <> "" Then
                    ' -1 only warns and moves on to the next order, while 1 blocks saving and
                    ' stops the import at the first locked order. Any other non-zero setting
                    ' ignores the message and returns True.
                    If nControllaConcorrenzaOggetti = -1 Then
                        ThrowRemoteEvent(New NTSEventArgs("", strMsg & vbCrLf & oApp.Tr(Me, 129179691597675781, "Potrebbe non essere possibile salvare il documento in apertura se il primo operatore apporterà delle modifiche." & vbCrLf & "Diversamente se modifichiamo il documento sarà il primo operatore a perdere il lavoro svolto.")))
                    End If
                    If nControllaConcorrenzaOggetti = 1 Then
                        bDocumentLockNoSave = True
                        ThrowRemoteEvent(New NTSEventArgs("", strMsg & vbCrLf & oApp.Tr(Me, 129179691578652344, "Importazione ordini annullata.")))
                        Return False
                    End If
                End If
            Next

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False

        Finally
            dttGroup = Nothing
        End Try

    End Function

End Class
