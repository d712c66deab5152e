' Reacts to column changes on the document header table (dttET). The before-update handlers pass
' the proposed value through TestSerieMaxLen. AfterColUpdate_TESTA finds and calls, by reflection,
' a handler for the changed column, and most of those handlers call CalcolaTotali. CalcolaTotali
' fills a CLELBMENU.Parametri, chooses VAT codes by document date and hands the header to
' CalcolaTotaliFase2 while bNonValidare is True, so row writes made during the calculation are
' ignored by the dispatcher. Each method handles errors the same way: GestError builds the
' message, which is thrown as NTSException when GestErrorCallThrow is True and otherwise raised as
' a remote event.
Imports SytaVan.CLN__STD

Partial Public Class CLEPABOLL
    Inherits CLE__BASN


    ''' <summary>
    ''' Puts the TestSerieMaxLen result for the series value into e.ProposedValue. It returns True
    ''' on success; if the error is reported as an event instead of thrown, the function falls
    ''' through and returns the Boolean default, False.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_alfpar(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Dim strForce As String = ""

        Try

            strForce = TestSerieMaxLen(NTSCStr(e.ProposedValue), False)

            ' The proposed value is reassigned only when TestSerieMaxLen changed it, so an
            ' unchanged entry is left as typed.
            If strForce <> NTSCStr(e.ProposedValue) Then
                e.ProposedValue = strForce
            End If

            Return True

        Catch ex As Exception

            ' Shared error path: rethrow as NTSException when GestErrorCallThrow allows, otherwise
            ' report through a remote event with an empty event name.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    ''' <summary>
    ''' Same series check as the et_alfpar handler, applied to et_alffat.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_alffat(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Dim strForce As String = ""

        Try

            strForce = TestSerieMaxLen(NTSCStr(e.ProposedValue), False)

            If strForce <> NTSCStr(e.ProposedValue) Then
                e.ProposedValue = strForce
            End If

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    ''' <summary>
    ''' Central after-update dispatcher for header columns. While bInUnload is True the first branch
    ''' is empty, so nothing runs.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_TESTA(ByVal Sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        'Nel caso in cui il programma sia in chiusura esce senza far nulla
        If bInUnload Then

            'Nel caso in cui il programma stia caricando non esegue il codice dei controlli (Altrimenti i 'campi modificati' partirebbero gia caricando)
        ElseIf bNonValidare Then
            Exit Sub
        Else

            Try

                'COSTRUISCE LA FUNZIONE 'AfterColUpdate_" & NomeDellaColonna da chiamare, e la esegue
                'La funzione viene passata come oggetto e sarà eseguita nell'ifelse qui in basso

                If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                    ' strPrevCelValue holds upper-case column names, each followed by ";". A match
                    ' removes one occurrence and skips all handling for this change. Example: with
                    ' "ET_CODPAGA;ET_PAGATO;" and column et_pagato, IndexOf gives 11, ten
                    ' characters are removed, "ET_CODPAGA;" remains, and the sub exits.
                    strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1) '...elimina dalla variabile l'elemento col. che è.
                    Exit Sub
                End If

                ' Marks the header as modified before the column-specific handler runs, so the
                ' flag is set even if that handler fails.
                bHasChangesET = True

                ' Notifies listeners with event name GRIAGG and the payload "table§column", for
                ' example "TESTA§et_codpaga" when the table is named TESTA.
                ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

                If bEndEditET Then
                    e.Row.EndEdit()
                    e.Row.EndEdit()
                End If

                ' The method name uses the lower-case column name, and GetMethod matches names
                ' case-sensitively and finds only public methods. Column ET_CODPAGA resolves to
                ' AfterColUpdate_TESTA_et_codpaga. Me.GetType() also finds overrides in derived
                ' classes. A column with no such method is accepted silently.
                Dim strFunctName As String = "AfterColUpdate_TESTA_" & e.Column.ColumnName.ToLower

                Dim methinfo As System.Reflection.MethodInfo = Me.GetType().GetMethod(strFunctName)
                If Not methinfo Is Nothing Then
                    ' The handler's Boolean result is discarded. Failures surface as exceptions,
                    ' which land in the shared error path below.
                    methinfo.Invoke(Me, {Sender, e})
                End If

            Catch ex As Exception
                If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Recomputes totals because the code read from et_codese is passed to the calculation as
    ''' param.nCodese.
    ''' </summary>
    Public Overridable Function AfterColUpdate_TESTA_et_codese(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            CalcolaTotali()
            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_codpaga(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            e.Row.Item("et_datapag") = NTSCDate(e.Row.Item("et_datdoc")) 'Devo rimettere a posto la datapagamento che non ha motivo di essere diversa ma poichè ripristino il PreColUpdate in AfterColUpdate, serve
            ' Totals are recomputed after the payment date is restored, so the calculation sees
            ' the aligned date.
            CalcolaTotali()

            ' bModifCastScad is reset after the recalculation for the new payment code.
            bModifCastScad = False

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_speinc(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            ' Checks the proposed amount, not the stored one. Any non-zero incasso expense with
            ' et_flspinc other than "S" is forced back to 0 and a translated warning is raised.
            ' The recalculation below runs in both cases.
            If NTSCDec(e.ProposedValue) <> Decimal.Zero And e.Row.Item("et_flspinc").ToString <> "S" Then
                e.Row.Item("et_speinc") = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128665680036250000, "Le spese incasso devono essere a 0 quando è disattivata l'opzione di addebito delle spese incasso.")))
            End If

            Call CalcolaTotali()

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_pagato(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim dtt As New DataTable()

        Try
            ' The check runs only for new documents when the option for full collection on cash
            ' payments is on. The payment code is read from the first header row and looked up in
            ' TABPAGA.
            If bIncassoTotalePagContanti And bNew Then
                oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_codpaga")).ToString, strDittaCorrente, "TABPAGA", "N", "", dtt, "", "", "") '...tabella pagamenti
                If dtt.Rows.Count > 0 Then

                    'SE IL PAGAMENTO E' DI TIPO 'CONTANTI' LO INCASSO VIENE CALCOLATO AUTOMATICAMENTE NELLA FASE 2 PERTANTO VIENE VISUALIZZATO ALL'UTENTE UN MESSAGIO SE STA PER SOVRASCRIVERE IL VALORE
                    If NTSCInt(dtt.Rows(0).Item("tb_tippaga")) = 4 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128665633247812500, "Attenzione! il campo incassato, per i pagamenti di tipo 'Contanti', viene calcolato automaticamente pertanto le modifiche apportate manualmente andranno perse.")))
                    End If

                End If
            End If

            Call CalcolaTotali()

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        Finally
            ' The lookup table is emptied on every exit path, including after a reported error.
            dtt.Clear()

        End Try

    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_abbuono(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            Call CalcolaTotali()

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_altriprev(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            Call CalcolaTotali()

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_flspinc(ByVal Sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim dtt As New DataTable

        Try

            ' Incasso expenses are copied from tb_speinca of the payment code only when the flag
            ' is "S" and a payment code is set. If the lookup returns no rows, Rows(0) raises an
            ' exception, which takes the error path. In every other case et_speinc is set to 0.
            If e.Row.Item("et_flspinc").ToString = "S" And NTSCInt(e.Row.Item("et_codpaga")) <> 0 Then
                oCldBoll.ValCodiceDb(NTSCInt(e.Row.Item("et_codpaga")).ToString, strDittaCorrente, "TABPAGA", "N", "", dtt, "", "", "") '...tabella pagamenti
                e.Row.Item("et_speinc") = NTSCDec(dtt.Rows(0).Item("tb_speinca"))
            Else
                e.Row.Item("et_speinc") = 0
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    ''' <summary>
    ''' Returns True without further action. Because it is Overridable, a derived class can attach
    ''' logic to this column through the dispatcher.
    ''' </summary>
    Public Overridable Function AfterColUpdate_TESTA_et_flboll(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    ''' <summary>
    ''' Returns True without further action; an override can react to changes of et_flcascom.
    ''' </summary>
    Public Overridable Function AfterColUpdate_TESTA_et_flcascom(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    ''' <summary>
    ''' Returns True without further action; an override can react to changes of et_flspegen.
    ''' </summary>
    Public Overridable Function AfterColUpdate_TESTA_et_flspegen(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    ''' <summary>
    ''' Convenience overload: calls the ByRef version with an empty OutTestata and drops the header
    ''' result it produces.
    ''' </summary>
    Public Overridable Function CalcolaTotali() As Boolean

        Dim oTestata As CLELBMENU.OutTestata = Nothing

        Try

            Return CalcolaTotali(oTestata)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            oTestata = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Builds the calculation parameters from the first header row and runs the phase-two total
    ''' calculation. oTestata returns the computed header.
    ''' </summary>
    Public Overridable Function CalcolaTotali(ByRef oTestata As CLELBMENU.OutTestata) As Boolean
        Dim strInfoCalcolo As String = ""
        Dim param As New CLELBMENU.Parametri
        Dim oCorpo As CLELBMENU.OutCorpo()
        Dim nCodivacascom As Integer = 0
        Dim nCodivaspegen As Integer = 0

        Try

            Dim arg As New ArrayList(New Object() {oTestata})
            Dim ret As Object = Nothing
            ' A custom class can take over the whole calculation. When it does, its result and its
            ' returned oTestata are used, and the standard code below is skipped.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), arg, ret) Then
                oTestata = arg(0)
                Return CType(ret, Boolean)
            End If

            ' A fresh OutTestata is created before the guards, so callers receive a non-Nothing
            ' object even when there is no header row.
            oTestata = New CLELBMENU.OutTestata

            If dttET Is Nothing Then Return True

            If dttET.Rows.Count = 0 Then Return True

            ' Pending body-row changes are committed before the body array is sized from dttEC.
            dttEC.AcceptChanges()

            ThrowRemoteEvent(New NTSEventArgs("Enasarco..", ""))

            ' ReDim with the row count gives Count + 1 slots, indexes 0 through Count.
            ReDim oCorpo(dttEC.Rows.Count)

            ' When the default cash-and-commission VAT code is one of the three incasso codes, the
            ' document date picks the one in force. A date before strPeveIvaInc3Fine gives
            ' nPeveIvaInc3; otherwise a date before strPeveIvaInc2Fine gives nPeveIvaInc2;
            ' otherwise nPeveIvaInc. The Inc3 end is checked first. A code of 0, or any other
            ' code, is kept unchanged.
            nCodivacascom = nCodivacascomSTD
            If nCodivacascom <> 0 Then
                If nCodivacascom = nPeveIvaInc Or nCodivacascom = nPeveIvaInc2 Or nCodivacascom = nPeveIvaInc3 Then
                    If NTSCDate(dttET.Rows(0).Item("et_datdoc")) < NTSCDate(strPeveIvaInc3Fine) Then
                        nCodivacascom = nPeveIvaInc3
                    ElseIf NTSCDate(dttET.Rows(0).Item("et_datdoc")) < NTSCDate(strPeveIvaInc2Fine) Then
                        nCodivacascom = nPeveIvaInc2
                    Else
                        nCodivacascom = nPeveIvaInc
                    End If
                End If
            End If

            ' Same date-based substitution for the default general-expense VAT code.
            nCodivaspegen = nCodivaspegenSTD
            If nCodivaspegen <> 0 Then
                If nCodivaspegen = nPeveIvaInc Or nCodivaspegen = nPeveIvaInc2 Or nCodivaspegen = nPeveIvaInc3 Then
                    If NTSCDate(dttET.Rows(0).Item("et_datdoc")) < NTSCDate(strPeveIvaInc3Fine) Then
                        nCodivaspegen = nPeveIvaInc3
                    ElseIf NTSCDate(dttET.Rows(0).Item("et_datdoc")) < NTSCDate(strPeveIvaInc2Fine) Then
                        nCodivaspegen = nPeveIvaInc2
                    Else
                        nCodivaspegen = nPeveIvaInc
                    End If
                End If
            End If

            With param
                .strNomProg = "BSPABOLL"
                .bNew = bNew
                .bDocEmesso = True
                ' Stamp duty is calculated only when et_flboll is "S".
                .bCalcolaBolli = IIf(dttET.Rows(0).Item("et_flboll").ToString = "S", True, False)
                .bCalcolaColli = False
                .bCalcolaColliPesiSuDocAperti = False
                .bCalcolaPesoLordo = False
                .bCalcolaPesoNetto = False
                .bCalcPesi = False
                .bNonCalcolaProvvig = True
                .bSbloccaIva = False
                .bSegueFatt = False
                .strCalcolaSpeseTrasp = "N"
                .bUsaVettore1perCalcoloSpeseTrasp = False
                .nGestScostAcconti = 0
                .dImpoScostAcconti = 0
                .nCodese = NTSCInt(dttET.Rows(0).Item("et_codese"))
                .nPeacIva15 = 0
                .nPeacIvainc = 0
                .nPeveIva15 = nPeveIva15
                ' The incasso VAT code passed to the calculation follows the same date rule,
                ' whatever the default codes are.
                If NTSCDate(dttET.Rows(0).Item("et_datdoc")) < NTSCDate(strPeveIvaInc3Fine) Then
                    .nPeveIvaInc = nPeveIvaInc3
                ElseIf NTSCDate(dttET.Rows(0).Item("et_datdoc")) < NTSCDate(strPeveIvaInc2Fine) Then
                    .nPeveIvaInc = nPeveIvaInc2
                Else
                    .nPeveIvaInc = nPeveIvaInc
                End If
                .bDeterminaBolliSuOperazEsenti = bDeterminaBolliSuOperazEsenti
                .bIncassoTotalePagContanti = bIncassoTotalePagContanti
                .nCodivacascom = nCodivacascom
                .nCodivaspegen = nCodivaspegen
            End With

            ' While CalcolaTotaliFase2 writes results into the header row, AfterColUpdate_TESTA
            ' exits early, so those writes do not start nested handlers and recalculations.
            bNonValidare = True

            'Calcolo Totali in Base al Param Caricato
            Call CalcolaTotaliFase2(dttET, param, oTestata, oCorpo)

            bNonValidare = False

            Return True

        Catch ex As Exception

            ' The flag is cleared before the error is reported, so later user edits are not
            ' ignored if the error is rethrown.
            bNonValidare = False

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        Finally
            param = Nothing
            oCorpo = Nothing
            ' Clearing again in Finally keeps bNonValidare False on every exit path, including the
            ' early Return True.
            bNonValidare = False

        End Try

    End Function

End Class
