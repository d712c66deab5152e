' Checks whether offer rows are sold below a reference cost, and runs the checks that come before
' saving or deleting an offer and before a header column changes. TestSottoCosto decides from
' class-level settings whether a single row must be checked, then hands all the values to
' TestSottoCostoSTD. TestSottoCostoSTD nets the price of all discounts, looks up a cost through
' oCondCommerciali and oCleComm, and then warns, asks for a password or blocks.
' TestPreSalvaTestoff runs its save checks in a fixed order, and the first failure stops the save.
' Errors in every method go through GestError and are either rethrown as NTSException or sent as a
' remote event, as GestErrorCallThrow decides.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__STR
Imports System.Reflection

Partial Public Class CLECRGSOF
    Inherits CLE__BASN

    ' --- blocco CLE dichiarazioni Public inseritovariabili nella classe base


    ' --- fine blocco CLE dichiarazioni Public inseritovariabili nella classe base

    Public Overridable Function TestSottoCosto(ByVal strCodart As String, ByVal nFase As Integer, ByVal dQuant As Decimal, ByVal dPrezzo As Decimal, ByVal dtDatdoc As Date, ByVal nCodValu As Integer, ByVal dSc1 As Decimal, ByVal dSc2 As Decimal, ByVal dSc3 As Decimal, ByVal dSc4 As Decimal, ByVal dSc5 As Decimal, ByVal dSc6 As Decimal, ByVal dSt1 As Decimal, ByVal dSt2 As Decimal, ByVal dScPag As Decimal, ByVal strTKit As String, ByVal lRiga As Integer, ByRef dtrEc As DataRow) As Boolean

        ' Holds the mode passed on below: strTestSottoCosto for new documents,
        ' strTestSottoCostoModifica for existing ones.
        Dim strTipoTestSottoCosto As String = ""

        Try
            ' The row is checked only when the mode for the current state (bNew) is A, P or B; any
            ' other value lets the row pass with True.
            If ((strTestSottoCosto = "A" Or strTestSottoCosto = "P" Or strTestSottoCosto = "B") And bNew) Or _
            ((strTestSottoCostoModifica = "A" Or strTestSottoCostoModifica = "P" Or strTestSottoCostoModifica = "B") And Not bNew) Then
                ' Per-row checking needs timing "A" or "C"; with "B" the check happens only at
                ' save time in TestPreSalvaTestoff, and "C" does both.
                If Not (strTestSottoCostoQuando = "A") And Not (strTestSottoCostoQuando = "C") Then
                    TestSottoCosto = True : Exit Function
                End If
                ' The empty Then branch lets ordinary rows continue, while kit rows flagged "A" or
                ' "T" pass unchecked, matching the filter used at save time.
                If Not (strTKit = "A") And Not (strTKit = "T") Then
                Else
                    TestSottoCosto = True : Exit Function
                End If
            Else
                TestSottoCosto = True : Exit Function
            End If

            ' The password is read once from the business setting and kept upper-cased in
            ' strTestSottoPWD, so later calls reuse it.
            If strTestSottoPWD = "" Then strTestSottoPWD = UCase(oCldGsof.GetSettingBus("Bscrgsof", "Opzioni", ".", "TestSottoCostoPWD", "NTS", " ", "NTS"))
            If bNew Then strTipoTestSottoCosto = strTestSottoCosto Else strTipoTestSottoCosto = strTestSottoCostoModifica

            ' bTestFinale is False, so mode "A" only shows a notice here; dtrEc supplies the
            ' promotion code and net-price flag and is not changed.
            TestSottoCosto = TestSottoCostoSTD(strCodart, nFase, dQuant, dPrezzo, dtDatdoc, nCodValu, dSc1, dSc2, dSc3, dSc4, dSc5, dSc6, dSt1, dSt2, dScPag, strTKit, strTestSottoPWD, strTipoTestSottoCosto, strTestSottoCostoTipo, strTestSottoCostoZero, strTestSottoCostoQuando, False, dTestSottoCostoRicaricoMinimo, bTestSottoCostoOscuraCosto, lRiga, NTSCInt(dtrEc.Item("ec_codtpro")), dtrEc.Item("ec_flprznet").ToString)

        Catch Err As Exception
            ' If the error is sent as an event instead of thrown, the function ends with the
            ' default False, so the row counts as failing.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Function
    ''' <summary>
    ''' Takes every setting as a parameter so callers choose the mode and timing; returns True when
    ''' the price is acceptable or the user overrides, and False when blocked or cancelled.
    ''' </summary>
    Public Overridable Function TestSottoCostoSTD(ByVal strCodart As String, ByVal nFase As Integer, ByVal dQuant As Decimal, ByVal dPrezzo As Decimal, ByVal dtDatdoc As Date, ByVal nCodValu As Integer, ByVal dSc1 As Decimal, ByVal dSc2 As Decimal, ByVal dSc3 As Decimal, ByVal dSc4 As Decimal, ByVal dSc5 As Decimal, ByVal dSc6 As Decimal, ByVal dSt1 As Decimal, ByVal dSt2 As Decimal, ByVal dScPag As Decimal, ByVal strTKit As String, ByVal strTestSottoPWD As String, ByVal strTestSottoCosto As String, ByVal strTestSottoCostoTipo As String, ByVal strTestSottoCostoZero As String, ByVal strTestSottoCostoQuando As String, ByVal bTestFinale As Boolean, ByVal dTestSottoCostoRicaricoMinimo As Decimal, ByVal bTestSottoCostoOscuraCosto As Boolean, ByVal nRiga As Integer, ByVal nCodtpro As Integer, ByVal strPrzNet As String) As Boolean

        Dim strMsg As String = ""
        Dim strAvviso As String
        Dim rOutEvent As NTSEventArgs = Nothing
        Try


            ' Mode and timing are checked again because TestPreSalvaTestoff calls this directly;
            ' only modes A/P/B with timing A/C reach the comparison.
            If Not (strTestSottoCosto = "A") And Not (strTestSottoCosto = "P") And Not (strTestSottoCosto = "B") Then
                TestSottoCostoSTD = True : Exit Function
            End If
            If Not (strTestSottoCostoQuando = "A") And Not (strTestSottoCostoQuando = "C") Then
                TestSottoCostoSTD = True : Exit Function
            End If

            Dim dPrezzoNettoSconti As Decimal
            Dim dPrezzoCostoStd As Decimal
            Dim dPrelist As Decimal
            Dim nCodprom As Integer

            ' Discounts cascade rather than add: price 100 with Sc1=10 and Sc2=5 gives
            ' 100×0.90×0.95 = 85.5, not 85; zero discounts leave it unchanged, and the result is
            ' rounded to oApp.NDecPrzUn decimals.
            dPrezzoNettoSconti = ArrDbl(dPrezzo * (100 - dSc1) / 100 * (100 - dSc2) / 100 * (100 - dSc3) / 100 * (100 - dSc4) / 100 * (100 - dSc5) / 100 * (100 - dSc6) / 100 * (100 - dSt1) / 100 * (100 - dSt2) / 100 * (100 - dScPag) / 100, oApp.NDecPrzUn)
            ' Unless the zero setting is "S", a net price of 0 (for example a 100% discount) is
            ' accepted without any cost lookup.
            If strTestSottoCostoZero <> "S" Then
                If dPrezzoNettoSconti = 0 Then TestSottoCostoSTD = True : Exit Function
            End If

            dPrezzoCostoStd = 0
            dPrelist = 0
            nCodprom = 0

            ' Prepares the conditions request with price calculation on and fixed inputs; only
            ' nListino, set below, varies with the cost type.
            SettaCondCommerciali_IstanziaNTSCondCommerciali()
            oCondCommerciali.bCalcolaPrezzo = True
            With oCondCommerciali
                .Input.strDitta = Me.strDittaCorrente
                .Input.strCodart = strCodart
                .Input.nFase = nFase
                .Input.strTipoval = "P"
                .Input.bConspromo = True
                .Input.dtDatdoc = dtDatdoc
                .Input.nCodvalu = nCodValu
                .Input.dQuant = dQuant
            End With

            ' "U" uses listino 0, "M" uses -2, and "S" uses nPeacListinCStd. Any other text sets
            ' nothing, so the lookup runs with whatever nListino the object already holds and
            ' strMsg stays empty.
            Select Case strTestSottoCostoTipo
                Case "U"
                    oCondCommerciali.Input.nListino = 0
                    strMsg = "l'ultimo costo di acquisto"
                Case "M"
                    oCondCommerciali.Input.nListino = -2
                    strMsg = " medio "
                Case "S"
                    oCondCommerciali.Input.nListino = nPeacListinCStd
                    strMsg = " standard " & nPeacListinCStd
                Case Else
                    If IsNumeric(strTestSottoCostoTipo) Then
                        ' Only numbers from 1 to 9999 select a listino; "0" or "10000" are ignored
                        ' like any other unknown value.
                        If CLng(strTestSottoCostoTipo) >= 1 And CLng(strTestSottoCostoTipo) <= 9999 Then
                            oCondCommerciali.Input.nListino = NTSCInt(strTestSottoCostoTipo)
                            strMsg = " listino " & NTSCInt(strTestSottoCostoTipo).ToString
                        End If
                    End If
            End Select
            ' The lookup fills OutputPrezzo, whose dPrezzo is used as the cost to compare against.
            oCleComm.CercaCondCommerciali(oCondCommerciali)

            With oCondCommerciali
                dPrezzoCostoStd = .OutputPrezzo.dPrezzo
                dPrelist = .OutputPrezzo.dPrelist
                nCodprom = .OutputPrezzo.nCodpromo
                strPrzNet = .OutputPrezzo.strPrzNet
            End With
            ' Minimum markup raises the cost: cost 80 with 10% gives 80 + 8 = 88, rounded with
            ' TrovaNdecSuPrzUn(0), so a net price of 85.5 would then fail.
            If dTestSottoCostoRicaricoMinimo <> 0 Then
                dPrezzoCostoStd = ArrDbl(dPrezzoCostoStd + (dPrezzoCostoStd * dTestSottoCostoRicaricoMinimo / 100), oCldGsof.TrovaNdecSuPrzUn(0))
            End If
            ' Strictly less than: a net price equal to the cost passes.
            If dPrezzoNettoSconti < dPrezzoCostoStd Then
                ' With bTestSottoCostoOscuraCosto set, the message shows asterisks instead of the
                ' cost figure.
                strAvviso = oApp.Tr(Me, 128913656303904860, "Attenzione! Il prezzo di vendita, al netto degli sconti, dell'articolo |'" & strCodart & "' (" & dPrezzoNettoSconti & ")| sulla riga |" & nRiga.ToString & "| è inferiore al listino costo |" & strMsg & "| (|" & IIf(bTestSottoCostoOscuraCosto, "*********", dPrezzoCostoStd.ToString(oApp.FormatPrzUn)).ToString & "|).") 'copiata qua per renderla visualizzabile anche in altri tipi di messaggio

                Select Case strTestSottoCosto
                    Case "A"
                        ' Mode A asks yes/no only when bTestFinale is set, and only a "NO" answer
                        ' blocks; otherwise it is a notice and the row passes. Both callers here
                        ' pass False.
                        If bTestFinale Then
                            strAvviso = strAvviso & ControlChars.CrLf & ControlChars.CrLf & oApp.Tr(Me, 128526609851280000, "Continuare il controllo?")
                            rOutEvent = New NTSEventArgs("MSG_YESNO", strAvviso)
                            ThrowRemoteEvent(rOutEvent)
                            If rOutEvent.RetValue = "NO" Then TestSottoCostoSTD = False : Exit Function
                        Else
                            Me.ThrowRemoteEvent(New NTSEventArgs("", strAvviso))
                        End If
                    Case "P"
                        ' Mode P repeats the same prompt until the reply matches the stored
                        ' password, ignoring case; an empty reply cancels and returns False.
                        Dim oEventPwd As NTSEventArgs = New NTSEventArgs("INPUTPWD", strAvviso & ControlChars.CrLf & ControlChars.CrLf & oApp.Tr(Me, 127794831301770525, "Inserire la Password per sbloccare le vendite sotto-costo:"))
                        Do
                            ThrowRemoteEvent(oEventPwd)
                            If oEventPwd.RetValue <> "" Then
                                If UCase(oEventPwd.RetValue) <> UCase(strTestSottoPWD) Then
                                Else
                                    Exit Do
                                End If
                            Else
                                TestSottoCostoSTD = False : Exit Function
                            End If

                        Loop

                    ' Mode B always blocks after showing the message.
                    Case "B"
                        Me.ThrowRemoteEvent(New NTSEventArgs("", strAvviso & oApp.Tr(Me, 127791222092343750, " Impossibile continuare."))) 'copiata qua per renderla visualizzabile anche in altri tipi di messaggio, in modo che il cliente possa vedere l'errore
                        TestSottoCostoSTD = False : Exit Function
                End Select
            End If

            ' Reached when the price is not below cost, after a mode A notice, or after a correct
            ' password.
            TestSottoCostoSTD = True
        Catch Err As Exception
            ' As in TestSottoCosto, an error reported as an event leaves the default result False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function


    ''' <summary>
    ''' Runs the save checks in order: release confirmation, the standard checks, credit and unpaid
    ''' checks, the below-cost pass over rows, and the assigned operator; the first failure returns
    ''' False.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestoff() As Boolean
        Dim nFase As Integer = 0
        Dim lInadFido As Boolean = False
        Dim dttArrayRighe() As DataRow = Nothing
        Dim s0 As String = ""
        Dim rOutEvent As NTSEventArgs = Nothing
        Dim dt As Date = NTSCDate(IntSetDate("01/01/1900"))
        Dim dtSos As DataTable = New DataTable

        Dim rFromEvent As NTSEventArgs = Nothing
        Try

            ' During unload the save is always refused.
            If bInUnload Then TestPreSalvaTestoff = False : Exit Function


            ' dttET row 0 is the offer header; when it is not released, any answer other than
            ' "YES" stops the save.
            If NTSCStr(dttET.Rows(0).Item("et_rilasciato")) = "N" Then
                rFromEvent = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128937598816545699, "ATTENZIONE" & ControlChars.CrLf & "L'offerta non è stata rilasciata." & ControlChars.CrLf & "Proseguire comunque?"))
                ThrowRemoteEvent(rFromEvent)
                If rFromEvent.RetValue <> "YES" Then TestPreSalvaTestoff = False : Exit Function
            End If

            'funzione standard

            If Not TestPreSalvaSTD() Then TestPreSalvaTestoff = False : Exit Function

            ''Controllo fido e insoluto dell'Intestatario
            If strContrFidoInsolinInsOrd = "S" And bNew And NTSCInt(dttET.Rows(0).Item("et_conto")) <> 0 Then
                ' bEraBloccato remembers an earlier block and is passed as the first argument to
                ' CheckFidoInsol; once set below, it stays set for this instance.
                If Not bNoCheckFidoSuPrev Then
                    If bEraBloccato Then
                        CheckFidoInsol(True, NTSCInt(dttET.Rows(0).Item("et_conto")), dttET, lInadFido)
                    Else
                        CheckFidoInsol(False, NTSCInt(dttET.Rows(0).Item("et_conto")), dttET, lInadFido)
                    End If
                    ' CheckFidoInsol reports through the ByRef lInadFido; True means the customer
                    ' is blocked.
                    If lInadFido Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128521109933568000, "Blocco cliente : conferma dell' impegno impossibile se non verrà sbloccato in anagrafica!")))
                        bEraBloccato = True
                        TestPreSalvaTestoff = False : Exit Function
                    End If
                End If
            End If


            ' lInadFido is reused here as "run the save-time below-cost check": it starts True and
            ' any unmet condition clears it.
            lInadFido = True

            ''test sottocosto
            If (strTestSottoCosto = "A" Or strTestSottoCosto = "P" Or strTestSottoCosto = "B") And bNew Or (strTestSottoCostoModifica = "A" Or strTestSottoCostoModifica = "P" Or strTestSottoCostoModifica = "B") And Not bNew Then
                ' The save-time pass needs timing "B" or "C" and a document type et_tipork of "R",
                ' "Q" or "#"; the empty Then branch keeps the flag True.
                If Not (strTestSottoCostoQuando = "B") And Not (strTestSottoCostoQuando = "C") Then
                    lInadFido = False
                Else
                    If dttET.Rows(0).Item("et_tipork").ToString = "R" Or dttET.Rows(0).Item("et_tipork").ToString = "Q" Or dttET.Rows(0).Item("et_tipork").ToString = "#" Then
                    Else
                        lInadFido = False
                    End If
                End If
            Else
                lInadFido = False
            End If


            If lInadFido Then
                If bNew Then
                    s0 = strTestSottoCosto
                Else
                    s0 = strTestSottoCostoModifica
                End If
                ' Same one-time password load as in TestSottoCosto, in case no row was checked
                ' earlier.
                If strTestSottoPWD = "" Then strTestSottoPWD = UCase(oCldGsof.GetSettingBus("Bscrgsof", "Opzioni", ".", "TestSottoCostoPWD", "NTS", " ", "NTS"))

                ' Kit rows "A" and "T" are filtered out, as in the per-row check.
                dttArrayRighe = dttEC.Select("ec_flkit <> 'A' AND ec_flkit <> 'T' ")
                For Each dtrEC As DataRow In dttArrayRighe
                    ' Header discounts et_scont1, et_scont2 and et_scopag are applied to every
                    ' row, and the first failing row stops the save.
                    If Not TestSottoCostoSTD(dtrEC.Item("ec_codart").ToString, NTSCInt(dtrEC.Item("ec_fase")), NTSCDec(dtrEC.Item("ec_quant")), NTSCDec(dtrEC.Item("ec_prezzo")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDec(dtrEC.Item("ec_scont1")), NTSCDec(dtrEC.Item("ec_scont2")), NTSCDec(dtrEC.Item("ec_scont3")), NTSCDec(dtrEC.Item("ec_scont4")), NTSCDec(dtrEC.Item("ec_scont5")), NTSCDec(dtrEC.Item("ec_scont6")), NTSCDec(dttET.Rows(0).Item("et_scont1")), NTSCDec(dttET.Rows(0).Item("et_scont2")), NTSCDec(dttET.Rows(0).Item("et_scopag")), dtrEC.Item("ec_flkit").ToString, strTestSottoPWD, s0, strTestSottoCostoTipo, strTestSottoCostoZero, strTestSottoCostoQuando, False, dTestSottoCostoRicaricoMinimo, bTestSottoCostoOscuraCosto, NTSCInt(dtrEC.Item("ec_riga")), NTSCInt(dtrEC.Item("ec_codtpro")), dtrEC.Item("ec_flprznet").ToString) Then TestPreSalvaTestoff = False : Exit Function
                Next dtrEC
            End If

            ' The operator check runs last, after all price checks pass.
            If Not TestPreSalva_ControllaOperatoreIncaricato() Then TestPreSalvaTestoff = False : Exit Function

            TestPreSalvaTestoff = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
            ' Unlike the other methods, this one sets False explicitly after reporting the error.
            TestPreSalvaTestoff = False
        End Try
    End Function


    ''' <summary>
    ''' A blank operator name always blocks. For new documents, when bControllaOpIncaricatoAgente1
    ''' is set, the name is compared with the operator linked to agent 1.
    ''' </summary>
    Public Overridable Function TestPreSalva_ControllaOperatoreIncaricato() As Boolean

        Try

            If Trim(NTSCStr(dttET.Rows(0).Item("et_opnomeinc"))) = "" Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128986290475718700, "Nome operatore obbligatorio")))
                Return False
            End If
            If bNew AndAlso bControllaOpIncaricatoAgente1 Then

                ' Agent codes of 0 or less skip the comparison.
                If NTSCInt(dttET.Rows(0).Item("et_codagen")) > 0 Then
                    Dim strOpincAgen As String = oCldGsof.TrovaOperatoreAgente(Me.strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_codagen"))).Trim
                    ' The comparison trims and ignores case; an agent with no linked operator is
                    ' not compared.
                    If strOpincAgen <> "" AndAlso strOpincAgen.ToUpper <> Trim(NTSCStr(dttET.Rows(0).Item("et_opnomeinc"))).ToUpper Then
                        Dim oEventResp As NTSEventArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130816086738924112, "L'operatore incaricato (|" & NTSCStr(dttET.Rows(0).Item("et_opnomeinc")) & "|) non corrisponde all'operatore associato all'agente 1 (|" & strOpincAgen & "|)." & ControlChars.CrLf & ControlChars.CrLf & "Indicare come operatore incaricato l'utente |" & strOpincAgen & "|?"))
                        ThrowRemoteEvent(oEventResp)
                        ' Any answer other than "YES" keeps the typed name, and the check still
                        ' returns True.
                        If oEventResp.RetValue = "YES" Then dttET.Rows(0).Item("et_opnomeinc") = strOpincAgen
                    End If
                End If
            End If

            TestPreSalva_ControllaOperatoreIncaricato = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Deletion is refused when bAccmod is False, then delegated to Accconf_CheckSalvaCancella with
    ''' "CANC".
    ''' </summary>
    Public Overridable Function TestPreCancellaTestoff(ByRef bSetStatoOrdlist As Boolean) As Boolean

        Try

            If bAccmod = False Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128935294054709763, "Cancellazione dell'offerta non consentita:" & ControlChars.CrLf & "Lead non accessibile in modifica/cancellazione dati all'utente corrente.")))
                TestPreCancellaTestoff = False
                Exit Function
            End If

            If Not Accconf_CheckSalvaCancella("CANC") Then TestPreCancellaTestoff = False : Exit Function


            TestPreCancellaTestoff = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' Handles a column change on the header table; when unloading or bNonValidare is set, nothing
    ''' is validated.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_TESTA(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        If bInUnload Then Exit Sub
        If bNonValidare Then Exit Sub

        Dim strMsg As String = ""
        Try

            'in questo modo non c'è più bisogno di settamare l'area dati ogni volta nel form ...
            'Questo payer non fa nulla ma serve per non far fare la BASECELL.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then strPrevCelValue = e.Column.ColumnName.ToUpper() & ";" : Exit Sub

            ' A failed cell check is thrown so that it reaches the catch below and is reported
            ' through GestError.
            If Not CLN__STD.CheckCellaShort(e, strMsg) Then
                Throw New NTSException(strMsg)
            End If

            Dim mi As MethodInfo
            ' Finds a handler by name: a change to "et_conto" looks for a public method named
            ' BeforeColUpdate_TESTA_et_conto. Me.GetType() is the runtime type, so derived classes
            ' can add handlers, and with no matching method the change goes on unchecked.
            Dim strMethodName As String = "BeforeColUpdate_TESTA_" & e.Column.ColumnName.ToLower()

            mi = Me.GetType().GetMethod(strMethodName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            ' An exception thrown here leaves the changing column handler, so the caller decides
            ' whether the new value is kept.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If

        End Try
    End Sub

End Class
