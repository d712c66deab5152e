' Validates, fills defaults for and saves the cycle rows (the CICLI table in dsCicliShared) of the
' bill of materials in strDibaCoddb for the current company, and reacts to cell edits on those
' rows. Cell edits go through CicliBeforeColUpdate and then CicliAfterColUpdate, which share
' strPrevCelValue: a value set to what the cell already holds is recorded there before the edit
' and consumed after it, so such an edit neither sets bCicliHasChanges nor raises the GRIAGG
' event. Both handlers then use reflection to call a public method named after the event and the
' lowercased column, such as CicliBeforeColUpdate_dd_codlavo, which can cancel a value by
' restoring ProposedValue. CicliSalva runs CicliTestPreSalva unless a delete is being saved,
' writes the table through oCldDiba and clears bCicliHasChanges when the write succeeds. Errors go
' through GestError and are either rethrown as NTSException or raised to the UI as a remote event.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports System.Math
Imports System.Reflection
Imports SytaVan.CLDDBDIBA

Partial Public Class CLEDBDIBA
    Inherits CLE__BASN

    ' Data di inizio validità delle lavorazioni per le quali l'utente sta inserendo una versione di articolo


#Region "Gestione CICLI"
    ''' <summary>
    ''' Returns False at the first rule broken by an added or modified cycle row, after raising its
    ''' message. The checks run in this order: the BOM header must already be saved; the row number,
    ''' work code and centre must be non-zero; the phase must exist for this BOM, and a phase is
    ''' required for phase-managed articles; on new rows the work code linked to the phase must
    ''' exist in TABLAVO; the start validity date must not be after the end date.
    ''' </summary>
    Public Overridable Function CicliTestPreSalva() As Boolean

        Dim bTerzista As Boolean
        Dim drRows() As DataRow
        Dim dtbFase As New DataTable
        Dim nRiga As Integer
        Dim strErrore As String = ""

        Try
            ' The first DISTBAS row is the BOM header, and cycle rows cannot be saved while that
            ' header is still in Added state.
            If dsShared.Tables("DISTBAS").Rows(0).RowState = DataRowState.Added Then
                Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788127355625000, "E' necessario salvare i dati della Distinta Base, prima di registrare i dati relativi al materiale.")))
                CicliTestPreSalva = False
                Exit Function
            End If

            With oCldDiba

                ' Lettura gestione terzista da Articolo 

                If .ValCodiceDb(strDibaCoddb, strDittaCorrente, "ARTICO", "S", "", dtbFase) Then
                    If CLN__STD.NTSCStr(dtbFase.Rows(0).Item("ar_gesfasi")) = "S" _
                    Then
                        bTerzista = True
                    Else
                        bTerzista = False
                    End If
                End If
                dtbFase.Clear()
                dtbFase.Dispose()
            End With

            ' Only rows added or changed since the last accept are checked, so unchanged and
            ' deleted rows are skipped. When no row matches, the function succeeds at once.
            drRows = dsCicliShared.Tables("CICLI").Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added)
            If drRows.Length = 0 Then
                CicliTestPreSalva = True
                Exit Function
            End If

            ' Rows are checked in selection order, and the first failing row ends the loop, so
            ' later rows are not looked at until the user fixes that one.
            For nRiga = 0 To drRows.Length - 1

                ' Verifica obbligatorietà Numero di Riga
                If CLN__STD.NTSCDec(drRows(nRiga).Item("dd_riga")) = 0 Then
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129464678698906404, "Indicare il numero di Riga prima di salvare la riga relativa alla lavorazione.")))
                    CicliTestPreSalva = False
                    Exit Function
                End If

                ' Verifica obbligatorietà Lavorazione
                If CLN__STD.NTSCInt(drRows(nRiga).Item("dd_codlavo")) = 0 Then
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788124339062500, "Cod. lavorazione obbligatorio.")))
                    CicliTestPreSalva = False
                    Exit Function
                End If

                ' Verifica obbligatorietà Centro
                If CLN__STD.NTSCInt(drRows(nRiga).Item("dd_codcent")) = 0 Then
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788162982441231, "Cod. centro obbligatorio.")))
                    CicliTestPreSalva = False
                    Exit Function
                End If

                ' Verifica codice fase indicato, se presente
                If CLN__STD.NTSCInt(drRows(nRiga).Item("dd_fase")) <> 0 Then
                    ' Looks the phase up among the ARTFASI records of this BOM; an empty dtbFase
                    ' afterwards means the phase does not exist.
                    oCldDiba.ValCodiceDb(CLN__STD.NTSCStr(drRows(nRiga).Item("dd_fase")), strDittaCorrente, "ARTFASI", "N", strErrore, dtbFase, strDibaCoddb)
                    If dtbFase.Rows.Count = 0 Then
                        ' An unknown phase is an error only for a phase-managed article; for any
                        ' other article the row is accepted.
                        If bTerzista = True Then
                            Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129180588945629215, "Fase inesistente per il codice Distinta Base indicato.")))
                            CicliTestPreSalva = False
                            Exit Function
                        End If
                    Else
                        ' The linked work code is checked only on new rows, and a phase with
                        ' af_codlavo = 0 has no link and passes.
                        If drRows(nRiga).RowState = DataRowState.Added Then
                            If CLN__STD.NTSCInt(dtbFase.Rows(0).Item("af_codlavo")) <> 0 Then
                                If Not oCldDiba.ValCodiceDb(CLN__STD.NTSCStr(dtbFase.Rows(0).Item("af_codlavo")), strDittaCorrente, "TABLAVO", "N", strErrore) Then
                                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129180588979660240, "Il codice lavorazione associato alla fase indicata è inesistente.")))
                                    CicliTestPreSalva = False
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                Else
                    ' A zero phase is allowed unless the article is phase-managed.
                    If bTerzista = True Then
                        Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788136501406250, "Il codice Distinta Base è gestito a fasi e pertanto deve essere indicata una fase valida.")))
                        CicliTestPreSalva = False
                        Exit Function
                    End If
                End If


                ' Le verifiche sull'ordine temporale delle fasi sono poste all'interno del
                ' salvataggio. Le date delle fasi sono nascoste fino al cambio versione, 
                ' quando il cambio versione è stato lanciato ed eseguito, le date sono 
                ' valorizzate con la data odierna valida per la nuova versione. In questo
                ' momento, se l'utente esce dalla distinta senza salvare, va avanti ad 
                ' introdurre fasi con date precedenti a quelle che stava dichiarando, che 
                ' gli vengono impostate di default dal sistema con quelle estratte come 
                ' valide per la distinta base bloccata. Per questi motivi, risulta necessario
                ' effettuare le verifiche dell'ordine temporale delle fasi anche qui, dove
                ' l'utente è avvisato e la versione precedente è ancora aperta, con tutte le
                ' possibilità di intervento e correzione.
                If CLN__STD.NTSCDate(drRows(nRiga).Item("dd_dtinval")) > CLN__STD.NTSCDate(drRows(nRiga).Item("dd_dtfival")) Then
                    ' Equal start and end dates pass; only a start date strictly later than the
                    ' end date is rejected.
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788139891562500, "La data di inizio validità non può essere superiore a quella di fine validità.")))
                    CicliTestPreSalva = False
                    Exit Function
                End If

            Next

            CicliTestPreSalva = True

        Catch exErr As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False)))
            End If
            ' An exception during the checks counts as a failed validation, whether it was
            ' rethrown or shown to the user.
            CicliTestPreSalva = False
        Finally
            dtbFase.Clear()
            dtbFase.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Metodo invocato prima di eliminare un record dalla tabella dei cicli.
    ''' </summary>
    Public Overridable Function CicliBeforeDelete(ByVal dtrTmp As DataRow) As Boolean
        ' Passes no table to the two-argument overload. On an error path no value is assigned, so
        ' the function yields the Boolean default, False.
        Try
            Return CicliBeforeDelete(dtrTmp, Nothing)
        Catch exErr As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True once the data layer's pre-delete handling for dtrTmp has run. When
    ''' CheckInvokeCustomFunction reports that a custom function handled the call, that function
    ''' replaces this logic and its result is converted to Boolean.
    ''' </summary>
    Public Overridable Function CicliBeforeDelete(ByVal dtrTmp As DataRow, ByVal dttTmp As DataTable) As Boolean

        Dim obj As Object = Nothing
        Try

            Dim lstParForFunc As ArrayList = New ArrayList(New Object() {dtrTmp, dttTmp})
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), lstParForFunc, obj) Then
                Return CBool(obj)
            End If

            ' If this call fails, the catch below reports the error and the function then returns
            ' False.
            oCldDiba.CicliBeforeDelete(strDittaCorrente, dsShared, dtrTmp, dttTmp)
            Return True
        Catch exErr As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes the whole CICLI table through the data layer and returns whether the write succeeded.
    ''' With bDelete True the entire CicliTestPreSalva check is bypassed, not just one rule inside
    ''' it.
    ''' </summary>
    Public Overridable Function CicliSalva(ByVal bDelete As Boolean) As Boolean
        '
        ' Aggiunta del parametro bDelete il cui significato è : 
        ' salvataggio in presenza di una DELETE
        ' In questi casi, uno dei controlli non ha senso di
        ' essere eseguito
        '
        Dim bAns As Boolean
        bAns = False

        Try
            If bDelete = False Then
                If CicliTestPreSalva() = False Then
                    Return False
                End If
            End If

            ' A CiclistrActLog of "-1" selects the overload that also passes the activity-log
            ' program, object name and description; any other value writes the table without them.
            If CiclistrActLog <> "-1" Then
                bAns = oCldDiba.ScriviTabellaSemplice(strDittaCorrente, "CICLI", dsCicliShared.Tables("CICLI"))
            Else
                bAns = oCldDiba.ScriviTabellaSemplice(strDittaCorrente, "CICLI", dsCicliShared.Tables("CICLI"), CiclistrActLogProg, CiclistrActLogNomOggLog, CiclistrActLogDesLog)
            End If
            ' The change flag is cleared only after a successful write, so a failed save leaves
            ' the cycles marked as modified.
            If bAns Then
                bCicliHasChanges = False
            End If

            Return bAns

        Catch exErr As Exception
            ' After an exception no value is returned explicitly, so the function yields False.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reverts one row to its last accepted values and then clears bCicliHasChanges, whatever the
    ''' state of the other rows.
    ''' </summary>
    Public Overridable Function CicliRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            ' nRow indexes the rows matching strFilter, not the whole table. A bad index or filter
            ' raises the error message and the function returns False.
            dsCicliShared.Tables("CICLI").Select(strFilter)(nRow).RejectChanges()
            bCicliHasChanges = False
            CicliRipristina = True
        Catch exErr As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Sets column defaults on the CICLI table of ds, so that rows added later start with the
    ''' company code, the subcontracting mode, blank article filters and zeroed time fields.
    ''' </summary>
    Public Overridable Sub CicliSetDefaultValue(ByRef ds As DataSet)
        Dim bTerzista As Boolean
        Dim dtbFase As New DataTable
        Try
            With ds.Tables("CICLI")

                .Columns("codditt").DefaultValue = strDittaCorrente

                Dim strErrore As String = ""
                ' This is the same article lookup used in the pre-save check. A phase-managed
                ' article (ar_gesfasi = "S") makes new rows default dd_terzista to "I"; every
                ' other case, including an article that is not found, defaults it to "N".
                If oCldDiba.ValCodiceDb(strDibaCoddb, strDittaCorrente, "ARTICO", "S", strErrore, dtbFase) Then
                    If CLN__STD.NTSCStr(dtbFase.Rows(0).Item("ar_gesfasi")) = "S" _
                    Then
                        bTerzista = True
                    End If
                End If

                If bTerzista = False Then
                    .Columns("dd_terzista").DefaultValue = "N"
                Else
                    .Columns("dd_terzista").DefaultValue = "I"
                End If
                ' Both article filters default to CodartMaxLen underscores; for example, a
                ' CodartMaxLen of 5 gives "_____".
                .Columns("dd_filtart").DefaultValue = "".PadLeft(CodartMaxLen, "_"c)
                .Columns("dd_filtart2").DefaultValue = "".PadLeft(CodartMaxLen, "_"c)
                ' The xx_ time columns start at zero, so a new row carries no times until they are
                ' entered.
                .Columns("xx_ttrans").DefaultValue = 0
                .Columns("xx_tattrez").DefaultValue = 0
                .Columns("xx_tesec").DefaultValue = 0
                .Columns("xx_tattmo").DefaultValue = 0
                .Columns("xx_tesecmo").DefaultValue = 0
                .Columns("xx_tattrezmin").DefaultValue = 0
                .Columns("xx_tesecmin").DefaultValue = 0
            End With
        Catch exErr As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills a new cycle row from the BOM context. It raises NUOVARIGA: to the UI, derives the next
    ''' row number from the highest stored one, and sets the BOM code, the start validity date held
    ''' in dInizioValLavorazioni, and the customer and job order taken from the form filters.
    ''' </summary>
    Public Overridable Sub CicliOnAddNewRow(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim bTerzista As Boolean

        Dim dstTmp As DataSet = Nothing
        Dim dtbFase As New DataTable

        Try
            Call ThrowRemoteEvent(New NTSEventArgs("NUOVARIGA:", ""))

            If Len(strDibaCoddb) > 0 Then
                ' GetMaxCicli returns the highest stored row number of this BOM in xx_maxriga.
                ' When there is no BOM code or no result, the base is 0.
                oCldDiba.GetMaxCicli(strDittaCorrente, strDibaCoddb, dstTmp)

                If dstTmp.Tables("CICLI").Rows.Count > 0 Then
                    dCicliMaxRiga = CLN__STD.NTSCDec(dstTmp.Tables("CICLI").Rows(0).Item("xx_maxriga"))

                    ' When the integer conversion of the stored maximum is below the stored value,
                    ' the base becomes that integer plus the increment, and the increment is added
                    ' again when the number is assigned. With an increment of 10 and a whole
                    ' maximum of 30, the condition fails and the new row gets 40.
                    If CLN__STD.NTSCInt(dCicliMaxRiga) < dCicliMaxRiga Then
                        dCicliMaxRiga = CLN__STD.NTSCInt(dCicliMaxRiga) + nIncrementaContatoreRiga
                    End If
                Else
                    dCicliMaxRiga = 0
                End If
            Else
                dCicliMaxRiga = 0
            End If

            Dim strErrore As String = ""
            If oCldDiba.ValCodiceDb(strDibaCoddb, strDittaCorrente, "ARTICO", "S", strErrore, dtbFase) Then
                If CLN__STD.NTSCStr(dtbFase.Rows(0).Item("ar_gesfasi")) = "S" _
                Then
                    bTerzista = True
                End If
            End If

            e.Row("dd_coddb") = strDibaCoddb
            ' The row number is filled only when it is still 0 and the edit that triggered this
            ' call is not on dd_riga itself, so a number typed by the user is kept.
            If e.Column.ColumnName <> "dd_riga" Then
                If CLN__STD.NTSCDec(e.Row("dd_riga")) = 0 Then
                    e.Row("dd_riga") = dCicliMaxRiga + nIncrementaContatoreRiga
                End If
            End If

            e.Row("dd_dtinval") = dInizioValLavorazioni

            ' Leggo il codice cliente dalla tabella dei filtri
            If CLN__STD.NTSCInt(stredFilCodClientiForm) = 0 Then
                e.Row("dd_coclie") = 0
            Else
                e.Row("dd_coclie") = CLN__STD.NTSCInt(stredFilCodClientiForm)
            End If

            ' Leggo il codice commessa dalla tabella dei filtri
            If CLN__STD.NTSCInt(stredFilCommForm) = 0 Then
                e.Row("dd_commeca") = 0
            Else
                e.Row("dd_commeca") = CLN__STD.NTSCInt(stredFilCommForm)
            End If

        Catch exErr As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs before a cycle cell changes. It records unchanged values for the after handler,
    ''' initialises a row that is still new, validates the cell with CheckCellaShort and then calls
    ''' the handler for that column.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrToShow As String = ""
        Try

            ' 2) Test della CheckCella
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString(), e.Row.Item(e.Column.ColumnName).ToString()) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            If e.Column.ColumnName <> "dd_coddb" Then
                ' A dd_coddb holding a single space marks a row that has not been initialised, so
                ' the new-row defaults are applied before the edited column is set.
                If CLN__STD.NTSCStr(e.Row("dd_coddb")) = " " Then
                    Call CicliOnAddNewRow(sender, e)
                End If
            End If

            ' A failed cell check is thrown as an exception, so it goes to the error handling
            ' below and the column handler is not called.
            If Not CLN__STD.CheckCellaShort(e, strErrToShow) Then
                Throw New NTSException(strErrToShow)
            End If


            ' 3) Evento che scatena per ogni Table - Column l'evento Before/After
            Dim strNome As String = "CicliBeforeColUpdate_" & e.Column.ColumnName.ToLower

            ' Type.GetMethod finds only public methods, so a column handler must be public to be
            ' called; the lookup uses the runtime type, so handlers declared in a derived class
            ' are found too.
            Dim mi As System.Reflection.MethodInfo = Me.GetType().GetMethod(strNome)
            If Not mi Is Nothing Then

                ' The handler receives the same sender and event arguments, so it can replace
                ' e.ProposedValue before the column is written.
                mi.Invoke(Me, New Object() {sender, e})

            End If

        Catch exErr As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs after a cycle cell changes. It skips edits marked as unchanged by CicliBeforeColUpdate;
    ''' otherwise it flags the cycles as changed, sends the UI a GRIAGG event carrying the table and
    ''' column joined by §, ends the row edit and calls the after handler for that column.
    ''' </summary>
    Public Overridable Sub CicliAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strNome As String

        Try
            ' 2) Da tenere
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Removes one marker only: the uppercase column name plus its semicolon, which is
                ' 8 characters for "DD_FASE;". Only the first occurrence goes, so each repeated
                ' edit of the same column to its current value consumes its own marker.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            '3 )
            bCicliHasChanges = True
            Call ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()

            e.Row.EndEdit()


            ' 4) Evento che scatena per ogni Table - Column l'evento Before/After
            strNome = "CicliAfterColUpdate_" & e.Column.ColumnName.ToLower

            Dim mi As System.Reflection.MethodInfo = Me.GetType().GetMethod(strNome)
            If Not mi Is Nothing Then

                mi.Invoke(Me, New Object() {sender, e})

            End If

        Catch exErr As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rejects a row number already used in the CICLI table for this company and BOM by putting the
    ''' cell's current value back and showing a message. When the table holds one row or none, no
    ''' check is made.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_dd_riga(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim dr As DataRow() = Nothing
        Dim strErr As String = ""
        Try
            If dsCicliShared.Tables("CICLI").Rows.Count > 1 Then
                dr = dsCicliShared.Tables("CICLI").Select("codditt = " & CLN__STD.CStrSQL(strDittaCorrente) & _
                                                    " AND dd_coddb = " & CLN__STD.CStrSQL(strDibaCoddb) & _
                                                    " AND dd_riga = " & CLN__STD.CDblSQL(e.ProposedValue.ToString))
                If dr.Length > 0 Then
                    ' Setting ProposedValue back to the current value cancels the change without
                    ' raising an error.
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129464679372496722, "Numero di Riga già esistente.")))
                    Exit Sub
                End If
            End If
        Catch exErr As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' A work code that converts to zero is stored as integer 0 and clears the description in
    ''' xx_codlavo. A non-zero code must exist in TABLAVO, and the text the lookup returns in
    ''' strErrore becomes the description.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_dd_codlavo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErrore As String = ""
        Try
            ' Verifiche sul codice lavorazione
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = CInt(0)
                e.Row.Item("xx_codlavo") = ""
            Else
                If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABLAVO", "N", strErrore) Then
                    ' For an unknown code the current value is put back, so the row keeps its
                    ' previous work code.
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787513043520520, "Cod. lavorazione inesistente.")))
                    Exit Sub
                Else
                    e.Row.Item("xx_codlavo") = strErrore
                End If
            End If
        Catch exErr As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Applies the same rules as the work-code handler to the subcontractor code: the code is
    ''' checked against ANAGRA and its description is kept in xx_codterz.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_dd_codterz(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErrore As String = ""
        Try
            ' Verifiche sul codice terzista
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = CInt(0)
                e.Row.Item("xx_codterz") = ""
            Else
                If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRA", "N", strErrore) Then
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787517992399021, "Cod. terzista inesistente.")))
                    Exit Sub
                Else
                    e.Row.Item("xx_codterz") = strErrore
                End If
            End If
        Catch exErr As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(exErr, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

#End Region


End Class
