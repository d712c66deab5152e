' Validates and carries out whole-contract operations: it checks the header billing period against
' the renewals, deletes a contract, and builds a new contract from an existing one, either as a
' copy or as a replacement. Each operation reads the source contract through oCldGsco queries into
' a scratch DataSet. Blocking conditions and confirmation questions go out through
' ThrowRemoteEvent, and the user's answer is read back from RetValue. The copy and replacement
' paths both trim the passed DataSet to the single renewal chosen in nIdRin, stamp user and time,
' point dsShared at it, and only then call Salva. lSecoNumcontr and lNumcontrDaDupl are read here
' but never set, so they must hold the target and source numbers before these methods are called.
Imports SytaVan.CLN__STD
Imports System.Data.Common
Imports System.Data.OleDb
Partial Public Class CLECSGSCO
    Inherits CLE__BASE

    'TAB BATCH MODIFICA  ----------------------------

    'TAB DUPLICA O SOSTITUISCI

    'Variabile di controllo concorrenza

    Public Overridable Function ControllaDurataTestata(ByVal e As System.Data.DataColumnChangeEventArgs, ByVal dtrTmp As DataRow, ByRef bInAggiornamento As Boolean) As Boolean
        '------------------------------------------------------------------------------------------------------------------------------------------
        'Durante l'inserimento controlla che il periodo, nel caso di contratto senza scadenza, non sia inferiore o non siano differenziati 
        'rispetto a quello dei rinnovi
        '------------------------------------------------------------------------------------------------------------------------------------------
        Dim nValuePeriodo As String = ""
        ' Returns True when the billing period fits every renewal in dsShared's NNRINNOVI table,
        ' and False after a warning otherwise. When an error is reported rather than rethrown, the
        ' function falls through and returns the Boolean default, False.
        Try
            ' From a column-change event the proposed value is checked, because the row still
            ' holds the old one. Without an event the period is read from dtrTmp's nnc_durata
            ' column.
            If Not e Is Nothing Then
                nValuePeriodo = e.ProposedValue.ToString
            Else
                nValuePeriodo = NTSCStr(dtrTmp("nnc_durata"))
            End If
            ' A header period of A skips the comparison, so any renewal period is accepted.
            If nValuePeriodo = "A" Then
                Return True
            End If
            Dim bTrovatoDiverso As Boolean = False
            Dim nI As Integer
            Dim dtrT As DataRow
            ' Stops at the first conflicting renewal. An empty NNRINNOVI table leaves
            ' bTrovatoDiverso False, so the check passes.
            For nI = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
                dtrT = dsShared.Tables("NNRINNOVI").Rows(nI)
                ' A renewal period of A conflicts with any header period, since a header of A
                ' already returned above.
                If NTSCStr(dtrT("nnr_periodfc")) = "A" Then
                    bTrovatoDiverso = True
                    Exit For
                End If
                ' Each header period lists the renewal codes it rejects. Header codes not listed,
                ' and renewal codes not named under a case, pass. For example, header T with a
                ' renewal B is flagged, while header M with a renewal S passes.
                Select Case nValuePeriodo
                    Case "S" 'Semestrale
                        If NTSCStr(dtrT("nnr_periodfc")) = "R" Then
                            bTrovatoDiverso = True
                            Exit For
                        End If
                    Case "Q" 'Quadrimestrale
                        If NTSCStr(dtrT("nnr_periodfc")) = "U" Or NTSCStr(dtrT("nnr_periodfc")) = "T" Then
                            bTrovatoDiverso = True
                            Exit For
                        End If
                    Case "T" 'Trimestrale
                        If NTSCStr(dtrT("nnr_periodfc")) = "U" Or NTSCStr(dtrT("nnr_periodfc")) = "R" Or NTSCStr(dtrT("nnr_periodfc")) = "B" Then
                            bTrovatoDiverso = True
                            Exit For
                        End If
                    Case "B" 'Bimestrale
                        If NTSCStr(dtrT("nnr_periodfc")) = "U" Or NTSCStr(dtrT("nnr_periodfc")) = "R" Or NTSCStr(dtrT("nnr_periodfc")) = "T" Then
                            bTrovatoDiverso = True
                            Exit For
                        End If
                    Case "M" 'Mensile
                        If NTSCStr(dtrT("nnr_periodfc")) = "U" Or NTSCStr(dtrT("nnr_periodfc")) = "R" Or NTSCStr(dtrT("nnr_periodfc")) = "T" Or NTSCStr(dtrT("nnr_periodfc")) = "B" Then
                            bTrovatoDiverso = True
                            Exit For
                        End If
                End Select
                dtrT = Nothing
            Next
            ' One conflicting renewal is enough to reject. The message is passed through oApp.Tr
            ' with its message id before being raised.
            If bTrovatoDiverso = True Then
                Dim strMessage As String = "Attenzione!" & vbCrLf & "Nel rinnovo contratto è stato indicato un periodo di fatturazione canone superiore o non valido rispetto a quello di testata."
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435566273709966, strMessage)))
                Return False
            End If
            Return True
        Catch objEx As System.Exception
            ' GestErrorCallThrow decides whether the error is rethrown to the caller as
            ' NTSException or only raised as an event. Every method here closes with this same
            ' pattern.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function


    ''' <summary>
    ''' Deletes contract lSecoNumcontr after two gates: the timestamp read with the contract must
    ''' still match the current one, and the user must confirm if billed renewals exist. Returns
    ''' True only after the delete call has been made.
    ''' </summary>
    Public Overridable Function CancellaContratto() As Boolean
        '---------------------------------------------------------------------------------------------------
        'Cancella il Contratto con il relativo rinnovo
        '---------------------------------------------------------------------------------------------------
        Dim oEvent As NTSEventArgs
        Dim strMessage As String
        Dim dsT As DataSet = Nothing

        Try
            ' A TimeStamp() different from dtTimeStamp means another user or session changed the
            ' contract after it was read, so deletion is refused.
            If dtTimeStamp <> TimeStamp() Then
                strMessage = "Il contratto che si cerca di eliminare è stato modificato da un altro utente o sessione." & vbCrLf & "E' possibile solo ripristinare."
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129437064178109707, strMessage)))
                Return False
            End If

            ' dsT is filled by reference with this contract's billed renewals, and any row there
            ' triggers the confirmation question.
            oCldGsco.ControlloRinnoviFatt(strDittaCorrente, lSecoNumcontr, dsT)
            If dsT.Tables("NNRINNOVI").Rows.Count > 0 Then
                strMessage = "Attenzione! Il contratto ha rinnovi fatturati. Confermi comunque la cancellazione?"
                oEvent = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 129996920508645777, strMessage))
                Me.ThrowRemoteEvent(oEvent)
                ' Only an answer of NO stops the deletion; any other RetValue goes on to the
                ' delete call.
                If oEvent.RetValue = "NO" Then
                    Return False
                End If
            End If

            oCldGsco.CancellaContratto(strDittaCorrente, lSecoNumcontr, Nothing)
            Return True
        Catch objEx As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Turns the DataSet loaded from contract lNumcontrDaDupl into new contract lSecoNumcontr,
    ''' keeping one renewal and its movements, then asks for confirmation and saves. dsGsco is
    ''' changed in place and also becomes dsShared.
    ''' </summary>
    Public Overridable Function DuplicaContratto(ByRef dsGsco As DataSet) As Boolean
        '-----------------------------------------------------------------------------------------------------------------
        'Duplica un contratto.
        '-----------------------------------------------------------------------------------------------------------------
        Dim dsT As DataSet = Nothing
        Dim oEvent As NTSEventArgs
        Dim dtrT As DataRow
        Dim strMessage As String
        Dim n As Integer = 0
        Dim nContr As Integer
        Dim strDescrCr As String = ""
        Dim strDtStip As String = ""
        Dim strClifor As String = ""
        Dim nI As Integer = 0

        Try
            ' Only a principal contract may be copied, so an empty NNCONTRAS result ends the
            ' operation with a message. Otherwise the first row supplies the counterpart data
            ' shown in the final summary.
            oCldGsco.GetContrattoPrincipale(strDittaCorrente, lNumcontrDaDupl, dsT)
            If dsT.Tables("NNCONTRAS").Rows.Count = 0 Then
                strMessage = "Attenzione!" & vbCrLf & "Il tipo di contratto selezionato NON " & ChrW(232) & " 'Principale'." & vbCrLf & "Operazione annullata."
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129437111364292515, strMessage)))
                Return False
            Else
                nContr = NTSCInt(dsT.Tables("NNCONTRAS").Rows(0)("nnc_conto"))
                strDescrCr = NTSCStr(dsT.Tables("NNCONTRAS").Rows(0)("an_descr1"))
                strDtStip = NTSCStr(dsT.Tables("NNCONTRAS").Rows(0)("nnc_datastip"))
                strClifor = NTSCStr(dsT.Tables("NNCONTRAS").Rows(0)("nnc_clifor"))
            End If

            ' The renewal to keep comes from GetContrattoChiuso, falling back to
            ' GetContrattoUltimoChiuso when that returns no rows. If neither returns a row, the
            ' method returns False without any message.
            oCldGsco.GetContrattoChiuso(strDittaCorrente, lNumcontrDaDupl, dsT)

            If dsT.Tables("NNRINNOVI").Rows.Count = 0 Then
                oCldGsco.GetContrattoUltimoChiuso(strDittaCorrente, lNumcontrDaDupl, dsT)
            End If

            If dsT.Tables("NNRINNOVI").Rows.Count > 0 Then
                nIdRin = NTSCInt(dsT.Tables("NNRINNOVI").Rows(0)("nnr_rinnid"))
            Else
                Return False
            End If


            ' The contract number and the principal-contract number both get the new number, so
            ' the copy is its own principal.
            dsGsco.Tables("NNCONTRAS").Rows(0)("nnc_numcontr") = lSecoNumcontr
            dsGsco.Tables("NNCONTRAS").Rows(0)("nnc_ncontrpr") = lSecoNumcontr


            'toglie i rinnovi non costituiti dal rinnovo originario,
            For n = 0 To dsGsco.Tables("NNRINNOVI").Rows.Count - 1
                ' Rows of the kept renewal are moved to the new contract number, and every other
                ' renewal row is marked for deletion.
                If NTSCInt(dsGsco.Tables("NNRINNOVI").Rows(n)("nnr_rinnid")) = nIdRin Then
                    dsGsco.Tables("NNRINNOVI").Rows(n)("nnr_numcontr") = lSecoNumcontr
                Else
                    dsGsco.Tables("NNRINNOVI").Rows(n).Delete()
                End If
            Next n

            For n = 0 To dsGsco.Tables("NNMOVCTRA").Rows.Count - 1
                ' Movements follow the same rule through their own nnr_rinnid, so only movements
                ' of the kept renewal survive.
                If NTSCInt(dsGsco.Tables("NNMOVCTRA").Rows(n)("nnr_rinnid")) = nIdRin Then
                    dsGsco.Tables("NNMOVCTRA").Rows(n)("nnr_numcontr") = lSecoNumcontr
                Else
                    dsGsco.Tables("NNMOVCTRA").Rows(n).Delete()
                End If
            Next n

            'TAB GENERALI

            dsGsco.Tables("NNCONTRAS").Rows(0)("nnc_cup") = DBNull.Value
            ' nnc_cup, nnc_cig and nnc_riferimpa are cleared so the copy does not inherit these
            ' values from the source contract.
            dsGsco.Tables("NNCONTRAS").Rows(0)("nnc_cig") = DBNull.Value
            dsGsco.Tables("NNCONTRAS").Rows(0)("nnc_riferimpa") = DBNull.Value

            ' Commits the deletions before the stamping loops run. Writing to a row still in the
            ' Deleted state would throw.
            dsGsco.AcceptChanges()

            ' Every remaining row gets the current time and the user name in its last-update
            ' columns.
            For n = 0 To dsGsco.Tables("NNCONTRAS").Rows.Count - 1
                dsGsco.Tables("NNCONTRAS").Rows(n)("nnc_ultagg") = Now()
                dsGsco.Tables("NNCONTRAS").Rows(n)("nnc_opnome") = oApp.User.Nome
            Next n
            For n = 0 To dsGsco.Tables("NNRINNOVI").Rows.Count - 1
                dsGsco.Tables("NNRINNOVI").Rows(n)("nnr_ultagg") = Now()
                dsGsco.Tables("NNRINNOVI").Rows(n)("nnr_opnome") = oApp.User.Nome
            Next n

            For n = 0 To dsGsco.Tables("NNMOVCTRA").Rows.Count - 1
                dsGsco.Tables("NNMOVCTRA").Rows(n)("nnr_ultagg") = Now()
                dsGsco.Tables("NNMOVCTRA").Rows(n)("nnr_opnome") = oApp.User.Nome
            Next n

            ' The second AcceptChanges leaves every row Unchanged. After it, dsShared refers to
            ' the same DataSet object as dsGsco, not a copy.
            dsGsco.AcceptChanges()
            dsShared = dsGsco

            'Visualizzo il "BOX" riepilogativo e chiedo conferma per la duplicazione
            strMessage = _
                      "Creazione nuovo contratto n. '" & _
                      NTSCStr(lSecoNumcontr) & _
                      "'" & vbCrLf & _
                      "dal contratto n. '" & _
                      NTSCStr(lNumcontrDaDupl) & _
                      "' stipulato il " & _
                      NTSCDate(strDtStip) & vbCrLf & _
                      "con il " & _
                      NTSCStr(IIf(strClifor = "C", "Cliente", "Fornitore")) & _
                      " '" & _
                      NTSCStr(nContr) & _
                      "' - " & _
                      strDescrCr & vbCrLf & _
                      "Procedere?"

            ' The summary shows both contract numbers, the stipulation date and the counterpart.
            ' The counterpart is labelled Cliente when nnc_clifor is C and Fornitore for any other
            ' value. Only an answer of NO cancels.
            oEvent = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128473835841698662, strMessage))
            Me.ThrowRemoteEvent(oEvent)
            If oEvent.RetValue = "NO" Then
                Return False
            End If

            ' Salva runs with dsShared already pointing at the trimmed data. A failed save returns
            ' False, so the final AcceptChanges runs only after a successful save.
            If Not Salva(False) Then
                Return False
            End If

            dsShared.AcceptChanges()

            Return True

        Catch objEx As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Builds a replacement for in-progress principal contract lNumcontrDaDupl under number
    ''' lSecoNumcontr, keeping only its first renewal renumbered as 1. It saves the replacement and
    ''' then records the source as replaced through UpdateContrattoPrec.
    ''' </summary>
    Public Overridable Function SostituisciContratto(ByRef dsGsco As DataSet) As Boolean
        '-----------------------------------------------------------------------------------------------------------------
        'Attenzione: questo codice presume che siano stati presi tutti i dati relativi al contratto da sostituire e che
        'se ne vogliano riutilizzare solo alcuni; l'operazione che viene qui effettuata è molto simile alla duplica, ma
        'bisogna ricordarsi anche di non riprendere di tutti i rinnovi solo quelli legati al rinnovo originale.
        'Per fare questo sto utilizzando la variabile nIdRin = Id Rinnovo.
        '-----------------------------------------------------------------------------------------------------------------

        Dim dsT As DataSet = Nothing            'Dataset di appoggio
        Dim oEvent As NTSEventArgs              'Evento
        Dim n As Integer = 0                    'Variabile generica di comodo
        Dim strMessage As String = ""
        Dim strDescrCr As String = ""
        Dim strDtStip As String = ""
        Dim strDtAttiv As String = ""
        Dim strClifor As String = ""
        Dim nContr As Integer
        Dim nI As Integer
        Dim dtrT As DataRow
        Dim bInAggiornamento As Boolean

        Try

            ' The source must have status C and type P. When the query returns no header row, both
            ' checks are skipped and nContr, strDescrCr and strDtStip keep their zero or empty
            ' defaults.
            oCldGsco.GetContratto(strDittaCorrente, lNumcontrDaDupl, dsT)
            If dsT.Tables("NNCONTRAS").Rows.Count > 0 Then
                If NTSCStr(dsT.Tables("NNCONTRAS").Rows(0)("nnc_status")) <> "C" Then
                    strMessage = "Attenzione!" & vbCrLf & "Lo status del contratto selezionato NON " & ChrW(232) & " 'In corso'." & vbCrLf & "Operazione annullata."
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129437111692306551, strMessage)))
                    Return False
                End If

                If NTSCStr(dsT.Tables("NNCONTRAS").Rows(0)("nnc_tipocon")) <> "P" Then
                    strMessage = "Attenzione!" & vbCrLf & "Il tipo di contratto selezionato NON " & ChrW(232) & " 'Principale'." & vbCrLf & "Operazione annullata."
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129437111892433575, strMessage)))
                    Return False
                End If
                nContr = NTSCInt(dsT.Tables("NNCONTRAS").Rows(0)("nnc_conto"))
                strDescrCr = NTSCStr(dsT.Tables("NNCONTRAS").Rows(0)("an_descr1"))
                strDtStip = NTSCStr(dsT.Tables("NNCONTRAS").Rows(0)("nnc_datastip"))
            End If

            ' The source also needs at least one renewal whose period is in progress; otherwise
            ' the operation stops with a message.
            oCldGsco.GetContrattoInCorso(strDittaCorrente, lNumcontrDaDupl, dsT)

            If dsT.Tables("NNRINNOVI").Rows.Count = 0 Then
                strMessage = "Attenzione!" & vbCrLf & _
                             "Il tipo di contratto selezionato non possiede Rinnovi con status periodo 'In corso'." & vbCrLf & _
                             "Operazione annullata."
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129437112043533675, strMessage)))
                Return False
            End If


            ' The first renewal sets nIdRin and the activation date. That date is the day after
            ' nnr_dtfcultf, so a value on the 15th gives the 16th; when nnr_dtfcultf is empty,
            ' nnc_datadec1 from GetPrimoRinnovo2 is used instead. With no row returned, nIdRin
            ' keeps its earlier value and strDtAttiv stays empty.
            oCldGsco.GetPrimoRinnovo(strDittaCorrente, lNumcontrDaDupl, dsT)
            If dsT.Tables("NNRINNOVI").Rows.Count > 0 Then
                nIdRin = NTSCInt(dsT.Tables("NNRINNOVI").Rows(0)("nnr_rinnid"))
                If NTSCStr(dsT.Tables("NNRINNOVI").Rows(0)("nnr_dtfcultf")) <> "" Then
                    strDtAttiv = NTSCStr(DateAdd("d", 1, NTSCDate(dsT.Tables("NNRINNOVI").Rows(0)("nnr_dtfcultf"))))
                Else
                    oCldGsco.GetPrimoRinnovo2(strDittaCorrente, lNumcontrDaDupl, dsT)
                    strDtAttiv = NTSCStr(dsT.Tables("NNCONTRAS").Rows(0)("nnc_datadec1"))
                End If
            End If


            dsGsco.Tables("NNCONTRAS").Rows(0)("nnc_numcontr") = lSecoNumcontr
            dsGsco.Tables("NNCONTRAS").Rows(0)("nnc_ncontrpr") = lSecoNumcontr

            'toglie i rinnovi non costituiti dal rinnovo originario,
            For n = 0 To dsGsco.Tables("NNRINNOVI").Rows.Count - 1
                ' The kept renewal becomes renewal 1 of the new contract and takes the activation
                ' date as nnr_datadec. All other renewals are marked for deletion.
                If NTSCInt(dsGsco.Tables("NNRINNOVI").Rows(n)("nnr_rinnid")) = nIdRin Then 'e "sposta in alto quello da duplicare"
                    dsGsco.Tables("NNRINNOVI").Rows(n)("nnr_numcontr") = lSecoNumcontr
                    dsGsco.Tables("NNRINNOVI").Rows(n)("nnr_rinnid") = 1
                    dsGsco.Tables("NNRINNOVI").Rows(n)("nnr_datadec") = strDtAttiv
                Else
                    dsGsco.Tables("NNRINNOVI").Rows(n).Delete()
                End If
            Next n

            ' Movements of the kept renewal get the new contract number and renewal id 1, so they
            ' stay linked to the renumbered renewal.
            For n = 0 To dsGsco.Tables("NNMOVCTRA").Rows.Count - 1
                'e "sposta in alto anche quelli da duplicare"
                If NTSCInt(dsGsco.Tables("NNMOVCTRA").Rows(n)("nnr_rinnid")) = nIdRin Then
                    dsGsco.Tables("NNMOVCTRA").Rows(n)("nnr_numcontr") = lSecoNumcontr
                    dsGsco.Tables("NNMOVCTRA").Rows(n)("nnr_rinnid") = 1
                Else
                    dsGsco.Tables("NNMOVCTRA").Rows(n).Delete()
                End If
            Next n

            ' Commits the deletions before stamping, as the copy path does, so the loops below
            ' touch only surviving rows.
            dsGsco.AcceptChanges()

            For n = 0 To dsGsco.Tables("NNCONTRAS").Rows.Count - 1
                dsGsco.Tables("NNCONTRAS").Rows(n)("nnc_ultagg") = Now()
                dsGsco.Tables("NNCONTRAS").Rows(n)("nnc_opnome") = oApp.User.Nome
            Next n
            For n = 0 To dsGsco.Tables("NNRINNOVI").Rows.Count - 1
                dsGsco.Tables("NNRINNOVI").Rows(n)("nnr_ultagg") = Now()
                dsGsco.Tables("NNRINNOVI").Rows(n)("nnr_opnome") = oApp.User.Nome
            Next n

            For n = 0 To dsGsco.Tables("NNMOVCTRA").Rows.Count - 1
                dsGsco.Tables("NNMOVCTRA").Rows(n)("nnr_ultagg") = Now()
                dsGsco.Tables("NNMOVCTRA").Rows(n)("nnr_opnome") = oApp.User.Nome
            Next n

            dsGsco.AcceptChanges()
            dsShared = dsGsco

            ' Unlike the copy summary, this text always says Cliente and shows strDtStip without
            ' date conversion. It also warns that the source status will change.
            strMessage = "Sostituzione del contratto n. '" & NTSCStr(lNumcontrDaDupl) & "' stipulato il " & strDtStip & vbCrLf & _
                          "Cliente '" & NTSCStr(nContr) & "' - " & strDescrCr & vbCrLf & _
                          "con il nuovo contratto n. '" & lSecoNumcontr & "' selezionato." & vbCrLf & vbCrLf & _
                          "N.B.: Lo status del contratto di origine sar" & ChrW(224) & " cambiato in 'Sostituito'." & vbCrLf & _
                          "Procedere?"

            oEvent = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129437082094071667, strMessage))
            Me.ThrowRemoteEvent(oEvent)
            If oEvent.RetValue = "NO" Then
                Return False
            End If

            ' The source renewal id is kept before nIdRin is set to 1, which matches the
            ' renumbered rows; UpdateContrattoPrec still needs the original id.
            Dim nIdRinPrec As Integer = nIdRin

            nIdRin = 1

            'Salvataggio
            If Not Salva(False) Then
                Return False
            End If

            'salva contratto attuale come sostituito  e la relativa data
            oCldGsco.UpdateContrattoPrec(strDittaCorrente, lNumcontrDaDupl, lSecoNumcontr, nIdRinPrec)

            ' UpdateContrattoPrec is reached only after Salva succeeds, so a failed save leaves
            ' the source contract unchanged by this method.
            dsShared.AcceptChanges()

            Return True

        Catch objEx As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function


End Class
