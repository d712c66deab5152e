' Validates a lead code typed into the header of an offer and, when it is accepted, copies the
' lead's and its linked customer's defaults into the header row. The lead is fetched once into a
' LEADS table, and every later read uses its first row. Rejections reset the proposed value to
' "0", clear the lead descriptions and return False. Messages, yes/no questions and the
' destination zoom go to the interface through ThrowRemoteEvent, and some answers come back
' through shared fields. Module fields such as bInValidaLead, lContoCF, nClscan and nTabling are
' written here for the rest of the class to read.
Option Strict Off
Option Explicit On

Imports System.Math
Imports SytaVan.CLN__STD
Imports <xmlns:ns="EasyLookOrders.xsd">
Imports System.Xml.XPath

Partial Public Class CLECRGSOF
    Inherits CLE__BASN

    '****************************************************************
    'Evento legato alla colonna TESTA.et_codlead
    ''' <summary>
    ''' Evento legato alla colonna TESTA.et_codlead
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function BeforeColUpdate_TESTA_et_codlead(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim cDesc As String = ""
        Dim dsLead As DataSet = Nothing
        Dim dsTotali As DataSet = Nothing
        ' Reused as the output table of two ValCodiceDb lookups (the exemption code and the
        ' destination). Its first row is read only after a lookup returns True.
        Dim dttLetti As New DataTable
        Dim w_NumRecL As Integer
        Dim nCodAgente As Integer
        Dim nCodAgente2 As Integer
        Dim nCodCateg1 As Integer = 0
        Dim nCodCateg2 As Integer = 0
        ' Kept as a variable because the answer to a MSG_YESNO event is read back from this same
        ' object's RetValue after ThrowRemoteEvent returns.
        Dim msgToShow As NTSEventArgs = Nothing
        Dim strRetLeads As String = ""
        Try
            ' bInValidaLead stays True while the lead is being validated, and the Finally block
            ' clears it on every exit, including each early Exit Function. lContoCF is zeroed so
            ' that it holds a customer only when this call sets it from the new lead.
            bInValidaLead = True
            lContoCF = 0
            'se in browse esco subito
            If nStato = CLN__STD.statoFunzione.sLETTURA Then BeforeColUpdate_TESTA_et_codlead = False : Exit Function

            ' The lead's row, with its customer and destination columns, lands in dsLead table
            ' LEADS. An empty table is the only test of validity.
            oCldGsof.GetLeads(strDittaCorrente, e.ProposedValue.ToString, dsLead)
            'recupero la destinazione merce predefinita del LEAD
            If dsLead.Tables("LEADS").Rows.Count = 0 Then
                ' Unknown lead: the user is warned, the column takes "0" instead of the typed
                ' code, and both lead description fields are blanked before the change is refused.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128931633333923020, "Il codice LEAD inserito non è valido.")))
                e.ProposedValue = "0"
                e.Row.Item("xx_lead") = ""
                e.Row.Item("xx_lead1") = ""
                BeforeColUpdate_TESTA_et_codlead = False
                Exit Function
            End If

            DescrizioneLead(e.ProposedValue.ToString)
            ' Verifica Accessi su Lead corrente in caso di Access Code con Moduli CRM
            If bModuloCRM And bIsCRMUser Then
                ' For CRM users the lead code is handed to the ACCESSICR handler through
                ' strAccessiCr, and bAccmod is tested right after with whatever value that leaves.
                ' For all other users, view and modify rights are simply forced to True.
                strAccessiCr = e.ProposedValue.ToString
                ThrowRemoteEvent(New NTSEventArgs("ACCESSICR:", ""))
            Else
                bAccvis = True
                bAccmod = True
            End If
            ' Without modify rights on the lead, the change is refused with the same reset used
            ' for an unknown lead.
            If Not bAccmod Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128931636453509518, "Attenzione!" + vbCrLf + _
                                   "Non consentito inserimento offerta sul lead indicato" + vbCrLf + _
                                   "all'operatore corrente '|" & oApp.User.Nome & "|'" + vbCrLf + _
                                   "Lead non accessibile in modifica dati all'utente corrente.")))
                e.ProposedValue = "0"
                e.Row.Item("xx_lead") = ""
                e.Row.Item("xx_lead1") = ""
                BeforeColUpdate_TESTA_et_codlead = False
                Exit Function
            End If

            ' Defaults are copied only when the code really changes. Retyping the lead already
            ' stored, for example "15" over "15", skips straight to the customer label at the end.
            If Not CLN__STD.NTSCStr(e.ProposedValue) = CLN__STD.NTSCStr(e.Row.Item("et_codlead")) Then
                ' The customer and destination come from the lead. lContoCF mirrors the customer
                ' so that other code can see which account this validation chose.
                e.Row.Item("et_conto") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_conto"))
                lContoCF = CLN__STD.NTSCInt(e.Row.Item("et_conto"))
                e.Row.Item("et_coddest") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_coddest"))
                'inserisco (eventualmente) codice offerta CRM - in questo caso l'oggetto GESTIONE
                e.Row.Item("et_codoppo") = CLN__STD.NTSCInt(strOppoDaGest)

                ' The fixed-block check applies only when the lead is linked to a customer. A
                ' blocked ("B") customer refuses the lead with the usual reset.
                If CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_conto")) <> 0 Then
                    If CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("an_blocco")) = "B" Then
                        e.ProposedValue = "0"
                        e.Row.Item("xx_lead") = ""
                        e.Row.Item("xx_lead1") = ""
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128931791884827850, "Attenzione! Cliente associato al LEAD con blocco fisso: l'inserimento del documento è consentito solo se il cliente verrà sbloccato nell'anagrafica.")))
                        BeforeColUpdate_TESTA_et_codlead = False
                        Exit Function
                    End If
                End If
                ' A new document receives the full set of customer defaults. An existing one only
                ' has its bank details offered and its agents recomputed, in the Else branch
                ' below.
                If bNew Then
                    'imposto il listino CF
                    If Not CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_listino")) = "" Then e.Row.Item("et_listino") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_listino"))
                    If CLN__STD.NTSCInt(e.Row.Item("et_listino")) <> 0 Then
                        If Not oCldGsof.ValCodiceDb(CLN__STD.NTSCStr(e.Row.Item("et_listino")), strDittaCorrente, "TABLIST", "N", strRetLeads, Nothing, "", "", "") Then
                            e.Row.Item("xx_listino") = ""
                        Else
                            e.Row.Item("xx_listino") = strRetLeads
                        End If
                    Else
                        e.Row.Item("xx_listino") = ""
                    End If

                    ' The customer-derived fields (exemption, currency, flags, payment, agents,
                    ' port, bank, notes) are filled only while dttEC has no rows.
                    If dttEC.Rows.Count = 0 Then
                        If CLN__STD.NTSCInt(e.Row.Item("et_conto")) <> 0 Then
                            e.Row.Item("et_codese") = dsLead.Tables("LEADS").Rows(0).Item("an_codese")
                            strRetLeads = ""
                            ' strRetLeads is emptied before each lookup whose return value is
                            ' ignored. A failed lookup then writes an empty description instead of
                            ' the one found by the previous call.
                            oCldGsof.ValCodiceDb(CLN__STD.NTSCStr(e.Row.Item("et_codese")), strDittaCorrente, "TABCIVA", "N", strRetLeads, Nothing, "", "", "")
                            e.Row.Item("xx_codese") = strRetLeads
                            'Messaggio per esenzione scaduta
                            If CLN__STD.NTSCInt(e.Row.Item("et_codese")) <> 0 And Not Trim(CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("an_numdic"))) = "" And Not CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("an_scaddic")) = "" Then
                                If oCldGsof.ValCodiceDb(CLN__STD.NTSCStr(e.Row.Item("et_codese")), strDittaCorrente, "TABCIVA", "N", "", dttLetti, "", "", "") Then
                                    If CLN__STD.NTSCInt(dttLetti.Rows(0).Item("tb_aliq")) = 0 And CLN__STD.NTSCDate(dsLead.Tables("LEADS").Rows(0).Item("an_scaddic")) < CLN__STD.NTSCDate(e.Row.Item("et_datdoc")) Then
                                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128931791854373530, "Attenzione! Sul cliente associato al LEAD è ancora presente un codice di esenzione (|" + CLN__STD.NTSCStr(e.Row.Item("et_codese")) + "|), mentre la data scadenza della dichiarazione intenti (|" + CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("an_scaddic")) + "|) è antecedente alla data del nuovo documento che si stà creando.")))
                                    End If
                                End If
                            End If

                            e.Row.Item("et_valuta") = CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("an_valuta"))

                            ' Anything other than "S" in the customer's flag, including an empty
                            ' value, becomes "N".
                            e.Row.Item("et_flspinc") = CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("an_spinc")) = "S", "S", "N"))

                            e.Row.Item("et_flboll") = CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("an_bolli")) = "S", "S", "N"))
                            ' cerco il tipo pagamento associato all'anagrafica legata al Lead
                            If CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("an_codtpbf")) <> 0 Then e.Row.Item("et_tipobf") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("an_codtpbf"))
                            e.Row.Item("et_codpaga") = oCleComm.LeggiCodpagaCltipb(strDittaCorrente, CLN__STD.NTSCInt(e.Row.Item("et_codpaga")), CLN__STD.NTSCInt(e.Row.Item("et_tipobf")))
                            If CLN__STD.NTSCInt(e.Row.Item("et_codpaga")) = 0 Then e.Row.Item("et_codpaga") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("an_codpag"))
                        End If
                        If CLN__STD.NTSCInt(e.Row.Item("et_codpaga")) = 0 Then e.Row.Item("et_codpaga") = nCodpagapredefinito
                        e.Row.Item("et_coddest") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_coddest"))
                        ' The question appears only when the lead has no default destination, the
                        ' option is on, and IsCodleadWithDestdiv reports alternative destinations
                        ' for the lead's customer.
                        If CLN__STD.NTSCInt(e.Row.Item("et_coddest")) = 0 And bChiediDestInTestata Then
                            If IsCodleadWithDestdiv(CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_conto"))) Then
                                msgToShow = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128940259047343936, "Il LEAD indicato non possiede alcuna destinazione diversa predefinita; provvedere alla selezione?"))
                                ThrowRemoteEvent(msgToShow)
                                If msgToShow.RetValue = "YES" Then
                                    ' The customer is passed to the ZOOMDESTD handler through
                                    ' strBefColConto, and the chosen destination is read back from
                                    ' strBefColCoddest. It is emptied first so that a zoom that
                                    ' picks nothing does not reuse an earlier choice.
                                    strBefColConto = CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_conto"))
                                    strBefColCoddest = ""
                                    ThrowRemoteEvent(New NTSEventArgs("ZOOMDESTD:", ""))
                                    e.Row.Item("et_coddest") = CLN__STD.NTSCInt(strBefColCoddest)
                                End If
                            End If
                        End If
                        If CLN__STD.NTSCInt(e.Row.Item("et_coddest")) > 0 Then
                            ' An agent set on the destination wins over the lead's. For example, a
                            ' destination agent of 0 with a lead agent of 7 gives 7. The two
                            ' category values returned here are not used afterwards.
                            GetAgenteVettoreDaDestdiv(CLN__STD.NTSCInt(e.Row.Item("et_conto")), CLN__STD.NTSCInt(e.Row.Item("et_coddest")), nCodAgente, nCodAgente2, nCodCateg1, nCodCateg2)
                            If nCodAgente > 0 Then
                                e.Row.Item("et_codagen") = nCodAgente
                            Else
                                e.Row.Item("et_codagen") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_agente"))
                            End If
                            If nCodAgente2 > 0 Then
                                e.Row.Item("et_codagen2") = nCodAgente2
                            Else
                                e.Row.Item("et_codagen2") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_agente2"))
                            End If
                        Else
                            e.Row.Item("et_codagen") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_agente"))
                            e.Row.Item("et_codagen2") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_agente2"))
                        End If
                        strRetLeads = ""
                        ' Agent descriptions are resolved from TABCAGE after the agents have been
                        ' decided, whichever branch picked them.
                        oCldGsof.ValCodiceDb(CLN__STD.NTSCStr(e.Row.Item("et_codagen")), strDittaCorrente, "TABCAGE", "N", strRetLeads, Nothing, "", "", "")
                        e.Row.Item("xx_codagen") = strRetLeads
                        strRetLeads = ""
                        oCldGsof.ValCodiceDb(CLN__STD.NTSCStr(e.Row.Item("et_codagen2")), strDittaCorrente, "TABCAGE", "N", strRetLeads, Nothing, "", "", "")
                        e.Row.Item("xx_codagen2") = strRetLeads
                        ' The port code, and its TABPORT description, are taken only when a
                        ' customer is linked.
                        If CLN__STD.NTSCInt(e.Row.Item("et_conto")) <> 0 Then
                            e.Row.Item("et_porto") = CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("an_porto"))
                            strRetLeads = ""
                            oCldGsof.ValCodiceDb(CLN__STD.NTSCStr(e.Row.Item("et_porto")), strDittaCorrente, "TABPORT", "N", strRetLeads, Nothing, "", "", "")
                            e.Row.Item("xx_porto") = strRetLeads
                        End If
                        ' The lead's contact class and language are kept in module fields, and
                        ' nClpran is always zeroed here.
                        nClscan = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_clascon"))
                        nClpran = 0
                        nTabling = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_codling"))

                        ' For new documents the bank coordinates are copied without asking, unlike
                        ' the two update paths below.
                        e.Row.Item("et_abi") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_abi"))
                        e.Row.Item("et_cab") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_cab"))
                        e.Row.Item("et_banc1") = CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_banc1"))
                        e.Row.Item("et_banc2") = CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_banc2"))

                        ' The customer's second note is shown by passing its text inside the event
                        ' name after the "VNoteConto" prefix. Destination notes are looked up in
                        ' DESTDIV, with the customer as an extra key, and only when the lead has
                        ' both a destination and a customer.
                        If strVisNoteConto = "S" Then
                            If Not Trim(CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("an_note2"))) = "" Then
                                ThrowRemoteEvent(New NTSEventArgs("VNoteConto" + CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("an_note2")), ""))
                            End If
                            If Not CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_coddest")) = 0 And _
                                Not CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_conto")) = 0 Then
                                If oCldGsof.ValCodiceDb(CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_coddest")).ToString, _
                                                        strDittaCorrente, _
                                                        "DESTDIV", _
                                                        "N", _
                                                        strRetLeads, _
                                                        dttLetti, _
                                                        CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_conto")).ToString, _
                                                        "", _
                                                        "") Then
                                    If Not Trim(CLN__STD.NTSCStr(dttLetti.Rows(0).Item("dd_note"))) = "" Then
                                        Me.ThrowRemoteEvent(New NTSEventArgs("VNoteContD" & oApp.Tr(Me, 128941030293428941, "NOTE RELATIVE ALLA DESTINAZIONE: |" & CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_coddest")) & " - " & CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("dd_nomdest")) & _
                                                                                                      vbCrLf & "| CLIENTE: |" & CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_conto")) & " - " & CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_descr1")) & vbCrLf & vbCrLf & _
                                                                                                      CLN__STD.NTSCStr(dttLetti.Rows(0).Item("dd_note")) & "|"), ""))
                                    End If
                                End If
                            End If
                        End If
                        ' The two flags are applied in order, so with both on and both notes
                        ' filled, et_note ends up holding le_note2.
                        If bRiportaNote1CF Then
                            If Not Trim(CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_note"))) = "" Then
                                e.Row.Item("et_note") = CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_note"))
                            End If
                        End If
                        If bRiportaNote2CF Then
                            If Not Trim(CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_note2"))) = "" Then
                                e.Row.Item("et_note") = CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_note2"))
                            End If
                        End If
                    Else
                        ' With dttEC already holding rows, only the language is taken, the bank
                        ' details are offered, and both destination codes are reset to 0.
                        nTabling = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_codling"))
                        msgToShow = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128931832617179975, "Inserire sull'offerta corrente l'ABI/CAB del LEAD selezionato?"))
                        ThrowRemoteEvent(msgToShow)
                        If msgToShow.RetValue = "YES" Then
                            e.Row.Item("et_abi") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_abi"))
                            e.Row.Item("et_cab") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_cab"))
                            e.Row.Item("et_banc1") = CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_banc1"))
                            e.Row.Item("et_banc2") = CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_banc2"))
                        End If
                        e.Row.Item("et_coddest") = 0
                        e.Row.Item("et_coddest2") = 0
                    End If
                Else
                    ' Existing document: the bank details are copied only on YES. The agents are
                    ' then recomputed with the same destination-first rule used for new documents.
                    msgToShow = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128931832874724471, "Inserire sull'offerta corrente l'ABI/CAB del LEAD selezionato?"))
                    ThrowRemoteEvent(msgToShow)
                    If msgToShow.RetValue = "YES" Then
                        ' Cod ABI, Cab e Desc Agenzia sono contenuti soltanto se l'Anagrafica ha il Flag "abicab" abilitato ... in caso contrario
                        ' questo Codice e Desc sono sempre presenti nella Clientela propria di ciascun utente Azienda del CRM /EasyLook Suite
                        e.Row.Item("et_abi") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_abi"))
                        e.Row.Item("et_cab") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_cab"))
                        e.Row.Item("et_banc1") = CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_banc1"))
                        e.Row.Item("et_banc2") = CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("le_banc2"))
                    End If
                    If CLN__STD.NTSCInt(e.Row.Item("et_coddest")) > 0 Then
                        GetAgenteVettoreDaDestdiv(CLN__STD.NTSCInt(e.Row.Item("et_conto")), CLN__STD.NTSCInt(e.Row.Item("et_coddest")), nCodAgente, nCodAgente2, nCodCateg1, nCodCateg2)
                        If nCodAgente > 0 Then
                            e.Row.Item("et_codagen") = nCodAgente
                        Else
                            e.Row.Item("et_codagen") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_agente"))
                        End If
                        If nCodAgente2 > 0 Then
                            e.Row.Item("et_codagen2") = nCodAgente2
                        Else
                            e.Row.Item("et_codagen2") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_agente2"))
                        End If
                    Else
                        e.Row.Item("et_codagen") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_agente"))
                        e.Row.Item("et_codagen2") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("le_agente2"))
                    End If
                    oCldGsof.ValCodiceDb(CLN__STD.NTSCStr(e.Row.Item("et_codagen")), strDittaCorrente, "TABCAGE", "N", CLN__STD.NTSCStr(e.Row.Item("xx_codagen")), Nothing, "", "", "")
                    oCldGsof.ValCodiceDb(CLN__STD.NTSCStr(e.Row.Item("et_codagen2")), strDittaCorrente, "TABCAGE", "N", CLN__STD.NTSCStr(e.Row.Item("xx_codagen2")), Nothing, "", "", "")
                End If
                ' The invoicing account is always cleared first, so that a lead whose customer has
                ' none does not inherit the previous lead's value.
                e.Row.Item("et_contfatt") = 0
                e.Row.Item("xx_contfatt") = ""
                If CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("an_contfatt")) <> 0 Then
                    e.Row.Item("et_contfatt") = CLN__STD.NTSCInt(dsLead.Tables("LEADS").Rows(0).Item("an_contfatt"))
                End If
                ' Extra warning when the offer already has body rows, since changing the lead may
                ' leave their payment data inconsistent.
                If Not e.ProposedValue.ToString = CLN__STD.NTSCStr(e.Row.Item("et_codlead")) And dsShared.Tables("CORPO").Rows.Count > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", strMsgCambioDatiTestata + vbCrLf + oApp.Tr(Me, 130153474520895225, "Il cambio del LEAD può comportare incongruità nel tipo pagamento.")))
                End If
                ' The credit and insolvency check runs only when the option is "S", the document
                ' is new and a customer is linked. A block does not refuse the lead: it warns and
                ' sets bEraBloccato for later checks.
                If strContrFidoInsolinInsOrd = "S" And Not e.ProposedValue.ToString = CLN__STD.NTSCStr(e.Row.Item("et_codlead")) And bNew And Not CLN__STD.NTSCInt(e.Row.Item("et_conto")) = 0 Then
                    Dim bBlocco As Boolean = False
                    CheckFidoInsol(False, CLN__STD.NTSCInt(dttET.Rows(0).Item("et_conto")), dttET, bBlocco)
                    If bBlocco Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128931791182660554, "Blocco cliente associato al LEAD: Inserimento possibile ma conferma dell'offerta impossibile, se non sarà sbloccato nel frattempo!!! ")))
                        bEraBloccato = True
                    End If
                End If
            End If
            ' The customer label is rebuilt on every accepted path, including a retyped, unchanged
            ' lead.
            If CLN__STD.NTSCInt(e.Row.Item("et_conto")) = 0 Then
                e.Row.Item("xx_conto") = "Nessun Cliente associato a questo LEAD"
            Else
                e.Row.Item("xx_conto") = "Cliente: " + CLN__STD.NTSCStr(e.Row.Item("et_conto")) + " - " + CLN__STD.NTSCStr(dsLead.Tables("LEADS").Rows(0).Item("an_descr1"))
            End If
            BeforeColUpdate_TESTA_et_codlead = True
        Catch ex As Exception
            ' When GestErrorCallThrow says so, the error is rethrown as NTSException. Otherwise it
            ' is reported through an event, and the function returns its default of False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Exit Function
        Finally
            ' Runs on every exit, so the validation flag never stays set after a refusal or an
            ' error.
            bInValidaLead = False
        End Try
    End Function

End Class
