' Validates and fills the header row of a document one column at a time, running before each
' column change. Each handler checks the proposed code against a lookup table through ValCodiceDb
' or ValCodice, writes the matching description into an xx_ column, and copies dependent defaults
' into other et_ columns. A rejected value is undone by writing the row's current value back into
' e.ProposedValue and returning False. Messages reach the interface through ThrowRemoteEvent, and
' yes/no answers come back in RetValue. The customer handler stores dttEt_conto and lContoCF,
' which the destination and document-type handlers read later, so the customer should be set
' first.
Imports System
Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__LOG
Imports SytaVan.CLS__CPULIB
Imports SytaVan.CLE__CLDBASE
Imports SytaVan.CLE__APP
Imports SytaVan.CLDPABOLL
Imports SytaVan.CLSPACOMM
Imports SytaVan.CLEPACOMM
Imports SytaVan.CLSPABOLL
Imports SytaVan.CLSPACLIFO
Imports SytaVan.CLELBMENU

Partial Public Class CLEPABOLL
    Inherits CLE__BASN

#Region " Business Logic "
    ''' <summary>
    ''' Handles a change of customer code: zero clears the customer, and any other code must exist
    ''' in ANAGRAC before the header is refilled from that record.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_conto(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim dtt As New DataTable
        Dim bReturn As Boolean = False
        Dim strMsg As String = ""
        Dim strMsgDestRif As String = ""
        Dim strXxconto As String = ""
        Dim rTmp As NTSEventArgs
        Try
            ' Zero empties dttEt_conto as well as the description, so the destination handler
            ' skips its price-list lookup until a customer is chosen again.
            If NTSCInt(e.ProposedValue) = 0 Then
                dttEt_conto = New DataTable
                e.Row("xx_conto") = ""
                e.Row("xx_tipo") = ""
                Return True
            End If
            ' A code counts as invalid when the lookup fails or returns no rows; restoring
            ' ProposedValue keeps the previous customer in the column.
            If Not ocldBase.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ANAGRAC", "N", strXxconto, dttEt_conto) OrElse dttEt_conto Is Nothing OrElse dttEt_conto.Rows.Count <= 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 130735608551375485, "Codice |" & NTSCInt(e.ProposedValue).ToString & "| non è un codice cliente valido.")))
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                Return False
            End If

            ' The generic private account is accepted only when et_tipork is "5"; when lConclpriv
            ' is 0 this check never applies.
            If Me.lConclpriv = NTSCInt(e.ProposedValue) And Me.lConclpriv <> 0 Then
                If e.Row.Item("et_tipork").ToString <> "5" Then
                    ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128661966561718750, "Il codice del conto privato generico '|" & lConclpriv & "|' è utilizzabile solo su documenti di tipo 'Corrispettivo'")))
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    Return False
                End If
            End If

            e.Row("xx_conto") = strXxconto
            ' Remembered for the et_coddest and et_tipobf handlers, which filter destinations and
            ' payment codes by this customer.
            lContoCF = NTSCInt(e.ProposedValue)
            e.Row("xx_tipo") = dttEt_conto.Rows(0).Item("an_tipo").ToString
            ' Builds a three-line block, e.g. "descr1 descr2", then "indir", then "cap citta
            ' (prov)   (stato)", joined with CR+LF pairs.
            e.Row("xx_conto") = dttEt_conto.Rows(0).Item("an_descr1").ToString & " " & dttEt_conto.Rows(0).Item("an_descr2").ToString & Chr(13) & Chr(10) & dttEt_conto.Rows(0).Item("an_indir").ToString & Chr(13) & Chr(10) & dttEt_conto.Rows(0).Item("an_cap").ToString & " " & dttEt_conto.Rows(0).Item("an_citta").ToString & " (" & dttEt_conto.Rows(0).Item("an_prov").ToString & ")   (" & dttEt_conto.Rows(0).Item("an_stato").ToString & ")"
            lAgControp = NTSCInt(dttEt_conto.Rows(0).Item("an_agcontrop"))
            ' Stays False while the header is being filled from the customer record and is set
            ' back to True once the destination has been copied.
            bEndEditET = False

            ' Clearing the destination first means the price-list lookup below, which reads
            ' et_coddest, works on the customer alone.
            e.Row("et_coddest") = 0
            ' An empty VAT number marks a private customer, who gets nCodrtacp; that replacement
            ' happens only when both codes are non-zero and they differ.
            If NTSCStr(dttEt_conto.Rows(0).Item("an_pariva")) = "" Then
                If Me.nCodrtacp <> 0 And NTSCInt(e.Row("et_codrtac")) <> 0 Then
                    If NTSCInt(e.Row("et_codrtac")) <> Me.nCodrtacp Then
                        ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129689610540913684, "Attenzione: per il cliente selezionato normalmente dovrebbe essere " & vbCrLf & "utilizzato un tipo di assogettamento ritenuta d'acconto diverso. " & vbCrLf & "Verrà impostato quello riservato ai clienti privati.")))
                        e.Row("et_codrtac") = Me.nCodrtacp
                    End If
                End If
            Else
                ' For a customer with a VAT number, nCodrtac is applied whenever it is set and
                ' differs; a zero current code is replaced without a message.
                If NTSCInt(e.Row("et_codrtac")) <> Me.nCodrtac And Me.nCodrtac <> 0 Then
                    If NTSCInt(e.Row("et_codrtac")) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129689611502651380, "Attenzione: per il cliente selezionato normalmente dovrebbe essere " & vbCrLf & "utilizzato un tipo di assogettamento ritenuta d'acconto diverso. " & vbCrLf & "Verrà impostato quello NON riservato ai clienti privati.")))
                    End If
                    e.Row("et_codrtac") = Me.nCodrtac
                End If
            End If

            ' Fills the company code linked to the customer's registry entry; an empty result is
            ' stored as a single space.
            If NTSCInt(dttEt_conto.Rows(0).Item("an_codanag")) <> 0 Then
                e.Row("et_dittcli") = oCldBoll.GetCodditFromCodanag(NTSCInt(dttEt_conto.Rows(0).Item("an_codanag")))
                If NTSCStr(e.Row("et_dittcli")) = "" Then e.Row("et_dittcli") = " "
            End If

            ' New documents take all commercial defaults (price list, charges, bank, document
            ' type, payment) from the customer record.
            If bNew Then
                'Rif.20368
                nClscan = NTSCInt(dttEt_conto.Rows(0).Item("an_clascon"))
                nTabling = NTSCInt(dttEt_conto.Rows(0).Item("an_codling"))
                e.Row("et_listino") = CType(Me.oCleComm, CLELBMENU).RitornaListinoDaAnagraDestdiv(strDittaCorrente, NTSCInt(dttEt_conto.Rows(0).Item("an_conto")), NTSCInt(e.Row("et_coddest")))

                e.Row("et_flspinc") = dttEt_conto.Rows(0).Item("an_spinc")
                e.Row("et_flboll") = dttEt_conto.Rows(0).Item("an_bolli")
                e.Row("et_codese") = dttEt_conto.Rows(0).Item("an_codese")
                e.Row("et_flspegen") = dttEt_conto.Rows(0).Item("an_vuoti")
                e.Row("et_abi") = dttEt_conto.Rows(0).Item("an_abi")
                e.Row("et_cab") = dttEt_conto.Rows(0).Item("an_cab")
                e.Row("et_banc1") = dttEt_conto.Rows(0).Item("an_banc1")
                e.Row("et_banc2") = dttEt_conto.Rows(0).Item("an_banc2")
                e.Row("et_codbanc") = dttEt_conto.Rows(0).Item("an_codbanc")
                ' The document type is overwritten only when the customer has one of its own;
                ' otherwise the current et_tipobf is kept and used for the payment lookup.
                If NTSCInt(dttEt_conto.Rows(0).Item("an_codtpbf")) <> 0 Then e.Row("et_tipobf") = NTSCInt(dttEt_conto.Rows(0).Item("an_codtpbf"))
                e.Row("et_codpaga") = 0
                ' The payment code is reset, then looked up for this customer and document type; a
                ' result of 0 falls back to the customer's an_codpag.
                e.Row("et_codpaga") = CType(Me.oCleComm, CLELBMENU).LeggiCodpagaCltipb(strDittaCorrente, NTSCInt(e.ProposedValue), NTSCInt(e.Row("et_tipobf")))
                If NTSCInt(e.Row("et_codpaga")) = 0 Then e.Row("et_codpaga") = dttEt_conto.Rows(0).Item("an_codpag").ToString
            Else
                ' On an existing document the bank data is copied silently while duplicating, and
                ' otherwise only after the user answers YES.
                If bInDuplicadoc Then
                    e.Row("et_abi") = dttEt_conto.Rows(0).Item("an_abi")
                    e.Row("et_cab") = dttEt_conto.Rows(0).Item("an_cab")
                    e.Row("et_banc1") = dttEt_conto.Rows(0).Item("an_banc1")
                    e.Row("et_banc2") = dttEt_conto.Rows(0).Item("an_banc2")
                    e.Row("et_codbanc") = dttEt_conto.Rows(0).Item("an_codbanc")
                Else
                    rTmp = New NTSEventArgs("MSG_YESNO", Me.oApp.Tr(Me, 128661998924218750, "Inserire sul documento corrente l'ABI/CAB del cliente selezionato?"))
                    ThrowRemoteEvent(rTmp)
                    If rTmp.RetValue = "YES" Then
                        e.Row("et_abi") = dttEt_conto.Rows(0).Item("an_abi")
                        e.Row("et_cab") = dttEt_conto.Rows(0).Item("an_cab")
                        e.Row("et_banc1") = dttEt_conto.Rows(0).Item("an_banc1")
                        e.Row("et_banc2") = dttEt_conto.Rows(0).Item("an_banc2")
                        e.Row("et_codbanc") = dttEt_conto.Rows(0).Item("an_codbanc")
                    End If
                End If
            End If

            ' Applies the customer's default destination after all other defaults are in place.
            e.Row("et_coddest") = NTSCInt(dttEt_conto.Rows(0).Item("an_destin"))
            bEndEditET = True

            If bNew Then
                ' When the customer has no default destination but has alternate destinations, a
                ' "ChiediDest" request is queued so the user can be asked to pick one.
                If NTSCInt(e.Row("et_coddest")) = 0 And bChiediDestInTestata Then
                    If CType(Me.oCldBoll, CLDPABOLL).IsContoWithDestdiv(strDittaCorrente, NTSCInt(dttEt_conto.Rows(0).Item("an_conto"))) Then strMsg += "ChiediDest|"
                End If
                If strVisNoteConto = "S" Then If dttEt_conto.Rows(0).Item("an_note2").ToString <> "" Then strMsg += "VNoteConto:" & dttEt_conto.Rows(0).Item("an_note2").ToString & "|"
                ' If both note flags are set, an_note2 wins because it is written last.
                If bRiportaNote1CF Then e.Row("et_note") = dttEt_conto.Rows(0).Item("an_note").ToString
                If bRiportaNote2CF Then e.Row("et_note") = dttEt_conto.Rows(0).Item("an_note2").ToString
            End If
            If strMsg <> "" Then ThrowRemoteEvent(New NTSEventArgs(strMsg.Substring(0, strMsg.Length - 1), ""))

            ' Clears the et_an fields so the header keeps no name or address from an earlier
            ' customer.
            e.Row("et_andescr1") = ""
            e.Row("et_andescr2") = ""
            e.Row("et_anindir") = ""
            e.Row("et_ancitta") = ""
            e.Row("et_ancap") = ""
            e.Row("et_anprov") = ""
            e.Row("et_ancodfis") = ""

            Return True
        Catch ex As Exception
            ' Depending on GestErrorCallThrow, the error is either raised as NTSException or sent
            ' to the interface; in the second case the function ends without an explicit return
            ' value.
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(GestError(ex, Me, , Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , Me.oApp.InfoError)))
        Finally
            ' Only the local table is cleared; dttEt_conto stays filled for the other handlers.
            dtt.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Handles a change of alternate destination, which is checked against DESTDIV for the current
    ''' customer and sets the price list that goes with it.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_coddest(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim strXx_coddest As String = ""
        Dim bReturn As Boolean = False
        Dim dtt As New DataTable
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_coddest") = ""
                ' Once line data exists (dttEC has rows and bEndEditEC is set), any destination
                ' change outside duplication warns the user with strMsgCambioDatiTestata.
                If bEndEditEC And dttEC.Rows.Count > 0 And Me.bInDuplicadoc = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", strMsgCambioDatiTestata))
                End If
            Else
                ' The lookup is filtered by lContoCF, so a valid destination code is still
                ' rejected while no customer is set; only the row count decides the outcome.
                bReturn = CType(Me.oCldBoll, CLDPABOLL).ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "DESTDIV", "N", strXx_coddest, dtt, lContoCF.ToString)
                If dtt.Rows.Count = 0 Then
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127791222103750000, "Codice destinazione diversa inesistente (oppure codice cliente/fornitore non impostato)")))
                    Return False
                End If

                e.Row("xx_coddest") = strXx_coddest
                If bEndEditEC And dttEC.Rows.Count > 0 And Me.bInDuplicadoc = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", strMsgCambioDatiTestata))
                End If
                'Rif.20389
                If NTSCInt(e.ProposedValue) <> 0 And lContoCF <> 0 And strVisNoteConto = "S" And bNew Then
                    If CType(Me.oCldBoll, CLDPABOLL).ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "DESTDIV", "N", "", dtt, lContoCF.ToString) Then
                        If dtt.Rows.Count > 0 Then
                            ' Sent as a "VNoteContD:" token, parallel to the customer's
                            ' "VNoteConto:" token.
                            If NTSCStr(dtt.Rows(0).Item("dd_note")).Trim <> "" Then ThrowRemoteEvent(New NTSEventArgs("VNoteContD:" & dtt.Rows(0).Item("dd_note").ToString, ""))
                        End If
                    End If
                End If
            End If
            ' Runs for every accepted value, including zero, when the customer data is loaded, so
            ' clearing the destination brings back the customer's own price list.
            If dttEt_conto IsNot Nothing AndAlso dttEt_conto.Rows.Count > 0 Then
                e.Row("et_listino") = CType(Me.oCleComm, CLELBMENU).RitornaListinoDaAnagraDestdiv(strDittaCorrente, NTSCInt(dttEt_conto.Rows(0).Item("an_conto")), NTSCInt(e.ProposedValue))
            End If
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(GestError(ex, Me, , Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , Me.oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Handles a change of document type: it sets the cost centre and counterpart from the TPBF
    ''' table entry and then re-reads the payment code for this type.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_tipobf(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim dttL As New DataTable
        Try
            Me.ValCodice(e, "TPBF", "xx_tipobf", Me.oApp.Tr(Me, 127792254788750000, "Tipo bolla/fattura |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N", dttL)
            If dttL.Rows.Count > 0 Then
                e.Row("et_codcena") = dttL.Rows(0).Item("tb_vcodcen")
                ' When tb_new506 is "S" the counterpart comes from the table; in every other case
                ' it comes from lPeveContro.
                If dttL.Rows(0).Item("tb_new506").ToString.ToUpper = "S" Then
                    e.Row("et_controp") = dttL.Rows(0).Item("tb_tcontro")
                Else
                    e.Row("et_controp") = Me.lPeveContro
                End If
            End If
            'imposta codice pagamento in base al tipo destinatario fatture
            If lContoCF <> 0 Then
                Dim nCodpaga As Integer = CType(oCleComm, CLELBMENU).LeggiCodpagaCltipb(Me.strDittaCorrente, NTSCInt(lContoCF), NTSCInt(e.ProposedValue))
                If nCodpaga <> 0 Then e.Row("et_codpaga") = nCodpaga
            End If
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(GestError(ex, Me, , Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , Me.oApp.InfoError)))
        Finally
            dttL.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Handles a change of recurring cause, which is checked against TABCAUS for the year in
    ''' et_annoc, so a change of year can make the same code invalid.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_codcaus(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim strXx_codcaus As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codcaus") = ""
                Return True
            End If

            If Not CType(Me.oCldBoll, CLDPABOLL).ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAUS", "N", strXx_codcaus, Nothing, NTSCStr(e.Row("et_annoc"))) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 129690168118411196, "Il codice Causale ricorrente inserito non è valido per l'anno |" & NTSCStr(e.Row("et_annoc")) & "|")))
                Return False
            End If
            e.Row("xx_codcaus") = strXx_codcaus
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(GestError(ex, Me, , Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , Me.oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Handles a change of withholding-tax type; the description and both percentages always follow
    ''' the code, and zero resets both percentages to 0.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_codrtac(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim dtt As New DataTable
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codrtac") = ""
                e.Row("et_perrite") = 0
                e.Row("et_percomp") = 0
                Return True
            End If

            ' On failure the old code is restored, so the percentages already on the row stay
            ' consistent with it.
            If Not CType(Me.oCldBoll, CLDPABOLL).ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABRTAC", "N", "", dtt) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 129690169136852990, "Tipo assoggettamento ritenuta d'acconto")))
                Return False
            End If
            e.Row("xx_codrtac") = NTSCStr(dtt.Rows(0).Item("tb_desrtac"))
            e.Row("et_perrite") = NTSCDec(dtt.Rows(0).Item("tb_perrite"))
            e.Row("et_percomp") = NTSCDec(dtt.Rows(0).Item("tb_percomp"))
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(GestError(ex, Me, , Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , Me.oApp.InfoError)))
        Finally
            dtt.Clear()
        End Try
    End Function
#End Region

End Class
