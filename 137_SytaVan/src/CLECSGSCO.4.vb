' Validates and saves a contract made of header rows (NNCONTRAS), renewal rows (NNRINNOVI) and
' renewal detail rows (NNMOVCTRA), all held in the shared dataset dsShared. Salva first calls
' CheckTimeStamp to compare the header's last-update stamp with the database. Unless it is
' deleting, it then runs TestPreSalva, which checks each added or modified header row, adds the
' detail fees into their renewals and stamps the update time and user on all three tables. Only
' after these pass does oCldGsco.SalvaContratto receive the dataset, after which the changes are
' accepted and the change flags cleared. Failures are reported through ThrowRemoteEvent and a
' False result, and an exception is thrown only when GestErrorCallThrow asks for it.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLA__VARIABILI
Imports SytaVan.CLS__LOGIN
Imports SytaVan.CLS_ColSubDocColor
Imports SytaVan.CLA_PROPPADRI
Imports SytaVan.CLE__APP
Imports System.Data.SqlClient
Imports SytaVan.CLDBO__localizzazioni

Partial Public Class CLECSGSCO
    Inherits CLE__BASE

#Region "Funzioni"

    ''' <summary>
    ''' Stops at the first broken rule, raising one translated message and returning False. Values
    ''' already written before that point, such as nnc_clifor, stay in the row.
    ''' </summary>
    Public Overrides Function TestPreSalva() As Boolean

        Dim bProvCoest As Boolean

        Dim i As Integer = 0, iMess As Integer
        Dim k As Integer
        Dim oRowsCont() As DataRow
        Dim tbClifor As New DataTable()
        Dim tbAnagra As New DataTable()
        Dim sTipoAnagra As String = ""
        Dim sErrore As String = ""
        Dim dsRinn As DataSet = Nothing
        Dim sGesCont As String = ""
        Try
            ' Only header rows added or modified since the last AcceptChanges are validated. If
            ' none are, the loop is skipped and the method goes straight to the fee totals and the
            ' update stamps.
            oRowsCont = dsShared.Tables("NNCONTRAS").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            'Cella conto obbligatoria
            For i = 0 To oRowsCont.Length - 1
                If NTSCInt(oRowsCont(i)("nnc_conto")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129561693665469962, "Conto obbligatorio")))
                    Return False
                End If

                'Cella tipo contratto obbligatoria
                If NTSCInt(oRowsCont(i)("nnc_codnntc")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129561693683861442, "Tipo contratto obbligatorio")))
                    Return False
                End If

                'Controllo Attivo/Passivo del tipo contratto se è coerente con il tipo conto indicato in testata
                If NTSCInt(oRowsCont(i)("nnc_codnntc")) <> 0 Then

                    ' The contract-type lookup fills tbClifor, and its tb_clifor value (C or F)
                    ' must equal an_tipo of the header account. Example: type "F" with account "C"
                    ' gives a message that the account is among 'Clienti' while the type is
                    ' 'Fornitori'. The IIf maps every value other than "C" to 'Fornitori'.
                    If oCldGsco.ValCodiceDb(NTSCStr(oRowsCont(i)("nnc_codnntc")), strDittaCorrente, "TABNNTC", "N", "", tbClifor) Then
                        'Devo recuperare il tipo (C/F) del cliente/fornitore presente in testata, quindi con una SELECT vado a recuperarlo 
                        'confrontandolo con il Tipo '(C/F) del conto.
                        sTipoAnagra = Trim(NTSCStr(tbClifor.Rows(0)("tb_clifor")))
                        ' The C/F value of the contract type is copied onto the header row, even
                        ' if a later check fails.
                        oRowsCont(i)("nnc_clifor") = tbClifor.Rows(0)("tb_clifor")

                        'Leggo il tipo (C/F) del conto presente in testata
                        If oCldGsco.ValCodiceDb(NTSCStr(oRowsCont(i)("nnc_conto")), strDittaCorrente, "ANAGRA", "N", "", tbAnagra) Then
                            If NTSCStr(tbAnagra.Rows(0)("an_tipo")) <> sTipoAnagra Then
                                sErrore = "Attenzione!" & vbNewLine & _
                                            "Il conto indicato in testata fa parte dei " & _
                                            NTSCStr(IIf(NTSCStr(tbAnagra.Rows(0)("an_tipo")) = "C", "'Clienti'", "'Fornitori'")) & _
                                            vbNewLine & _
                                            "mentre il tipo 'Attivo/Passivo' del tipo contratto è " & _
                                            NTSCStr(IIf(NTSCStr(sTipoAnagra) = "C", "'Clienti'", "'Fornitori'")) & _
                                            "." & vbNewLine & _
                                            "Indicare un conto valido o cambiare il tipo di contratto."
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435535702308416, sErrore)))
                                Return False
                            End If
                        End If


                    End If
                End If

                ' Counter management defaults to "N". The lookup below reads Rows(0) of NNCONTRAS
                ' rather than the current row i, so every iteration tests the first header row.
                sGesCont = "N"
                If NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_codnntc")) <> 0 Then
                    If oCldGsco.ValCodiceDb(NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_codnntc")), strDittaCorrente, "TABNNTC", "N", "", tbClifor) Then

                        sGesCont = NTSCStr(tbClifor.Rows(0)("tb_gescontat"))
                    End If
                End If
                ' Empties the table filled by the lookups before the next header row reuses it.
                tbClifor.Clear()

                'Controllo che se in testata la gestione contatori è impostata come 'TIPO DETERMINAZIONE CANONI'=SULLE RIGHE
                'anche sul dettaglio rinnovi deve corrispondere

                If sGesCont = "S" And NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_tpdetcan")) <> "A" Then
                    ' Fails only when the contract type has tb_gescontat "S" and the header's
                    ' nnc_tpdetcan is not "A".
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130475745328529444, "Attenzione!" & vbCrLf & _
                                                  "Il tipo di contratto indicato in testata prevede una gestione del costo dei contatori," & vbCrLf & _
                                                  "mentre il 'Tipo determinazione canoni' di testata NON è 'Sulle righe'.")))
                    Return False
                End If

                'Controllo su contropartita e codice iva
                bProvCoest = False
                ' bProvCoest becomes True as soon as any renewal has nnr_tpdetcan other than "A".
                ' Only then are the VAT code and contropartita required. With no renewal rows,
                ' neither is required.
                For k = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
                    If NTSCStr(dsShared.Tables("NNRINNOVI").Rows(k)("nnr_tpdetcan")) <> "A" Then
                        bProvCoest = True
                        Exit For
                    End If
                Next
                If NTSCInt(oRowsCont(i)("nnc_codiva")) = 0 And bProvCoest Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435540287681019, "Indicare un codice Iva valido.")))
                    Return False
                End If

                If NTSCInt(oRowsCont(i)("nnc_controp")) = 0 And bProvCoest Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435540306760355, "Indicare un codice contropartita valido.")))
                    Return False
                End If

                'Cella data scadenza finale obbligatoria
                If NTSCStr(oRowsCont(i)("nnc_datascan")) = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435540324275811, "Indicare una data scadenza finale valida.")))
                    Return False
                End If

                'Verifica della durata della testata nel caso in cui il tipo di controllo sia '5 - Durata passiva'
                If Not ControllaDurataTestata(Nothing, oRowsCont(i), True) Then
                    ' The duration check is delegated with Nothing as first argument and the
                    ' current header row. A False result stops validation here.
                    Return False
                End If

                'Controllo su tipo contratto principale e integrativo
                If NTSCStr(oRowsCont(i)("nnc_tipocon")) = "P" Then

                    'Se il tipo di contratto è 'Principale' l'ID del contratto principale deve essere quello corrente
                    If NTSCInt(oRowsCont(i)("nnc_ncontrpr")) <> lSecoNumcontr Then
                        ' A principal ("P") contract must point to itself: nnc_ncontrpr must equal
                        ' lSecoNumcontr. Example: contract 120 with nnc_ncontrpr 0 is rejected.
                        sErrore = "Attenzione!" + vbCrLf + _
                                  "L'ID contratto principale deve corrispondere al numero di contratto corrente." + vbCrLf + _
                                  "Aggiornamento non possibile."
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435546441928563, sErrore)))
                        Return False
                    End If
                Else
                    'Il tipo di contratto è 'integrativo' quindi controllo l'associazione con il cliente del contratto principale
                    'Il contratto integrato può essere associato ad un solo rinnovo
                    iMess = dsShared.Tables("NNRINNOVI").Rows.Count
                    ' Any nnc_tipocon other than "P" is treated as integrative. Two or more
                    ' renewal rows fail, while zero or one pass.
                    If iMess > 1 Then
                        sErrore = "Attenzione!" + vbCrLf + _
                                  "Il contratto è di tipo 'Integrativo'" + vbCrLf + _
                                  "e pertanto NON può possedere più di un rinnovo." + vbCrLf + _
                                  "Aggiornamento non possibile."
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435547321779413, sErrore)))
                        Return False
                    End If

                    ' dsRinn is filled with the referenced principal contract, and its first
                    ' header row's nnc_conto must match the current header account.
                    oCldGsco.GetContPrincipale(strDittaCorrente, NTSCStr(oRowsCont(i)("nnc_ncontrpr")), dsRinn)

                    If NTSCInt(dsRinn.Tables("NNCONTRAS").Rows(0)("nnc_conto")) <> NTSCInt(oRowsCont(i)("nnc_conto")) Then
                        sErrore = "Attenzione!" & vbNewLine & _
                                    "Il codice cliente del contratto principale di riferimento '|" & NTSCStr(dsRinn.Tables("NNCONTRAS").Rows(0)("nnc_conto")) & "|'" & vbNewLine & _
                                    "è diverso dal conto di testata del contratto corrente '|" & NTSCStr(oRowsCont(i)("nnc_conto")) & "|'." & vbNewLine & _
                                    "Aggiornamento non possibile."
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435549793069995, sErrore)))
                        Return False
                    End If

                End If

                'Controllo su eventuale RINNOVO in corso, ovvero solo una riga dovrà avere lo status periodo a "C"
                Dim iRinnCorso As Integer = 0
                ' Counts renewals with status "C" and stops as soon as a second one is found.
                ' Example: statuses C, A, C reach 2 at the third row and fail. This check and the
                ' one below do not depend on i, so they repeat for each changed header row.
                For k = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
                    If NTSCStr(dsShared.Tables("NNRINNOVI").Rows(k)("nnr_statusp")) = "C" Then
                        iRinnCorso += 1
                    End If
                    If iRinnCorso > 1 Then
                        Exit For
                    End If
                Next

                If iRinnCorso > 1 Then
                    sErrore = "Attenzione!" + vbCrLf + _
                              "Esiste più di un rinnovo con status periodo 'In corso'." + vbCrLf + _
                              "Aggiornamento non possibile."
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435553564595351, sErrore)))
                    Return False
                End If

                'Controllo sulla coerenza tra i rinnovi e i dettagli dei rinnovi
                For k = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
                    Dim j As Integer
                    Dim bTrovato As Boolean = False
                    ' Every renewal needs at least one detail row with the same nnr_rinnid. The
                    ' scan runs over all detail rows for each renewal.
                    For j = 0 To dsShared.Tables("NNMOVCTRA").Rows.Count - 1
                        If NTSCInt(dsShared.Tables("NNRINNOVI").Rows(k)("nnr_rinnid")) = NTSCInt(dsShared.Tables("NNMOVCTRA").Rows(j)("nnr_rinnid")) Then
                            bTrovato = True
                            Exit For
                        End If
                    Next

                    If Not bTrovato Then
                        sErrore = "Attenzione!" + vbCrLf + _
                                  "Il rinnovo contratto n°|" & NTSCInt(dsShared.Tables("NNRINNOVI").Rows(k)("nnr_rinnid")) & "| non possiede righe nel dettaglio relativo." + vbCrLf + _
                                  "Inserire almeno una riga nel dettaglio rinnovo contratto prima di aggiornare."
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435557723657605, sErrore)))
                        Return False
                    End If
                Next
            Next


            'Aggiornamento dell'importo canone annuo e dell'importo canone
            Dim rowsRinn() As DataRow = dsShared.Tables("NNRINNOVI").Select("codditt = " & CStrSQL(strDittaCorrente) & " AND nnr_numcontr = " & lSecoNumcontr & " AND nnr_tpdetcan <> 'S'")
            ' Only renewals of the current company and contract whose nnr_tpdetcan is not "S" have
            ' their totals recomputed, and the rows are read across all header rows, not only
            ' changed ones.
            For i = 0 To rowsRinn.Length - 1
                Dim dCanoneAnno As Decimal = 0
                Dim dCanone As Decimal = 0
                ' The nnr_rinnid value goes into the filter as an unquoted number.
                Dim rowsDett() As DataRow = dsShared.Tables("NNMOVCTRA").Select("codditt = " & CStrSQL(strDittaCorrente) & " AND nnr_numcontr = " & lSecoNumcontr & " AND nnr_rinnid = " & NTSCStr(rowsRinn(i)("nnr_rinnid")))

                For j As Integer = 0 To rowsDett.Length - 1
                    ' Example: details with annual fees 1200 and 600 and fees 100 and 50 give
                    ' nnr_canonean 1800 and nnr_canoneac 150. A renewal with no detail rows gets 0
                    ' for both.
                    dCanoneAnno = dCanoneAnno + NTSCDec(rowsDett(j)("nnr_canonean"))
                    dCanone = dCanone + NTSCDec(rowsDett(j)("nnr_canone"))
                Next

                rowsRinn(i)("nnr_canonean") = dCanoneAnno
                rowsRinn(i)("nnr_canoneac") = dCanone

            Next

            'Valorizzo il campo 'ULTIMO AGGIORNAMENTO' e 'OPNOME' su tutto
            For i = 0 To dsShared.Tables("NNCONTRAS").Rows.Count - 1
                ' Every header row is stamped whatever its row state. This nnc_ultagg is the value
                ' CheckTimeStamp compares on the next save.
                dsShared.Tables("NNCONTRAS").Rows(i)("nnc_ultagg") = Now
                dsShared.Tables("NNCONTRAS").Rows(i)("nnc_opnome") = oApp.User.Nome
            Next
            ' All renewals of this contract are stamped, including the "S" rows skipped by the
            ' totals above.
            rowsRinn = dsShared.Tables("NNRINNOVI").Select("codditt = " & CStrSQL(strDittaCorrente) & " AND nnr_numcontr = " & lSecoNumcontr)
            For i = 0 To rowsRinn.Length - 1
                rowsRinn(i)("nnr_ultagg") = Now
                rowsRinn(i)("nnr_opnome") = oApp.User.Nome
            Next
            ' Every detail row is stamped, without filtering by company or contract.
            For i = 0 To dsShared.Tables("NNMOVCTRA").Rows.Count - 1
                dsShared.Tables("NNMOVCTRA").Rows(i)("nnr_ultagg") = Now
                dsShared.Tables("NNMOVCTRA").Rows(i)("nnr_opnome") = oApp.User.Nome
            Next

            Return True
        Catch ex As Exception
            ' When GestErrorCallThrow is True the error is rethrown wrapped in NTSException.
            ' Otherwise it is shown as a message and the method returns False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The order is fixed: stamp check, validation, save, AcceptChanges, then flag reset. Each
    ''' early return leaves the dataset and the flags unchanged.
    ''' </summary>
    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
        Dim sMess As String = ""

        Try
            'Gestione del controllo Bloocco Record

            If Not CheckTimeStamp(dsShared) Then
                Return False
            End If

            ' A delete skips TestPreSalva, so none of its rules, totals or update stamps apply,
            ' but the stamp check above still runs.
            If Not bDelete Then
                If Not TestPreSalva() Then
                    Return False
                End If
            End If

            ' bInDuplicazione stays True only for the duration of the save call, and the Finally
            ' block resets it even when an exception occurs.
            Me.bInDuplicazione = True
            oCldGsco.SalvaContratto(strDittaCorrente, lSecoNumcontr, dsShared, bNew, sMess)
            ' A message returned by SalvaContratto is shown, but the method still accepts the
            ' changes and returns True.
            If sMess <> "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129774008820820741, sMess)))
            End If
            ' Clears the Added and Modified row states, so the next TestPreSalva finds no rows to
            ' validate until something is edited again.
            dsShared.AcceptChanges()

            bHasChanges = False
            bRinnoviHasChanges = False
            bCorpoHasChanges = False
            bNew = False

            Return True
        Catch ex As Exception
            ' When no exception is thrown, control leaves the Try without a Return, so the
            ' function returns False by default.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        Finally
            Me.bInDuplicazione = False

        End Try

    End Function

    ''' <summary>
    ''' A new contract has no stored stamp, so the check passes at once. Otherwise the header's
    ''' first row's nnc_ultagg must equal the value currently in the database.
    ''' </summary>
    Public Overridable Function CheckTimeStamp(ByVal ds As DataSet) As Boolean
        Dim tmpTimeStamp As Date
        Dim tmpTimeStampDB As Date

        Try
            If Not bNew Then
                tmpTimeStamp = NTSCDate(ds.Tables("NNCONTRAS").Rows(0)("nnc_ultagg"))
                tmpTimeStampDB = oCldGsco.GetTimeStampNncontras(strDittaCorrente, NTSCStr(ds.Tables("NNCONTRAS").Rows(0)("nnc_numcontr")))

                ' Dates are compared through the long date and time strings of the current
                ' culture. Any part those formats do not show, such as fractions of a second, is
                ' ignored.
                If tmpTimeStamp.ToLongDateString <> tmpTimeStampDB.ToLongDateString Or _
                   tmpTimeStamp.ToLongTimeString <> tmpTimeStampDB.ToLongTimeString Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130023733781964216, "Il contratto che si cerca di salvare è stato modificato da un altro utente o sessione. E' possibile solo ripristinare.")))
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            ' If the error is not rethrown, the function ends without a Return and yields False,
            ' so Salva stops.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

    End Function

#End Region

End Class
