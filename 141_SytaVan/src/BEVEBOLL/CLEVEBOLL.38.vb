Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

#Region "Gestione Dich.Di Intento"

    ''' <summary>
    ''' Testa se la RegSoc que è agganciata a più dich.intento
    ''' </summary>
    ''' <param name="nConto"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function TestPreSalvaTestmag_CheckDichint_DichAgganciabili(nConto As Int32, ByRef bSalta As Boolean) As Boolean

        Dim dtbOut As New DataTable

        Try

            'prendo e verifico se posso agganciare la dichiarazione di intenti su questo castelletto
            'et_tipork è in comune fra le proprietà dei Dati RegSoc (Orgsor) e Docgen, quindi sulla orgsor funziona
            If strTipoAggancioDic = "1" Then
                'lascio se presente num/anno documento
                If CLN__STD.NTSCInt(dttETC.Rows(0)("tm_dianno")) = 0 And CLN__STD.NTSCInt(dttETC.Rows(0)("tm_dinumero")) = 0 Then
                    ' bSalta is ByRef and is reset only when no declaration number or year is
                    ' linked yet. In every other path it keeps the value the caller passed in.
                    bSalta = False
                    ' For types B, M and T the declaration check is skipped when et_tipobf is 0,
                    ' is not found in TABTPBF, or has tb_flresocl "N". For other types it is never
                    ' skipped here.
                    If dttET.Rows(0)("et_tipork").ToString = "B" Or dttET.Rows(0)("et_tipork").ToString = "M" Or dttET.Rows(0)("et_tipork").ToString = "T" Then
                        If CLN__STD.NTSCInt(dttET.Rows(0)("et_tipobf")) = 0 Then
                            bSalta = True
                        Else
                            Call oCldBoll.ValCodiceDb(CLN__STD.NTSCInt(dttET.Rows(0)("et_tipobf")).ToString, strDittaCorrente, "TABTPBF", "N", "", dtbOut)
                            If dtbOut.Rows.Count = 0 Then
                                bSalta = True
                            Else
                                If CLN__STD.NTSCStr(dtbOut.Rows(0)("tb_flresocl")) = "N" Then
                                    bSalta = True
                                End If
                            End If
                        End If
                    End If

                    If Not bSalta Then
                        'metto la condizione anche del tipo Art8c
                        If IsSoggettoconDichiarazioni(nConto) = True AndAlso (GetTipIva(CLN__STD.NTSCInt(dttET.Rows(0)("et_codese"))) = "3" Or (strTestArt8c = "1" And GetTipIva(CLN__STD.NTSCInt(dttET.Rows(0)("et_codese"))) = "2")) Then
                            'esegui
                            'leggo la dichiarazione con la data di registrazione del documento compresa nel periodo di validità, se trovo uno dichiarazione valida, leggo l'importo
                            If GetDichint(dsDich, nConto, CLN__STD.NTSCStr(dttET.Rows(0)("et_datdoc"))) Then
                                ' The declaration is linked automatically only when
                                ' bSelDichAutomaticamente is set and exactly one valid declaration
                                ' was read. Any other count, or the flag being off, raises
                                ' "SelDichint" so the caller can choose.
                                If bSelDichAutomaticamente And dsDich.Tables("DICHINT").Rows.Count = 1 Then
                                    'associo in automatico all primo castelleto (unica opzioe boolean interattivo)
                                    'metodo associazione
                                    dttETC.Rows(0)("tm_dinumero") = dsDich.Tables("DICHINT").Rows(0)("di_numero").ToString
                                    dttETC.Rows(0)("tm_dianno") = dsDich.Tables("DICHINT").Rows(0)("di_anno").ToString

                                    'di prassi non mettere la dich int multipla.
                                    'se parametro attivo e ho conntestualmente numero documento, anno e importo documento e di2: associo la seconda dich.
                                    If strAnaditacDi2Dich = "S" Then
                                        '1 calcola se c'è un importo da addebiatare sul documento in mag

                                        Dim dttAn As New DataTable

                                        Call oCldBoll.ValCodiceDb(CLN__STD.NTSCStr(nConto), strDittaCorrente, "ANAGRA", "N", "", dttAn)
                                        ' The exempt amount takes the document-type sign from
                                        ' CalcolaImportiDichint_GetSegno, multiplied by +1 when
                                        ' the account's an_tipo is "C" and by -1 otherwise. For
                                        ' example, an exempt 1,000 with sign 1 gives 1,000 on a
                                        ' "C" account and -1,000 on any other type.
                                        Dim iImpDoc As Decimal = Dichint_CalcolaImportoEsenteDoc_New(nConto) * CalcolaImportiDichint_GetSegno(dttET.Rows(0)("et_tipork").ToString) * If(dttAn.Rows(0)("an_tipo").ToString = "C", 1, -1)


                                        ' The comparison uses the signed amount, while the else
                                        ' branch stores its absolute value. With a residual of 300
                                        ' and a document amount of 1,000, tm_diimporto becomes
                                        ' 300. With a residual of 1,500, it becomes 1,000.
                                        If CLN__STD.NTSCDec(dsDich.Tables("DICHINT").Rows(0)("xx_residuo")) - iImpDoc < 0 Then
                                            'se non sufficiente carica solo il residuo
                                            dttETC.Rows(0)("tm_diimporto") = CLN__STD.NTSCDec(dsDich.Tables("DICHINT").Rows(0)("xx_residuo"))
                                        Else
                                            dttETC.Rows(0)("tm_diimporto") = Math.Abs(iImpDoc)
                                        End If

                                        'svuota il numero docmuento, anno e importo di2
                                        dttETC.Rows(0)("tm_di2numero") = 0
                                        dttETC.Rows(0)("tm_di2anno") = 0
                                        dttETC.Rows(0)("tm_di2importo") = 0


                                    End If

                                Else

                                    Dim evtArgs As New NTSEventArgs("SelDichint", "")
                                    Call MyBase.ThrowRemoteEvent(evtArgs)

                                End If
                            Else
                                'nessuna dich valida o definitiva trovata
                            End If
                        Else
                        End If

                    End If
                Else
                    'caso:lascio se presente
                End If
            Else

            End If

            ' This is reached by every path that does not throw. After an exception, GestErr runs
            ' and the function ends with the Boolean default False.
            Return True

        Catch ex As Exception
            Call CLN__STD.GestErr(ex, Me, "")
        Finally

            ' dtbOut is emptied and disposed on every path, including after an error.
            dtbOut.Clear()
            dtbOut.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' calcola imponibile esente con codice ducumento "N6."
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function Dichint_CalcolaImportoEsenteDoc() As Decimal
        Dim dImpo As Decimal = 0
        Try
            ' The document has eight VAT slots, et_codiva_1..8 with their taxable amounts in
            ' et_imponib_1..8.
            For i = 1 To 8

                ' For customers with an_clirevc "S", slots whose VAT nature starts with N6 are
                ' left out of the exempt total.
                If Not dttEt_conto Is Nothing AndAlso dttEt_conto.Rows.Count > 0 Then
                    If CLN__STD.NTSCStr(dttEt_conto.Rows(0)("an_clirevc")) = "S" Then
                        If GetNaturaIva(CLN__STD.NTSCInt(dttET.Rows(0)("et_codiva_" + i.ToString))).StartsWith("N6") Then
                            Continue For
                        End If
                    End If
                End If

                'se art8c
                If strTestArt8c = "1" Then
                    ' With art8c, slots with TipIva 2 or 3 are summed for types A, B, D and N, or
                    ' for M when xx_tipo is "C". String.Contains("") is True, so an empty tipork
                    ' or an empty TipIva also passes these tests.
                    If ("ABDN".Contains(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork"))) OrElse (CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork")) = "M" AndAlso
                        CLN__STD.NTSCStr(dttET.Rows(0)("xx_tipo")) = "C")) AndAlso ("23".Contains(GetTipIva(CLN__STD.NTSCInt(dttET.Rows(0)("et_codiva_" + i.ToString))))) Then
                        dImpo = dImpo + CLN__STD.NTSCDec(dttET.Rows(0)("et_imponib_" + i.ToString))
                    End If
                Else
                    'se soggetto con dichiarazioni valido
                    If GetTipIva(CLN__STD.NTSCInt(dttET.Rows(0)("et_codiva_" + i.ToString))) = "3" Then
                        dImpo = dImpo + CLN__STD.NTSCDec(dttET.Rows(0)("et_imponib_" + i.ToString))
                    End If

                End If

            Next

            Return dImpo

        Catch ex As Exception
            ' On an exception the Decimal default 0 is returned.
            Call CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' calcola imponibile esente con codice ducumento "N6." - gestisce tutti i codiva di esenzione
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function Dichint_CalcolaImportoEsenteDoc_New(ByVal nContoDich As Int32) As Decimal
        Dim dImpo As Decimal = 0
        Try
            ' Slots sharing a VAT code are summed and code 0 is ignored. For example, slot 1 with
            ' code 22 and 100 plus slot 3 with code 22 and 50 gives {22: 150}.
            Dim dctCodiceIvaImponibile As New Dictionary(Of Int32, Decimal)
            For i = 1 To 8
                Dim nCodiva As Int32 = CLN__STD.NTSCInt(dttET.Rows(0)("et_codiva_" + i.ToString))
                If nCodiva <> 0 Then
                    If Not dctCodiceIvaImponibile.ContainsKey(nCodiva) Then
                        dctCodiceIvaImponibile.Add(nCodiva, CLN__STD.NTSCDec(dttET.Rows(0)("et_imponib_" + i.ToString)))
                    Else
                        dctCodiceIvaImponibile(nCodiva) += CLN__STD.NTSCDec(dttET.Rows(0)("et_imponib_" + i.ToString))
                    End If
                End If

            Next
            ' The decision on which codes count as exempt is taken by ocldBase from the per-code
            ' totals.
            dImpo = ocldBase.Dichint_CalcolaImportoEsenteDocumento(strDittaCorrente, CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork")), nContoDich, dctCodiceIvaImponibile, strTestArt8c)
            Return dImpo

        Catch ex As Exception
            Call CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' calcola imponibile esente con codice ducumento "N6." - gestisce tutti i codiva di esenzione
    ''' Questa funziona ricerca il codice Iva esente e n Questa funzione torna qello esente per
    '''  porcessare l'agganci di un'altra registrazione documento di un'altra azienda o migliaia di documenti.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function Dichint_CalcolaImportoEsenteDoc_AltroDoc(ByVal dtrDoc As DataRow) As Decimal
        Dim dImpo As Decimal = 0
        Try
            For i = 1 To 8
                ' This version reads a row from another document, using the tm_ columns and the
                ' NaturaIva1..8 columns instead of the loaded header.
                If CLN__STD.NTSCStr(dtrDoc("an_clirevc")) = "S" Then
                    If CLN__STD.NTSCStr(dtrDoc("NaturaIva" + i.ToString)).Trim.ToUpper.StartsWith("N6") Then
                        Continue For
                    End If
                End If
                'se art8c
                If strTestArt8c = "1" Then
                    ' For type M, GetTipoConto is called on every one of the eight slots. Empty
                    ' strings pass the Contains tests here as well.
                    If ("ABDN".Contains(CLN__STD.NTSCStr(dtrDoc("tm_tipork"))) OrElse (CLN__STD.NTSCStr(dtrDoc("tm_tipork")) = "M" AndAlso oCldBoll.GetTipoConto(strDittaCorrente, CLN__STD.NTSCInt(dtrDoc("tm_conto"))) = "C")) AndAlso ("23".Contains(GetTipIva(CLN__STD.NTSCInt(dtrDoc("tm_codiva_" + i.ToString))))) Then
                        dImpo = dImpo + CLN__STD.NTSCDec(dtrDoc("tm_imponib_" + i.ToString))
                    End If
                Else
                    'se soggetto con dichiarazioni valido
                    If GetTipIva(CLN__STD.NTSCInt(dtrDoc("tm_codiva_" + i.ToString))) = "3" Then
                        dImpo = dImpo + CLN__STD.NTSCDec(dtrDoc("tm_imponib_" + i.ToString))
                    End If
                End If
            Next

            Return dImpo

        Catch ex As Exception
            Call CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Testa se la RegSoc è Abbilitata alle Dith.vecchia e Nuova
    ''' </summary>
    ''' <param name="nConto"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function TestPreSalvaTestmag_CheckDichint_NoDich(nConto As Int32, bSalta As Boolean) As Boolean

        Try

            'ANAGRA:GestDichiarazioni e leggi dichiarazioni
            If bSalta = False Then
                ' The operator And does not short-circuit, so IsSoggettoconDichiarazioni is
                ' evaluated even when et_codese is 0.
                If CLN__STD.NTSCInt(dttET.Rows(0)("et_codese")) <> 0 And IsSoggettoconDichiarazioni(nConto) = True Then
                    '                       and (esenzione<>'' or art8c=1)                    
                    If GetTipIva(CLN__STD.NTSCInt(dttET.Rows(0)("et_codese"))) = "3" Or (strTestArt8c = "1" And GetTipIva(CLN__STD.NTSCInt(dttET.Rows(0)("et_codese"))) = "2") Then

                        'non trovato dich int
                        'msg avviso e chiedi se confermare la registrazione

                        If bBloccaDocEsenzioneNoDich Then
                            'azzaero il codice esenzione sulla variabile
                            Dim evtArgs As New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130433199329532515, "ATTENZIONE" & vbCrLf &
                                "Il documento risulta in ESENZIONE ma non ha agganciata una Dichiarazione di intento." & vbCrLf &
                                "Il documento verrà salvato, ma verrà azzerato il 'Cod. Esenzione'."))
                            Call MyBase.ThrowRemoteEvent(evtArgs)

                            ' In silent new-document mode a second, shorter notice is also raised.
                            If bInNuovoDocSilent Then
                                'bInNuovoDocSilent:
                                evtArgs = New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130433199329532525, "ATTENZIONE" & vbCrLf &
                                        "          Documento in esenzione" & vbCrLf &
                                        "          senza avere una Dichiarazione di intento agganciata." & vbCrLf &
                                        "          Il documento viene salvato azzerando il Cod. Esenzione'."))
                                Call MyBase.ThrowRemoteEvent(evtArgs)
                            End If

                            bDadich = True
                            ' The document is still saved, but with its exemption code cleared.
                            dttET.Rows(0)("et_codese") = 0
                            bDadich = False

                        Else

                            ' A blocking setting stops the save with a message. Otherwise the user
                            ' is asked to confirm.
                            If bBloccaInsDocNoDichIntento Then
                                'non permette il salvataggio del documento
                                Dim evtArgs As New NTSEventArgs("", oApp.Tr(Me, 133262854681327250, "ATTENZIONE" & vbCrLf &
                                        "          Documento in esenzione" & vbCrLf &
                                        "          senza avere una Dichiarazione di intento agganciata." & vbCrLf &
                                        "          Impossibile salvare il documento."))
                                Call MyBase.ThrowRemoteEvent(evtArgs)

                                Return False

                            Else

                                'chiede di procedere di salvataggio del documento
                                Dim evtArgs As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130433199329532515, "ATTENZIONE" & vbCrLf &
                                        "Il documento risulta In ESENZIONE ma non ha agganciata una Dichiarazione di intento." & vbCrLf &
                                        "Confermare comunque l'inserimento del documento?"))
                                ' When the document is opened silently, no question is asked and
                                ' the answer is taken as YES.
                                If Not bInApriDocSilent Then
                                    Call MyBase.ThrowRemoteEvent(evtArgs)
                                Else
                                    evtArgs.RetValue = "YES"
                                End If
                                ' Only an explicit "NO" stops the save. Any other RetValue lets it
                                ' proceed.
                                If evtArgs.RetValue = "NO" Then
                                    Return False
                                Else
                                    If bInNuovoDocSilent Then
                                        evtArgs = New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130433199329532525, "ATTENZIONE" & vbCrLf &
                                                "          Documento in esenzione" & vbCrLf &
                                                "          senza avere una Dichiarazione di intento agganciata."))
                                        Call MyBase.ThrowRemoteEvent(evtArgs)
                                    End If
                                End If

                            End If

                        End If

                    End If
                Else
                    ' The account is not managed with declarations here. Only a TipIva 3 code
                    ' without art8c is reported, and nothing is shown in silent new-document mode.
                    If CLN__STD.NTSCInt(dttET.Rows(0)("et_codese")) <> 0 AndAlso bInNuovoDocSilent = False Then
                        If GetTipIva(CLN__STD.NTSCInt(dttET.Rows(0)("et_codese"))) = "3" And strTestArt8c <> "1" Then
                            If bBloccaInsDocNoDichIntento Then
                                'non permette il salvataggio del documento
                                Dim evtArgs As New NTSEventArgs("", oApp.Tr(Me, 133262854681327250, "ATTENZIONE" & vbCrLf &
                                        "          Documento in esenzione" & vbCrLf &
                                        "          senza avere una Dichiarazione di intento agganciata." & vbCrLf &
                                        "          Impossibile salvare il documento."))
                                Call MyBase.ThrowRemoteEvent(evtArgs)

                                ' Returning False stops the save.
                                Return False
                            Else

                                'chedo che tipo di esenzione è   'bInNuovoDocSilent:
                                Dim evtArgs As New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130433199329532525, "ATTENZIONE" & vbCrLf &
                                        "          Documento in esenzione" & vbCrLf &
                                        "          senza avere una Dichiarazione di intento agganciata."))
                                Call MyBase.ThrowRemoteEvent(evtArgs)

                            End If
                        End If

                    End If

                End If
            End If

            Return True

        Catch ex As Exception
            Call CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

#End Region

End Class
