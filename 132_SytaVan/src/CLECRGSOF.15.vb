' Validates proposed changes to the offer's header (TESTA) columns one column at a time, with each
' handler receiving the DataColumnChangeEventArgs before the value is committed. On rejection most
' handlers show a message through ThrowRemoteEvent and put a value back into ProposedValue; those
' declared as functions then return False. Accepted codes are looked up through ValCodice or
' oCldGsof.ValCodiceDb, and the text they return is written into companion xx_ or et_ columns.
' Yes/no prompts also go through ThrowRemoteEvent and are read back from RetValue, and some header
' changes are pushed to the detail rows via CambioDatiTestataInGriglia. The handlers read shared
' state such as bInSalvataggio, strDittaCorrente, dttEC and dttET, so this state must be set
' before rows are edited.
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD

Partial Public Class CLECRGSOF
    Inherits CLE__BASN


    ''' <summary>
    ''' Runs only outside a save. bNonDisabilita is cleared on entry and set True only when a
    ''' confirmation is refused, so after the call it tells whether the last attempt was blocked.
    ''' Confirming requires et_rilasciato to be anything other than "N". Unconfirming touches
    ''' et_datconf only when et_rilasciato is "S".
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_confermato(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim oEventForm As NTSEventArgs
        Try
            'Se non si è in fase di salvataggio
            If bInSalvataggio = False Then
                bNonDisabilita = False

                'Se si sta confermando l'offerta
                If e.ProposedValue.ToString = "S" Then
                    'Se l'offerta NON è rilasciata
                    If CLN__STD.NTSCStr(e.Row("et_rilasciato")) = "N" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128928098748326825, "Non è possibile confermare una offerta" & vbCrLf & "che non sia rilasciata.")))
                        ' Rollback: ProposedValue gets the value still stored in the row, so the
                        ' column keeps what it had.
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        bNonDisabilita = True
                        Return False
                    Else
                        'Se l'offerta è rilasciata
                        'Chiede conferma se modificare il campo 'Confermato' su tutte le righe
                        oEventForm = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128928081984434531, "Modificare il campo 'Confermato' su tutte le righe di questa offerta?"))

                        ThrowRemoteEvent(oEventForm)

                        ' The confirmation flag goes in the second argument of
                        ' CambioDatiTestataInGriglia and the other slots are left empty or zero;
                        ' the delivery-date handler below fills only the third slot.
                        If oEventForm.RetValue = "YES" Then
                            CambioDatiTestataInGriglia(0, e.ProposedValue.ToString,
                                                       "",
                                                       "",
                                                       0,
                                                       "")
                        End If

                        ' The confirmation date is set whichever answer the user gives, and only
                        ' the propagation to detail rows depends on YES. It is written as text
                        ' from ToShortDateString, so it follows the current culture's date format.
                        e.Row("et_datconf") = Now().ToShortDateString()


                    End If
                Else
                    ' Any proposed value other than "S" counts as unconfirming. If et_rilasciato
                    ' is not "S", nothing is asked and et_datconf is kept.
                    If CLN__STD.NTSCStr(e.Row("et_rilasciato")) = "S" Then
                        'chiede conferma se modificare il campo 'Confermato' su tutte le righe
                        oEventForm = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128928283588438370, "Modificare il campo 'Confermato' su tutte le righe di questa offerta?"))
                        ThrowRemoteEvent(oEventForm)


                        If oEventForm.RetValue = "YES" Then
                            CambioDatiTestataInGriglia(0, e.ProposedValue.ToString(),
                                                       "",
                                                       "",
                                                       0,
                                                       "")
                        End If

                        ' Clearing uses DBNull rather than an empty string, so the date column
                        ' reads as null after unconfirming.
                        e.Row("et_datconf") = System.DBNull.Value

                    End If
                End If

            End If

            ' Also reached when bInSalvataggio is True, so changes made during a save pass without
            ' any check.
            Return True
        Catch ex As Exception
            ' Shared error pattern: when GestErrorCallThrow is true, the formatted error is
            ' rethrown as NTSException. Otherwise it is only shown, and since the Catch has no
            ' Return, the function yields the Boolean default False, so callers see the change as
            ' refused.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Tax-inclusive pricing cannot be combined with a currency. The function returns False when
    ''' the change is rejected, True otherwise when no error occurs.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_scorpo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim nAnno As Integer
        Dim cNumOff As String


        Try

            'se lo scorporo è 'Sì'
            If e.ProposedValue.ToString = "S" Then
                ' The stored currency is compared as text. A stored 0 passes, but any other code
                ' blocks the switch to "S", and so does DBNull, because its ToString gives "".
                If e.Row("et_valuta").ToString <> "0" Then
                    'messaggio errore
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222103437500, "Impossibile utilizzare la valuta quando è attivo lo scorporo")))

                    'rimetto lo scorporo a 'No'
                    e.ProposedValue = "N"
                    ' Unlike most handlers here, the rollback is to the fixed value "N", not to
                    ' the row's previous value.
                    Return False

                End If
            End If

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_porto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            ' Spaces are stripped from anywhere in the code, so " P 1" becomes "P1". A value made
            ' of exactly one space is left untouched and reaches ValCodice as is.
            If NTSCStr(e.ProposedValue) <> " " Then e.ProposedValue = NTSCStr(e.ProposedValue).Replace(" ", "")
            ' ValCodice gets the table key "PORT", the companion column xx_porto and a message
            ' with the code between | markers. Its outcome does not change the return value, which
            ' is True unless an exception occurs.
            ValCodice(e, "PORT", "xx_porto", oApp.Tr(Me, 127792255153906250, "Codice porto '|" + e.ProposedValue.ToString + "|' non corretto"), "S", Nothing)

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_abi(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim cRetString As String = ""
        Dim bRetBool As Boolean = False

        Try

            ' Zero (NTSCInt of the proposed value) means no bank: both descriptions are blanked
            ' and CAB is set to "0", since the CAB lookup below depends on the ABI.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("et_banc1") = ""
                e.Row("et_cab") = "0"
                e.Row("et_banc2") = ""
                Return True
            Else
                ' On success cRetString holds the text returned for the ABI, which goes into
                ' et_banc1.
                bRetBool = oCldGsof.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ABI", "N", cRetString, Nothing, "", "", "")
                If bRetBool = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222104531250, "Codice ABI |" + NTSCInt(e.ProposedValue).ToString + "| non corretto")))
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Return False
                Else
                    e.Row("et_banc1") = cRetString
                    ' A new ABI invalidates the old CAB, so CAB is reset to "0" and its
                    ' description cleared even when the code is accepted.
                    e.Row("et_cab") = "0"
                    e.Row("et_banc2") = ""
                    Return True
                End If
            End If


        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_cab(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim cRetString As String = ""
        Dim bRetBool As Boolean = False

        Try

            ' A zero CAB only clears its description and leaves the ABI as it is.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("et_banc2") = ""
                Return True
            Else
                ' The CAB is looked up with the ABI currently stored in the row, passed as the
                ' seventh argument. The same CAB number can therefore pass or fail depending on
                ' et_abi.
                bRetBool = oCldGsof.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CAB", "N", cRetString, Nothing, e.Row("et_abi").ToString, "", "")
                If bRetBool = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222104687500, "Codice CAB |" + NTSCInt(e.ProposedValue).ToString + "| non corretto")))
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Return False
                Else
                    e.Row("et_banc2") = cRetString
                    Return True
                End If
            End If


        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_codcfam(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' Same ValCodice pattern as et_porto: "S" as the fifth argument and no table passed
            ' back.
            ValCodice(e, "CFAM", "xx_codcfam", oApp.Tr(Me, 127792255559687500, "Codice famiglia '|" + e.ProposedValue.ToString + "|' non corretto"), "S", Nothing)
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_contfatt(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim oEventForm As NTSEventArgs
        Dim dttTmp As New System.Data.DataTable
        Try
            ' Unlike the other ValCodice calls, this one passes dttTmp, which receives the
            ' customer/supplier row read below. The numeric message text and the "N" flag match
            ' the other numeric codes.
            ValCodice(e, "ANAGRACF", "xx_contfatt", oApp.Tr(Me, 127792254686093750, "Codice cliente/fornitore per conto fatturazione |" + NTSCInt(e.ProposedValue).ToString + "| non corretto"), "N", dttTmp)

            'imposto l'ABI, CAB, CONDPAG, CODICE ESENZIONE in base al conto fatturazione
            If dttTmp.Rows.Count > 0 Then
                If bUsaCondPagContoFatt = True Then
                    'ritorna le colonne:
                    'an_abi, an_cab, an_banc1, an_banc2, an_codpag, an_codese

                    oEventForm = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128661412794375000, "Inserire sull'offerta corrente l'ABI/CAB/Condizioni pagamento, codice esenzione del cliente/fornitore di fatturazione?"))
                    ThrowRemoteEvent(oEventForm)
                    If oEventForm.RetValue = "YES" Then
                        ' Values come from the first returned row only and directly overwrite the
                        ' ABI, CAB, bank descriptions, payment terms and exemption code on the
                        ' header.
                        e.Row("et_abi") = dttTmp.Rows(0).Item("an_abi")
                        e.Row("et_cab") = dttTmp.Rows(0).Item("an_cab")
                        e.Row("et_banc1") = dttTmp.Rows(0).Item("an_banc1")
                        e.Row("et_banc2") = dttTmp.Rows(0).Item("an_banc2")
                        e.Row("et_codpaga") = dttTmp.Rows(0).Item("an_codpag")
                        e.Row("et_codpaga") = dttTmp.Rows(0).Item("an_codpag")
                        e.Row("et_codese") = dttTmp.Rows(0).Item("an_codese")
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_datcons(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim oEventForm As NTSEventArgs

        Try

            'se ci sono dettagli
            If dttEC.Rows.Count > 0 Then
                ' The question is asked only when dttEC holds detail rows. With none, the new date
                ' is simply accepted.
                oEventForm = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 127791956594531250, "Modificare la data di consegna su tutte le righe di questa offerta?"))
                ThrowRemoteEvent(oEventForm)

                If oEventForm.RetValue = "YES" Then
                    ' The delivery date travels as text in the third slot of
                    ' CambioDatiTestataInGriglia.
                    CambioDatiTestataInGriglia(0, "",
                                                e.ProposedValue.ToString,
                                                "",
                                                0,
                                                "")

                End If
            End If


            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_codattp(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim objDs As DataSet = Nothing

        Try
            ' GetAttprevc fills objDs from the company, the proposed activity and the call code
            ' already stored in et_codchia. The activity is therefore checked against the stored
            ' call, not against one being changed in the same edit.
            oCldGsof.GetAttprevc(strDittaCorrente, NTSCStr(e.ProposedValue), NTSCStr(e.Row("et_codchia")), objDs)
            ' An empty ATTPREVC table leads to a message, a rollback to the stored value and a
            ' False return.
            If objDs.Tables("ATTPREVC").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128927482792599246, "Attività associata alla Chiamata inesistente.")))
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Return False
            End If

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_codchia(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' The call code is numeric, so the message shows NTSCInt of the value and ValCodice
            ' gets "N".
            ValCodice(e, "NNCHIAM", "xx_codchia", oApp.Tr(Me, 128927501231947978, "Codice chiamata |" + NTSCInt(e.ProposedValue).ToString + "| non corretto"), "N", Nothing)

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_codoppo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim bRet As Boolean = False
        Dim cRetCampoDaCopiare As String = ""
        Dim dttTmp As New System.Data.DataTable

        Try
            ' Zero clears the description, writing xx_codoppo only when it is not already empty.
            If NTSCInt(e.ProposedValue) = 0 Then
                'codice opportunità a vuoto
                If NTSCStr(e.Row("xx_codoppo")) <> "" Then
                    e.Row("xx_codoppo") = ""
                End If
                Return True
            Else
                ' dttTmp receives the opportunity row, whose op_codlead is read below;
                ' cRetCampoDaCopiare receives the text for xx_codoppo.
                bRet = oCldGsof.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "OPPORTUN", "N", cRetCampoDaCopiare, dttTmp, "", "", "")

                If bRet = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129034383191298828, "Codice opportunità |" + NTSCInt(e.ProposedValue).ToString + "| non corretto")))
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Return False
                Else
                    'controllo se l'opportunità è intestata ad un lead:
                    ' a) se il disable del test è impostato a 1 scrivo solo il codice opportunità e basta
                    ' b) se il disable del test è impostato a 0:
                    '    b1) se sono uguali scrivo solo il codice opportunità
                    '    b2) se sono diversi emetto un messaggio bloccante di errore
                    If NTSCInt(dttTmp.Rows(0).Item("op_codlead")) <> NTSCInt(dttET.Rows(0).Item("et_codlead")) Then
                        'sono diversi
                        If NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "DisableTestOpportunLead", "0", " ", "0")) <> 0 Then
                            ' A lead mismatch is accepted only when DisableTestOpportunLead under
                            ' BSCRGSOF/Opzioni is non-zero. The lead compared comes from
                            ' dttET.Rows(0), not from e.Row. For example, op_codlead 12 against
                            ' et_codlead 0 with the default "0" is refused.
                            e.Row("xx_codoppo") = cRetCampoDaCopiare
                        Else
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129034383316425781, "Codice opportunità |" + NTSCInt(e.ProposedValue).ToString + "| intestata ad un lead diverso dall'intestatario del documento")))
                            ' This refusal rolls ProposedValue back but does not return False;
                            ' execution continues to the final Return True.
                            e.ProposedValue = e.Row(e.Column.ColumnName)
                        End If
                    Else
                        'sono uguali
                        e.Row("xx_codoppo") = cRetCampoDaCopiare
                    End If

                End If

            End If
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            ' dttTmp is emptied on every exit, including after errors.
            dttTmp.Clear()
        End Try
    End Function
    ''' <summary>
    ''' Declared as a Sub, so callers get no accept/refuse result; a rejected code is undone only
    ''' through ProposedValue.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_TESTA_et_codcamp(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim cRetCampoDaCopiare As String = ""
        Dim bRet As Boolean
        Dim nCodice As Integer

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codcamp") = ""
            Else
                nCodice = NTSCInt(e.ProposedValue)
                bRet = oCldGsof.ValCodiceDb(nCodice.ToString, strDittaCorrente, "TABCAMP", "N", cRetCampoDaCopiare, Nothing, "", "", "")
                If bRet = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130033265748537842, "Codice campagna inesistente")))
                    ' The rollback reads et_codcamp, the column being changed, so it restores the
                    ' stored campaign code.
                    e.ProposedValue = e.Row("et_codcamp")
                Else
                    e.Row("xx_codcamp") = cRetCampoDaCopiare
                End If
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub
    Public Overridable Function BeforeColUpdate_TESTA_et_codcrac(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' The activity code is numeric and is validated against "CRACT", with its text going
            ' to xx_codcrac.
            ValCodice(e, "CRACT", "xx_codcrac", oApp.Tr(Me, 128927500983504118, "Codice attività |" + NTSCInt(e.ProposedValue).ToString + "| non corretto"), "N", Nothing)

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

End Class
