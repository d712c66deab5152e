' Column-change handlers for the body rows (CORPO) of an offer document. The
' BeforeColUpdate_CORPO_* functions check a proposed value against the row and the header row
' dttET.Rows(0). When a value is refused, they put the column's current value back into
' e.ProposedValue, so the row keeps its old content. AfterColUpdate_CORPO runs after any body
' change: it marks the document as changed, notifies the UI with remote events and calls a
' per-column AfterColUpdate_CORPO_<column> method found by reflection. When a price-affecting
' column changes, it also recomputes the row's values. Shared flags such as bInSalvataggio,
' bNonValidare, bNoCambioPrezzo and strPrevCelValue decide which of these steps run.
Imports System
Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLU__STD

Imports Microsoft.VisualBasic
'--- namespace nts automatico
    '--- fine namespace automatico

Partial Public Class CLECRGSOF
    Inherits CLE__BASN
    '--------------------------------------------------------------------------------
    '---  dichiaro gli oggetti
    '--------------------------------------------------------------------------------


    '--------------------------------------------------------------------------------
    '--- Dichiarzione delle variabili 
    '--------------------------------------------------------------------------------


    '-----------------------------------------------------------------------------------
    '--- per evitare che venga richiamata la funzione di ricerca promozioni ad ogni riga
    '-----------------------------------------------------------------------------------


    '-----------------------------------------------------------------------------------
    '--- evento di before column update per il campo
    '-----------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_CORPO_ec_codforn(sender As Object, e As DataColumnChangeEventArgs) As Boolean
        Dim rowFornitore As DataRow
        Try
            rowFornitore = Nothing
            ' A zero supplier code means "no supplier": the description column is cleared and the
            ' change is accepted without any lookup.
            If NTSCInt(e.ProposedValue) = 0 Then
                'resetto descrizione
                e.Row("xxo_codforn") = ""
                Return True
            End If

            'carico dati anagrafica
            rowFornitore = GetAnagraRow(NTSCInt(e.ProposedValue.ToString()))
            ' An unknown code is reported to the UI and the stored code is put back, yet the
            ' function still returns True, so callers see the change as handled.
            If rowFornitore Is Nothing Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128932483217663263, "Codice Fornitore |" + NTSCInt(e.ProposedValue).ToString + "| non corretto")))
                e.ProposedValue = e.Row("ec_codforn")
            Else
                ' The master-data row must have an_tipo "F". Any other type, for example a
                ' customer record with the same number, is refused in the same way as a missing
                ' code.
                If NTSCStr(rowFornitore("an_tipo")) <> "F" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128932456078542045, "Codice Fornitore |" + NTSCInt(e.ProposedValue).ToString + "| non corretto")))
                    e.ProposedValue = e.Row("ec_codforn")
                Else
                    ' Only an accepted code fills the read-only description column from an_descr1.
                    e.Row("xxo_codforn") = NTSCStr(rowFornitore("an_descr1"))
                End If
            End If
            Return True
        Catch ex As Exception
            ' When GestErrorCallThrow allows it, the error is rethrown wrapped in an NTSException;
            ' otherwise it is only reported as a remote event and the function ends with the
            ' Boolean default False. The same pattern closes every handler below.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    'INIZIO 14/07
    Public Overridable Function BeforeColUpdate_CORPO_ec_confermato(sender As Object, e As DataColumnChangeEventArgs) As Boolean
        Try
            ' During save the confirmation flags are written by the save logic itself, so none of
            ' the rules below are applied.
            If bInSalvataggio Then Return True

            'non si può togliere la conferma se la riga è evasa
            'non si può confermare una riga non rilasciata in produzione
            If NTSCStr(e.ProposedValue) = "S" Then
                ' Reads row 0 of the header table, so the header must already be loaded. A line
                ' can be confirmed only when the header's et_rilasciato is not "N".
                If NTSCStr(dttET.Rows(0).Item("et_rilasciato")) = "N" Then
                    ' bNonValidareConfRifCorpo silences only the message; the value is still
                    ' reverted and False is returned.
                    If Not bNonValidareConfRifCorpo Then ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128932460871039150, "Non è possibile confermare una riga d'offerta" + vbNewLine + "finchè l'offerta stessa non è rilasciata.")))
                    e.ProposedValue = e.Row("ec_confermato")
                    Return False
                End If

                ' A rejected line (ec_abband "S") cannot be confirmed, because confirmation and
                ' rejection exclude each other.
                If NTSCStr(e.Row("ec_abband")) = "S" Then
                    If Not bNonValidareConfRifCorpo Then ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128932461360273555, "Non è possibile confermare una riga d'offerta" + vbNewLine + "finchè risulta essere rifiutata.")))
                    e.ProposedValue = e.Row("ec_confermato")
                    Return False
                End If
            Else
                ' Any proposed value other than "S" counts as removing the confirmation. This is
                ' refused while the line is marked as evaded (ec_flevas "S").
                If NTSCStr(e.Row("ec_flevas")) = "S" Then
                    If Not bNonValidareConfRifCorpo Then ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128932461508715805, "Non è possibile togliere la conferma ad una riga d'offerta" + vbNewLine + "finchè risulta essere evasa.")))
                    e.ProposedValue = e.Row("ec_confermato")
                    Return False
                End If
                ' Removing the confirmation also clears the confirmation date, which keeps
                ' ec_datconf consistent with the rule enforced by the ec_datconf handler.
                e.Row("ec_datconf") = DBNull.Value
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_datconf(sender As Object, e As DataColumnChangeEventArgs) As Boolean
        Try
            ' Skipped during save, like the confirmation handler.
            If bInSalvataggio Then Return True

            ' Only an explicit "N" blocks the date. A blank or any other value in ec_confermato
            ' lets the date through. The message is shown without checking
            ' bNonValidareConfRifCorpo.
            If NTSCStr(e.Row("ec_confermato")) = "N" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128932483342049407, "Impossibile impostare la data di conferma" + vbNewLine + "se la riga non è confermata.")))
                e.ProposedValue = e.Row("ec_datconf")
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_abband(sender As Object, e As DataColumnChangeEventArgs) As Boolean
        Try
            ' Rejection follows the same order of checks as confirmation: released header first,
            ' then the line's own flags.
            If bInSalvataggio Then Return True

            ' Only setting the rejection is checked; clearing it (any value other than "S") is
            ' always accepted.
            If NTSCStr(e.ProposedValue) = "S" Then
                If NTSCStr(dttET.Rows(0).Item("et_rilasciato")) = "N" Then
                    If Not bNonValidareConfRifCorpo Then ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128932483388772343, "Non è possibile rifiutare una riga d'offerta" + vbNewLine + "finchè l'offerta stessa non è rilasciata.")))
                    e.ProposedValue = e.Row("ec_abband")
                    Return False
                End If

                ' A confirmed line must first lose its confirmation before it can be rejected.
                If NTSCStr(e.Row("ec_confermato")) = "S" Then
                    If Not bNonValidareConfRifCorpo Then ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128932483427057023, "Non è possibile rifiutare una riga d'offerta" + vbNewLine + "finchè risulta essere confermata.")))
                    e.ProposedValue = e.Row("ec_abband")
                    Return False
                End If

                ' An evaded line cannot be rejected.
                If NTSCStr(e.Row("ec_flevas")) = "S" Then
                    If Not bNonValidareConfRifCorpo Then ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128932464577565169, "Non è possibile rifiutare una riga d'offerta" + vbNewLine + "che risulta essere evasa.")))
                    e.ProposedValue = e.Row("ec_abband")
                    Return False
                End If
            Else
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_codmsos(sender As Object, e As DataColumnChangeEventArgs) As Boolean
        Dim rowFornitore As DataRow
        Try
            rowFornitore = Nothing
            ' As with the supplier code, a zero rejection-reason code clears its description and
            ' is accepted unchecked.
            If NTSCInt(e.ProposedValue) = 0 Then
                'resetto descrizione
                e.Row("xxo_codmsos") = ""
                Return True
            End If

            'carico dati anagrafica
            rowFornitore = GetTabmsosRow(NTSCInt(e.ProposedValue.ToString()))
            If rowFornitore Is Nothing Then
                ' An unknown reason code is reported and reverted, and True is still returned.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128932483252041343, "Codice causale rifiuto |" + NTSCInt(e.ProposedValue).ToString + "| non corretto")))
                e.ProposedValue = e.Row("ec_codmsos")
            Else
                e.Row("xxo_codmsos") = NTSCStr(rowFornitore("tb_desmsos"))
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    'FINE 14/07


    '-----------------------------------------------------------------------------------
    '--- evento di before column update per il campo
    '-----------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_CORPO_ec_costo(sender As Object, e As DataColumnChangeEventArgs) As Boolean
        Try
            ' Both cost and markup changes go through CalcolaPrezzoDaCosti, which receives the
            ' event args and so sees the proposed value, not the stored one.
            CalcolaPrezzoDaCosti(e)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    '-----------------------------------------------------------------------------------
    '--- evento di before column update per il campo
    '-----------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_CORPO_ec_perrica(sender As Object, e As DataColumnChangeEventArgs) As Boolean
        Try
            CalcolaPrezzoDaCosti(e)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_prezzo(sender As Object, e As DataColumnChangeEventArgs) As Boolean
        Try
            ' While bNoCambioPrezzo is set, any proposed price is replaced by the current one, so
            ' the column cannot change. The ec_preziva and ec_prezvalc handlers below follow the
            ' same rule.
            If bNoCambioPrezzo Then
                e.ProposedValue = e.Row("ec_prezzo")
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    '-----------------------------------------------------------------------------------
    '--- evento di before column update per il campo
    '-----------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_CORPO_ec_preziva(sender As Object, e As DataColumnChangeEventArgs) As Boolean
        Try
            If bNoCambioPrezzo Then
                e.ProposedValue = e.Row("ec_preziva")
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_prezvalc(sender As Object, e As DataColumnChangeEventArgs) As Boolean
        Try
            If bNoCambioPrezzo Then
                e.ProposedValue = e.Row("ec_prezvalc")
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    '-----------------------------------------------------------------------------------
    '--- evento di before column update per il campo Listino
    '-----------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_CORPO_ec_prelist(sender As Object, e As DataColumnChangeEventArgs) As Boolean
        Try
            ' The list price has its own lock, bNoCambioPrezzoListino, independent of the other
            ' price columns.
            If bNoCambioPrezzoListino Then
                e.ProposedValue = e.Row("ec_prelist")
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Sub AfterColUpdate_CORPO(sender As Object, e As DataColumnChangeEventArgs)
        Dim MiaInfo As Reflection.MethodInfo
        Dim strFunction, strColumn As String

        Try
            ' During unload, or while bNonValidare is set, the method returns at once and skips
            ' even the GestScoVal notification at the end.
            If bInUnload Then Return

            If bNonValidare Then
                Return
            Else
                ' strPrevCelValue holds upper-case column names, each followed by ";". A listed
                ' column has one entry consumed and that change is ignored once. Example:
                ' "EC_QUANT;EC_PREZZO;" with a change to ec_quant becomes "EC_PREZZO;" and the
                ' method returns.
                If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                    strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                    Return
                End If
                ' Any change that gets this far marks the document as modified.
                bHasChangesET = True
                ' The GRIAGG event carries the table and column joined by "§", for example
                ' "CORPO§ec_quant".
                ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
                If bEndEditEC Then
                    e.Row.EndEdit()
                    e.Row.EndEdit()
                End If

                ' The per-column method name is built from the lower-cased column name, e.g.
                ' EC_RIGA gives "AfterColUpdate_CORPO_ec_riga". GetType returns the runtime type,
                ' so subclass overrides are found. Its Boolean result is ignored.
                strFunction = "AfterColUpdate_CORPO_" & e.Column.ColumnName.ToLower
                MiaInfo = Me.GetType().GetMethod(strFunction)
                If MiaInfo Is Nothing = False Then MiaInfo.Invoke(Me, New Object() {sender, e})

                ' While the article code is being validated, the row totals are not recomputed
                ' here.
                If bInValidazCodart = False Then
                    strColumn = e.Column.ColumnName.ToUpper
                    ' Only article, quantity, price, VAT code, the six discounts and the two
                    ' commissions trigger SettaValoriRiga.
                    If strColumn = "EC_CODART" OrElse strColumn = "EC_QUANT" OrElse strColumn = "EC_PREZZO" OrElse strColumn = "EC_CODIVA" OrElse _
                             strColumn = "EC_SCONT1" OrElse strColumn = "EC_SCONT2" OrElse strColumn = "EC_SCONT3" OrElse strColumn = "EC_SCONT4" OrElse _
                             strColumn = "EC_SCONT5" OrElse strColumn = "EC_SCONT6" OrElse strColumn = "EC_PROVV" OrElse strColumn = "EC_PROVV2" Then
                        SettaValoriRiga(e.Row)
                    End If
                End If
            End If

            ' With fewer than two body rows the UI is asked to run GestScoVal after each change
            ' that reaches this point.
            If dttEC.Rows.Count < 2 Then
                ThrowRemoteEvent(New NTSEventArgs("GestScoVal", ""))
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Function AfterColUpdate_CORPO_ec_riga(sender As Object, e As DataColumnChangeEventArgs) As Boolean
        Try
            ' lCrighe keeps the highest line number seen. For example, with lCrighe 30, a new
            ' ec_riga of 40 raises it to 40, while 20 leaves it at 30.
            If lCrighe < NTSCInt(e.ProposedValue) Then lCrighe = NTSCInt(e.ProposedValue)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function AfterColUpdate_CORPO_ec_codart(sender As Object, e As DataColumnChangeEventArgs) As Boolean
        Dim MyArgs As NTSEventArgs
        Try
            ' The standard article handling runs first with all three options off. If it fails,
            ' the promotion lookup is skipped and False is returned.
            If AfterColUpdate_CORPO_ec_codart_STD(sender, e, False, False, False) = False Then
                Return False
            End If
            ' Promotions are looked up only for rows added in this session, not for rows loaded
            ' from the database.
            If e.Row.RowState = DataRowState.Added Then
                ' The check needs promotions enabled and no paste or promotion calculation in
                ' progress. VerificaPresenzaPromozioni is then queried with the current company,
                ' the article code and the header's document date as a short date string.
                If bAbilitaPromozioni AndAlso (Not bInIncollaRiga) AndAlso (Not bInCalcoloPromozioni) AndAlso
                oCldGsof.VerificaPresenzaPromozioni(strDittaCorrente, NTSCStr(e.ProposedValue), NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString) Then
                    ' The event name carries the article code after "LeggiPromo:". The handler's
                    ' RetValue, converted with NTSCInt, becomes the row's promotion code
                    ' ec_codtpro.
                    MyArgs = New NTSEventArgs("LeggiPromo:" & NTSCStr(e.ProposedValue), "")
                    Me.ThrowRemoteEvent(MyArgs)
                    e.Row("ec_codtpro") = NTSCInt(MyArgs.RetValue)
                End If

            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

End Class
'--- namespace nts automatico
'--- fine namespace automatico

'--- fine
'--------------------------------------------------------------------------------
