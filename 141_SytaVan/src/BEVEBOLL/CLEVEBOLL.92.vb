' Works on the document in dttET (header, row 0) and dttEC (detail rows): it checks MES locks,
' looks up warehouse-transfer status, runs Intrastat checks before saving, lists documents page by
' page, closes production commitments after a production load is saved, and logs messages from the
' order entity. Database reads and writes go through oCldBoll, always passing strDittaCorrente.
' Questions to the user are raised with ThrowRemoteEvent, and a "NO" reply stops the save. Several
' overridable methods first call CheckInvokeCustomFunction, so a custom class can return the
' result in their place. Exceptions are passed to GestErr, so the caller then gets the type's
' default value.
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

#Region "Metodi Pubblici"

    ''' <summary>
    ''' Counts the detail rows that carry a MES status meaning the document is in use, and reports
    ''' True when at least one is found. On an exception, GestErr runs and the function returns the
    ''' default False.
    ''' </summary>
    Public Overridable Function CheckIsDocumentLockedFromMes() As Boolean
        Try
            Dim lIpPresi As Integer

            ' Which statuses count depends on the document type. For any type not listed below,
            ' lIpPresi stays 0 and the answer is False.
            Select Case NTSCStr(dttET.Rows(0).Item("et_tipork"))
                Case NTSTipoRk.Tipi.Nota_Prel__W
                    ' For a prelievo note, any row whose status is neither Scheduled_BC_SC nor
                    ' blank counts. So a row already beyond scheduling locks the document.
                    lIpPresi = dttEC.Select(String.Format("ec_statusmes <> {0} AND ec_statusmes <> {1}", CStrSQL(StatusMES.Scheduled_BC_SC), CStrSQL(String.Empty))).Length
                ' For types Z and T, only rows already marked Imported_BC_IM count.
                Case NTSTipoRk.Tipi.Bolla_Mov_Int__Z, NTSTipoRk.Tipi.Car_Prod__T
                    lIpPresi = dttEC.Select(String.Format("ec_statusmes = {0}", CStrSQL(StatusMES.Imported_BC_IM))).Length
                ' Type U uses the same Imported_BC_IM filter, in its own branch.
                Case NTSTipoRk.Tipi.Scar_Prod__U
                    lIpPresi = dttEC.Select(String.Format("ec_statusmes = {0}", CStrSQL(StatusMES.Imported_BC_IM))).Length
            End Select

            Return lIpPresi > 0
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Passes Nothing as the row, so the overload below reads the status from the document header.
    ''' </summary>
    <Obsolete("Il parametro 'Status Mga' è stato spostato nella testata ordine col Book 21. Utilizzare l'overload che prevede il parametro 'dtrRigaCorrente'.")>
    Public Overridable Function StatusTrasferimentoMga() As String
        Try
            Return StatusTrasferimentoMga(Nothing)
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Gets the transfer status of a document. The stored stato field is returned when it is not
    ''' blank; otherwise oCldBoll looks it up by company, type, year, series and number. With no row
    ''' the et_ header fields are used; with a row, its tm_ fields.
    ''' </summary>
    Public Overridable Function StatusTrasferimentoMga(ByVal dtrRiga As DataRow) As String
        Try
            Dim objRetValue As Object
            Dim objParams As New ArrayList
            '
            objParams.AddRange(New Object() {dtrRiga})
            ' When a custom class handles this method, its value is returned and the standard
            ' lookup is skipped.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), objParams, objRetValue) Then
                Return objRetValue
            End If
            '
            If dtrRiga Is Nothing Then
                ' A value made only of spaces counts as blank and triggers the database lookup. A
                ' non-blank value is returned untrimmed.
                If NTSCStr(dttET.Rows(0).Item("et_mgastato")).Trim <> "" Then
                    Return NTSCStr(dttET.Rows(0).Item("et_mgastato"))
                Else
                    Return oCldBoll.StatusTrasferimentoMga(strDittaCorrente, NTSCStr(dttET.Rows(0).Item("et_tipork")), NTSCInt(dttET.Rows(0).Item("et_anno")), NTSCStr(dttET.Rows(0).Item("et_serie")), NTSCInt(dttET.Rows(0).Item("et_numdoc")))
                End If
            Else
                If NTSCStr(dtrRiga("tm_mgastato")).Trim <> "" Then
                    Return NTSCStr(dtrRiga("tm_mgastato"))
                Else
                    Return oCldBoll.StatusTrasferimentoMga(strDittaCorrente, NTSCStr(dtrRiga("tm_tipork")), NTSCInt(dtrRiga("tm_anno")), NTSCStr(dtrRiga("tm_serie")), NTSCInt(dtrRiga("tm_numdoc")))
                End If
            End If
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
        ' Reached only after an exception was caught, so callers get "" instead of Nothing.
        Return ""
    End Function

    ''' <summary>
    ''' Sends the whole list to oCldBoll in one call and returns its table. After an exception it
    ''' returns Nothing.
    ''' </summary>
    Public Overridable Function StatusTrasferimentoMgaMultiRiga(oListaDoc As List(Of NTSDoc)) As DataTable
        Try
            Return oCldBoll.StatusTrasferimentoMgaMultiRiga(strDittaCorrente, oListaDoc)
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Runs before saving. It returns False when the user answers NO to any of up to three
    ''' warnings, or when an exception occurs, and True otherwise. dtbTemp is reused for successive
    ''' lookups (DESTDIV, then TABANAZ, then TABSTAT) and is always cleared in Finally.
    ''' </summary>
    Public Overridable Function TestPresalva_Intrastat() As Boolean
        Dim bAzioneOkAll As Boolean = False
        Dim strStatoAz As String = ""
        Dim dtbTemp As New DataTable
        Dim evArgs As NTSEventArgs = Nothing

        Try
            Dim dtbTempIt As New DataTable

            'Carica dettagli intra per verificare Tipo Operazione <-> Tipo soggetto K72314.1
            If (ModuliDittaDitt(strDittaCorrente) And 262144) <> 0 Then
                If NTSCInt(dttET.Rows(0).Item("et_codntra")) <> 0 Then
                    If oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0).Item("et_conto")), strDittaCorrente, "ANAGRA", "N", "", dtbTempIt) Then
                        If dtbTempIt.Rows.Count > 0 Then
                            ' Warns when the document's direction does not match the party.
                            ' Example: a customer (an_tipo "C") on type "M" with et_intra other
                            ' than "C", or a supplier ("F") on type "B" with et_intra other than
                            ' "A".
                            If (NTSCStr(dtbTempIt.Rows(0).Item("an_tipo")) = "C" AndAlso
                                NTSCStr(dttET.Rows(0).Item("et_tipork")) = "M" AndAlso
                                NTSCStr(dttET.Rows(0).Item("et_intra")) <> "C") OrElse
                               (NTSCStr(dtbTempIt.Rows(0).Item("an_tipo")) = "F" AndAlso
                                NTSCStr(dttET.Rows(0).Item("et_tipork")) = "B" AndAlso
                                NTSCStr(dttET.Rows(0).Item("et_intra")) <> "A") Then
                                evArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 133329404034973076, "ATTENZIONE!" & vbCrLf & "E' necessario verificare ed eventualmente modificare i dati Intrastat, in quanto potrebbero non essere congruenti con: " & vbCrLf & "il tipo di documento, tipo di rettifica e soggetto a cui è intestato." & vbCrLf & "Confermare ugualmente?"))
                                ThrowRemoteEvent(evArgs)
                                ' Any reply other than "NO" lets the checks continue.
                                If evArgs.RetValue = "NO" Then Return False
                            End If
                        End If
                    End If
                End If
            End If
            ' se vendite intrastat e non è prevista l'attribuzione del Tipo Operazione in automatico esci subito
            If Not (((ModuliDittaDitt(strDittaCorrente) And 262144) <> 0) AndAlso
                (NTSCStr(dttET.Rows(0).Item("et_intra")) <> "N") AndAlso
                ("ABN".Contains(NTSCStr(dttET.Rows(0).Item("et_tipork"))))) OrElse
                ("IER".Contains(NTSCStr(dttEt_conto.Rows(0).Item("an_tpsogiva"))) = False) Then
                ' Leaves with True unless all of these hold: the module bit is set, et_intra is
                ' not "N", the type is A, B or N, and the account's an_tpsogiva is I, E or R.
                Return True
            End If
            ' Only "I" subjects need the destination check. "E" and "R" go straight to the 'No
            ' Intrastat' warning through the Else branch.
            If (NTSCStr(dttEt_conto.Rows(0).Item("an_tpsogiva")) = "I") Then
                '
                If NTSCInt(dttET.Rows(0).Item("et_coddest")) <> 0 Then
                    ' Vedo se codice stato è un paese comunitario per avere messaggio K54002.1
                    If oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0).Item("et_coddest")), strDittaCorrente, "DESTDIV", "N", "", dtbTemp, NTSCStr(dttET.Rows(0).Item("et_conto"))) AndAlso dtbTemp.Rows.Count > 0 Then
                        ' A destination with a null or blank dd_stato gets a NO/YES warning. In
                        ' that case bAzioneOkAll stays False, so the final warning is skipped.
                        If (dtbTemp.Rows(0).Item("dd_stato").Equals(DBNull.Value)) OrElse (NTSCStr(dtbTemp.Rows(0).Item("dd_stato"))).Trim = "" Then
                            evArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 133202324795576460, "Attenzione!" & vbCrLf & "Il Cliente indicato è un 'Intra CEE'" & vbCrLf & "ma la Destinazione Diversa non possiede un Codice Stato valido." & vbCrLf & "Confermare ugualmente?"))
                            ThrowRemoteEvent(evArgs)
                            If evArgs.RetValue = "NO" Then Return False
                        Else
                            ' Saves the destination's state before dtbTemp is refilled with the
                            ' company's TABANAZ row.
                            strStatoAz = NTSCStr(dtbTemp.Rows(0).Item("dd_stato"))
                            ' Legge codice stato da tabella TABANAZ
                            If oCldBoll.ValCodiceDb(strDittaCorrente, strDittaCorrente,
                                                "TABANAZ", "S", "", dtbTemp) Then
                                If dtbTemp.Rows.Count > 0 Then
                                    ' A destination in the company's own state (tb_azstato equal
                                    ' to dd_stato) counts as a domestic, non-Intrastat move.
                                    If (Not dtbTemp.Rows(0).Item("tb_azstato").Equals(DBNull.Value)) AndAlso NTSCStr(dtbTemp.Rows(0).Item("tb_azstato")) = strStatoAz Then
                                        bAzioneOkAll = True
                                    End If
                                End If
                            End If
                            ' Empties the TABANAZ result so the same table can receive the TABSTAT
                            ' row for the destination state.
                            dtbTemp.Clear()
                            dtbTemp.Dispose()
                            ' Se codice stato dittta <> stato est. deposito controllo se dest.div. sita in stato U.E = "N"
                            If Not bAzioneOkAll Then
                                ' Reached only when the states differ. If the destination state is
                                ' marked outside the EU (tb_ue "N"), the move is also treated as
                                ' not Intrastat.
                                If oCldBoll.ValCodiceDb(strStatoAz, strDittaCorrente, "TABSTAT", "S", "", dtbTemp) Then
                                    If dtbTemp.Rows.Count > 0 Then
                                        If NTSCStr(dtbTemp.Rows(0).Item("tb_ue")) = "N" Then
                                            bAzioneOkAll = True
                                        End If
                                    End If
                                End If
                            End If
                            ' fine lettura destinazione diversa
                        End If
                    End If
                End If
            Else
                ' Covers an_tpsogiva "E" and "R", the only other values that get past the early
                ' exit.
                bAzioneOkAll = True
            End If
            '
            If bAzioneOkAll Then
                ' Shown whenever the move was found to be not Intrastat. A "NO" reply stops the
                ' save.
                evArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 133202346670202098, "Attenzione!" & vbCrLf & "Trattandosi di un'operazione 'No Intrastat'" & vbCrLf & "il 'Tipo movimento' deve essere impostato a:" & vbCrLf & " . 'No Intratstat'." & vbCrLf & "Confermare ugualmente?"))
                ThrowRemoteEvent(evArgs)
                If evArgs.RetValue = "NO" Then Return False
            End If
            Return True
        Catch ex As Exception
            Call GestErr(ex, Me)
            Return False
        Finally
            ' Runs on every exit, including the early Return statements, so the lookup table is
            ' always released.
            dtbTemp.Clear()
            dtbTemp.Dispose()
            evArgs = Nothing
        End Try
    End Function

#Region "Metodi 'Multirighe'"

    <Obsolete("Il metodo è stato modificato col Book 21. Utilizzare l'overload che prevede il parametro 'nNumPag'.")>
    Public Overridable Function GetElencoDocumenti(ByVal strWhere As String) As DataSet
        Try
            ' Asks for page 0 of the overload below.
            Return GetElencoDocumenti(strWhere, 0)
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Returns the document list that matches strWhere, for page nNumPag, from oCldBoll. A custom
    ''' class may replace the result. After an exception it returns Nothing.
    ''' </summary>
    Public Overridable Function GetElencoDocumenti(ByVal strWhere As String, ByVal nNumPag As Integer) As DataSet
        Try
            Dim objRetValue As Object
            Dim objParams As New ArrayList
            '---------------------------------------------------------------------------------------------
            objParams.AddRange(New Object() {strWhere, nNumPag})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), objParams, objRetValue) Then
                Return objRetValue
            End If
            '---------------------------------------------------------------------------------------------
            Return oCldBoll.GetElencoDocumenti(strDittaCorrente, strWhere, nNumPag)

        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Function

#End Region

#Region "Variabili per dettaglio carichi da MatPri"

    ' flag per indicare provenienza da carico automatico

#End Region

    ''' <summary>
    ''' After a production load (type "T") is saved with rows linked to orders, it force-closes the
    ''' commitments still open on closed orders, and the prelievo notes attached to them. Failures
    ''' are logged and reported but do not block: the function still returns True. It returns False
    ''' only when LogStart fails or an exception occurs.
    ''' </summary>
    Public Overridable Function CheckIpApertiSuOpChiusi(ByVal strState As String) As Boolean
        Dim dttOnlyIp As New DataTable
        Dim bIsAutoRightSaldo As Boolean = False
        Dim dttAmbDti As New DataTable

        Try

            ' When the setting is 1 or more, nothing is done here.
            If lForzaChiusuraIpPostChiusuraOpPadri >= 1 Then Return True

            ' Skipped when strState is "D", when the type is not "T", or when no detail row has a
            ' non-zero ec_oranno.
            If strState <> "D" AndAlso
                NTSCStr(dttET.Rows(0).Item("et_tipork")) = "T" AndAlso
                dttEC.Select("ec_oranno <> 0").Length > 0 Then

                If Not LogStart("BNVEBOLL", "Chiusura forzata IP aperti") Then Return False

                ' oCldBoll fills dttOnlyIp with the open commitments. When it returns False, there
                ' is nothing to close.
                If Not oCldBoll.GetIpApertiSuOpChiusiCollegati(strDittaCorrente,
                                                            NTSCStr(dttET.Rows(0).Item("et_tipork")),
                                                            NTSCInt(dttET.Rows(0).Item("et_anno")),
                                                            NTSCStr(dttET.Rows(0).Item("et_serie")),
                                                            NTSCInt(dttET.Rows(0).Item("et_numdoc")),
                                                            dttOnlyIp) Then

                    Return True

                End If

                ' A setting of 0 asks the user, unless the document is being created from Avex.
                ' Negative values, or creation from Avex, close without asking.
                If lForzaChiusuraIpPostChiusuraOpPadri = 0 AndAlso Not bInCreazioneDaAvex Then

                    Dim evArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 1422542860094363938,
                                                                       "Il carico di produzione che si sta cercando di salvare ha chiuso a saldo, o ha contribuito alla chiusura a saldo, di una o più righe di ordine di produzione.
Una o più righe di impegni di produzione collegate a queste righe di ordine di produzione non risultano però evase a saldo, 
probabilmente a causa di cancellazioni degli scarichi di produzione associati al carico appena salvato.

Procedere alla chiusura a saldo forzata di questi impegni di produzione e delle eventuali note di prelievo associate ad essi?


N.B. la chiusura a saldo forzata comporterà che, in caso di cancellazione di questo carico di produzione e conseguente riapertura degli ordini di produzione collegati,
le righe di impegno di produzione di cui si sta forzando la chiusura non verranno automaticamente riaperte,
e per renderle nuovamente disponibili occerrerà quindi procedere manualmente alla rimozione del flag di 'evaso a saldo' direttamente dai programmi 'Gestione Ordini'
e 'Gestione documenti' per le eventuali note di prelievo."))

                    Me.ThrowRemoteEvent(evArgs)

                    ' Only an explicit "YES" allows the closing. Any other reply leaves the
                    ' commitments open.
                    If evArgs.RetValue = "YES" Then
                        bIsAutoRightSaldo = True


                    End If

                Else

                    bIsAutoRightSaldo = True

                End If

                If bIsAutoRightSaldo Then

                    Dim eNpAperteSuIpDaChiudere As NTSEventArgs


                    ' Notes are closed first, and dttAmbDti is filled with their rows. If any note
                    ' fails, the commitments are not closed at all.
                    If Not ChiudiNpAperteSuIpDaChiudere(dttOnlyIp, dttAmbDti) Then


                        eNpAperteSuIpDaChiudere = New NTSEventArgs("",
                                                         oApp.Tr(Me, 144454200009436090,
                                                                                         "ATTENZIONE!" + vbCrLf +
                                                                                         "Non è stato possibile chiudere tutte le note di prelievo e gli Impegni di Produzione " + vbCrLf +
                                                                                         "associate agli Ordini di Produzione che sono stati chiusi a saldo" + vbCrLf +
                                                                                         "col salvataggio del Carico di Produzione." + vbCrLf +
                                                                                         "Consultare il log per il dettaglio."))

                        Me.ThrowRemoteEvent(eNpAperteSuIpDaChiudere)


                        ' Rows left with elaborato = 'N' are the ones that could not be closed.
                        ' Each is written to the log opened by LogStart.
                        Dim drrNpElabNonOK() As DataRow = dttAmbDti.Select("elaborato = 'N'")

                        For Each drrElabNo In drrNpElabNonOK

                            LogWrite(String.Format("Impossibile forzare la chiusura della nota di prelievo anno {0}, serie {1}, numero: {2}, riga: {3}",
                                                                   NTSCInt(drrElabNo.Item("mm_anno")), CStrSQL(drrElabNo.Item("mm_serie")), NTSCInt(drrElabNo.Item("mm_numdoc")), NTSCInt(drrElabNo.Item("mm_riga"))),
                                                                       False)

                        Next

                        Dim drrIpElabNonOK() As DataRow = dttOnlyIp.Select("elaborato = 'N'")

                        For Each drrElabNo In drrIpElabNonOK

                            LogWrite(String.Format("Impossibile forzare la chiusura dell'Impegno di produzione anno {0}, serie {1}, numero: {2}, riga: {3}",
                                                                   NTSCInt(drrElabNo.Item("mo_anno")), CStrSQL(drrElabNo.Item("mo_serie")), NTSCInt(drrElabNo.Item("mo_numord")), NTSCInt(drrElabNo.Item("mo_riga"))),
                                                                       False)

                        Next

                        ' Returns True even though nothing more was closed, so the save is not
                        ' blocked.
                        Return True

                    Else

                        ' Reached only once every note is closed. Commitment rows still marked
                        ' elaborato = 'N' are logged.
                        If Not ChiudiIpApertiSuOpChiusiCollegati(dttOnlyIp) Then

                            eNpAperteSuIpDaChiudere = New NTSEventArgs("",
                                                         oApp.Tr(Me, 144454202209436093,
                                                                                         "ATTENZIONE!" + vbCrLf +
                                                                                         "Non è stato possibile chiudere tutti gli Impegni di Produzione associati agli Ordini di Produzione" + vbCrLf +
                                                                                         "che sono stati chiusi a saldo col salvataggio del Carico di Produzione." + vbCrLf +
                                                                                         "Consultare il log per il dettaglio."))

                            Me.ThrowRemoteEvent(eNpAperteSuIpDaChiudere)

                            Dim drrIpElabNonOK() As DataRow = dttOnlyIp.Select("elaborato = 'N'")
                            For Each drrElabNo In drrIpElabNonOK
                                LogWrite(String.Format("Impossibile forzare la chiusura dell'Impegno di produzione anno {0}, serie {1}, numero: {2}, riga: {3}",
                                                                   NTSCInt(drrElabNo.Item("mo_anno")), CStrSQL(drrElabNo.Item("mo_serie")), NTSCInt(drrElabNo.Item("mo_numord")), NTSCInt(drrElabNo.Item("mo_riga"))),
                                                                       False)

                            Next

                        End If

                    End If

                End If

            End If

            ' Every path without an exception that passes the LogStart check ends here with True.
            Return True

        Catch ex As Exception
            Call GestErr(ex, Me)
        Finally
            LogStop()
        End Try

    End Function

    ''' <summary>
    ''' Metodo per la gestione delle sub-richieste di anagrafiche inviate agli entity esterni. Il "prefisso" è la stringa che
    ''' identifica l'ente (es: "ORGSOR" per l'entity BnVeOrgSor)
    ''' </summary>
    Public Overridable Sub GestisciEventiEntity_ORGSOR(ByVal sender As Object, ByRef e As NTSEventArgs)
        ' Handles messages sent by the external order entity: it writes them to the log instead of
        ' showing them. Messages that are blank or only whitespace, and MSG_INFO_POPUP events, are
        ' ignored.
        Try
            If e.Message.Trim = "" Then Exit Sub
            If e.TipoEvento = "MSG_INFO_POPUP" Then Exit Sub
            '
            Try
                If e.TipoEvento = "MSG_INFO" Then
                    LogWrite(oApp.Tr(Me, 132556604506435689, "Messaggio da 'Gestione ordini': ") & e.Message)
                ElseIf e.TipoEvento = "MSG_YESNO" OrElse e.TipoEvento = "MSG_YESNOCANC" Then
                    LogWrite(oApp.Tr(Me, 132550118896890606, "Messaggio da 'Gestione ordini': ") & e.Message)
                    LogWrite(oApp.Tr(Me, 132550668779772295, "Risposta automatica del programma: Sì") & e.Message)
                ElseIf e.TipoEvento = "MSG_NOYES" OrElse e.TipoEvento = "MSG_NOYESCANC" Then
                    LogWrite(oApp.Tr(Me, 132550108866998069, "Messaggio da 'Gestione ordini': ") & e.Message)
                    LogWrite(oApp.Tr(Me, 132566708858975749, "Risposta automatica del programma: No") & e.Message)
                ElseIf e.TipoEvento = "MSG_CANCYESNO" Then
                    LogWrite(oApp.Tr(Me, 136550167931073604, "Messaggio da 'Gestione ordini': ") & e.Message)
                    LogWrite(oApp.Tr(Me, 132557108003919372, "Risposta automatica del programma: Annulla") & e.Message)
                Else
                    ' Unrecognised event types are logged with the second LogWrite argument set to
                    ' True, unlike the branches above.
                    LogWrite(oApp.Tr(Me, 132300176391217277, "Messaggio da 'Gestione ordini': ") & e.Message, True)
                End If
            Catch ex As Exception
                Call GestErr(ex, Me)
            End Try
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub


#End Region

End Class
