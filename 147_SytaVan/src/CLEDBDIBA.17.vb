' Keeps the rows of the key/cycle grid (table CICLICHI in dsChciShared) in step with user edits,
' and runs one numbered database-consistency check. Column-change events are sent by reflection to
' public methods named after the column. Before-update handlers validate and normalise the
' proposed value, and reject a value by putting the current one back. ChciAfterColUpdate sets
' bChciHasChanges and raises a GRIAGG event. The shared field strPrevCelValue carries a column
' name from the before-handler to the after-handler, so that re-entering an equal value skips the
' after-processing. ControlliDB creates the checking entity once, selects one procedure, runs it
' between LogStart and LogStop, and returns the log file name.
Partial Public Class CLEDBDIBA
    Inherits CLE__BASN


#Region "Gestione cicli chiavi"

    ''' <summary>
    ''' Checks the rows waiting to be saved: it returns True when nothing was added or modified, and
    ''' returns False with a message at the first row that has a blank key code, a blank key value
    ''' or a duplicate. The blank checks run over all pending rows before any duplicate check runs.
    ''' </summary>
    Public Overridable Function ChciTestPreSalva() As Boolean
        Dim strMessage As String = ""
        Dim rowKeys() As DataRow
        Dim rowDiff() As DataRow
        Dim i As Integer
        Try
            ' No filter and no sort, only the row-state mask: new rows and the current version of
            ' edited rows are checked, while deleted and unchanged rows are not. Example: one
            ' unchanged, one new and one edited row give two rows here.
            rowDiff = dsChciShared.Tables("CICLICHI").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            If rowDiff.Length = 0 Then
                ChciTestPreSalva = True
                Exit Function
            End If
            For i = 0 To rowDiff.Length - 1
                ' NTSCStr followed by Trim makes a null value or a value of only spaces count as
                ' blank.
                If Trim(CLN__STD.NTSCStr(rowDiff(i).Item("ddc_codchia"))) = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129133114088071371, "Codice chiave non corretto.")))
                    ChciTestPreSalva = False
                    Exit Function
                End If
                If Trim(CLN__STD.NTSCStr(rowDiff(i).Item("ddc_valchia"))) = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129133114108853419, "Valore chiave non corretto.")))
                    ChciTestPreSalva = False
                    Exit Function
                End If
            Next i
            ' Every added or modified row is checked for duplicates. A row matches its own
            ' filter, so more than one match means another row has the same five key fields.
            For i = 0 To rowDiff.Length - 1
            ' Select without a row-state argument searches all current rows, unchanged ones
            ' included, so an edited row that matches an already saved row is also caught.
            ' ddc_riga is converted to an integer and compared as a number, while the other fields
            ' are quoted with CStrSQL.
            rowKeys = Me.dsChciShared.Tables("CICLICHI").Select("codditt = " & CLN__STD.CStrSQL(rowDiff(i).Item("codditt").ToString) & " AND ddc_coddb = " & CLN__STD.CStrSQL(rowDiff(i).Item("ddc_coddb").ToString) _
                    & " AND ddc_riga = " & CLN__STD.NTSCInt(rowDiff(i).Item("ddc_riga").ToString) & " AND ddc_codchia = " & CLN__STD.CStrSQL(rowDiff(i).Item("ddc_codchia").ToString) & " AND ddc_valchia = " & CLN__STD.CStrSQL(rowDiff(i).Item("ddc_valchia").ToString))
            ' Example: two new rows that share company, database, line, key code and key value
            ' each match both rows, so the length is 2 and saving stops at the first of them.
            If rowKeys.Length > 1 Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129132338180635963, "Esiste gia una riga con le stesse caratteristiche")))
                ChciTestPreSalva = False
                Exit Function
            End If
            Next i

            ChciTestPreSalva = True

        Catch ex As Exception
            ' When GestErrorCallThrow is set, the formatted error is rethrown to the caller and
            ' the lines below are not reached. Otherwise it is raised as a message event and the
            ' method reports failure, a pattern repeated in every method here.
            If CLN__STD.GestErrorCallThrow Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            ChciTestPreSalva = False
        End Try

    End Function

    'Chiamata dal programma per creare una nuova riga nella griglia
    'valori chiave/cicli (nella transazione).
    Public Overridable Sub ChciNuovo()
        Try
            ' The new row is added at once, so it has the Added state and ChciTestPreSalva will
            ' check it; the flag tells callers that unsaved changes now exist.
            Me.dsChciShared.Tables("CICLICHI").Rows.Add(Me.dsChciShared.Tables("CICLICHI").NewRow())
            Me.bChciHasChanges = True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    'Chiamata dal programma per annullare le modifiche correnti.
    Public Overridable Function ChciRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            ' nRow indexes into the rows matching strFilter, not the whole table. Any error raises
            ' the error message and leaves the result at its default False.
            Me.dsChciShared.Tables("CICLICHI").Select(strFilter)(nRow).RejectChanges()
            ' RejectChanges restores the original values of an edited row or takes a newly added
            ' row out of the table; the change flag is then cleared for the whole grid.
            Me.bChciHasChanges = False
            ChciRipristina = True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    'Chiamata dal programma prima che il valore di un campo sia convalidato.

    Public Overridable Sub ChciBeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim objMethod As Reflection.MethodInfo
        Dim callParams() As Object
        Dim MehtodName As String
        Try

            ' The values are compared as strings. When they are equal, strPrevCelValue is
            ' overwritten with the uppercase column name plus ';' (for example DDC_CODCHIA;), so
            ' ChciAfterColUpdate can recognise the no-op.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' The handler name uses the lowercase column name, for example
            ' ChciBeforeColUpdate_ddc_valchia. GetMethod finds only public methods, so a column
            ' without a matching public method passes with no extra checks.
            MehtodName = "ChciBeforeColUpdate_" & e.Column.ColumnName.ToLower

            objMethod = Me.GetType.GetMethod(MehtodName)
            If Not objMethod Is Nothing Then
                callParams = New Object() {sender, e}
                ' The handler gets the same event args and may overwrite e.ProposedValue, either
                ' to reject the value or to normalise it before the row takes it.
                objMethod.Invoke(Me, callParams)
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    'Chiamata dal programma dopo che il valore nel campo è cambiato.
    Public Overridable Sub ChciAfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim objMethod As Reflection.MethodInfo
        Dim callParams() As Object
        Dim MehtodName As String
        Try
            ' This column was marked unchanged by the before-handler. Its marker is cut out, for
            ' example 12 characters for DDC_CODCHIA;, so the next real change to this column is
            ' handled, and nothing else happens.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If
            'Se sono qua veramente è cambiato qualcosa
            Me.bChciHasChanges = True
            ' The GRIAGG event carries the table and column names joined by '§' to listeners of
            ' RemoteEvent.
            Me.ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()

            ' This uses the same naming scheme as the before-handler, for example
            ' ChciAfterColUpdate_ddc_codchia.
            MehtodName = "ChciAfterColUpdate_" & e.Column.ColumnName.ToLower

            objMethod = Me.GetType.GetMethod(MehtodName)
            If Not objMethod Is Nothing Then
                callParams = New Object() {sender, e}
                objMethod.Invoke(Me, callParams)
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Checks a new key code. A blank code, a code containing an apostrophe, or a code that
    ''' ValCodiceDb does not accept against TABCHIA for the current company is rejected by putting
    ''' the current value back. An accepted code is stored uppercase, and a real change of code
    ''' clears ddc_valchia and xx_valchia, so no key value from the previous code stays on the row.
    ''' </summary>
    Public Overridable Sub ChciBeforeColUpdate_ddc_codchia(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim strProblem As String = ""
        Dim dttKeys As DataTable = Nothing

        Try
            If Trim(CLN__STD.NTSCStr(e.ProposedValue)) = "" Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129132878898461640, "Codice chiave non corretto.")))
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Exit Sub
            End If
            ' InStr returns a position starting at 1, or 0 when the text is absent, so any
            ' apostrophe anywhere rejects the value.
            If InStr(1, CLN__STD.NTSCStr(e.ProposedValue), "'") <> 0 Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129132879416409118, "Il codice chiave non può contenere apici semplici.")))
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Exit Sub
            End If

            If oCldDiba.ValCodiceDb(e.ProposedValue.ToString(), Me.strDittaCorrente, "TABCHIA", "S", strProblem, dttKeys, "", "", "") = False Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129132880002184038, "Codice chiave inesistente.")))
                e.ProposedValue = e.Row(e.Column.ColumnName)
            Else
                e.ProposedValue = UCase(CLN__STD.NTSCStr(e.ProposedValue))
                ' The comparison is made after uppercasing. Example: with ABC stored, typing abc
                ' gives ABC, so the key value is kept.
                If CLN__STD.NTSCStr(e.ProposedValue) <> CLN__STD.NTSCStr(e.Row(e.Column.ColumnName)) Then
                    ' The ColumnChanging handler is detached while ddc_valchia is blanked, because
                    ' ChciBeforeColUpdate_ddc_valchia would reject an empty value. Finally
                    ' reattaches the handler even if the assignment throws.
                    RemoveHandler e.Row.Table.ColumnChanging, AddressOf ChciBeforeColUpdate
                    Try
                        e.Row("ddc_valchia") = ""
                    Finally
                        AddHandler e.Row.Table.ColumnChanging, AddressOf ChciBeforeColUpdate
                    End Try
                    e.Row("xx_valchia") = ""
                End If
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub


    ''' <summary>
    ''' Checks a key value: a blank value or one with an apostrophe is rejected, and the value is
    ''' uppercased. When the row already has a key code, GetChipers must return at least one CHIPERS
    ''' row for that code and value, and the first row's cp_desvalchia is copied into xx_valchia.
    ''' With no key code, the uppercased value is accepted without a lookup.
    ''' </summary>
    Public Overridable Sub ChciBeforeColUpdate_ddc_valchia(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strApp As String = ""
        Dim dsChiper As DataSet = Nothing

        Try
            If Trim(CLN__STD.NTSCStr(e.ProposedValue)) = "" Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129132883473063497, "Valore chiave non corretto.")))
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Exit Sub
            End If
            If InStr(1, CLN__STD.NTSCStr(e.ProposedValue), "'") <> 0 Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129132883670143926, "Il valore chiave non può contenere apici semplici.")))
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Exit Sub
            End If
            ' Uppercasing comes before the lookup, so GetChipers always receives the uppercase
            ' value.
            e.ProposedValue = UCase(CLN__STD.NTSCStr(e.ProposedValue))
            If CLN__STD.NTSCStr(e.Row("ddc_codchia")) <> "" Then
                oCldDiba.GetChipers(Me.strDittaCorrente, CLN__STD.NTSCStr(e.Row("ddc_codchia")), CLN__STD.NTSCStr(e.ProposedValue), dsChiper)
                ' No CHIPERS row means this code and value are not a valid pair, so the previous
                ' value is restored and xx_valchia is left as it was.
                If dsChiper.Tables("CHIPERS").Rows.Count = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129132890243469996, "Codice chiave e/o valore chiave non corretti.")))
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Exit Sub
                End If
                e.Row("xx_valchia") = CLN__STD.NTSCStr(dsChiper.Tables("CHIPERS").Rows(0).Item("cp_desvalchia"))
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
#End Region


#Region "Funzionalita' di chiamata della funzionalita' di controllo dati del database"

    'NUove funzionalita' del database
    Public Overridable Function ControlliDB(ByVal lProcedura As Integer, ByRef strLogFile As String) As Boolean
        'Controllo della coerenza del database controlli o correzioni standard o personalizzate per ...
        Dim strName As String = ""
        Dim dsCkdb As New DataSet
        Dim rowSel() As DataRow
        Try
            ' The checking entity is created on the first call and reused afterwards. If it cannot
            ' be set up, the function returns False before any log is opened.
            If IstanziaBN__CKDB() = False Then
                Return False
            End If

            ' The log name is Bs--ckdb_ followed by the current time as yyyyMMddHHmmss; for
            ' example, a run at 09:30:07 gives a name ending in 093007.
            strName = "Bs--ckdb_" & Format(Year(Now), "0000") & Format(Month(Now), "00") & Format(Microsoft.VisualBasic.Day(Now), "00") & Format(Hour(Now), "00") & Format(Minute(Now), "00") & Format(Second(Now), "00")
            oCleCkdb.CaricaDataset(dsCkdb)
            dsCkdb.AcceptChanges()
            ' TABELLA lists the available checks. Only the first row whose numcheck equals
            ' lProcedura is marked with xx_seleziona = S, and when no row matches, the function
            ' returns False without logging.
            rowSel = dsCkdb.Tables("TABELLA").Select("numcheck = " & CLN__STD.CStrSQL(lProcedura))

            If rowSel.Length = 0 Then
                Return False
            End If
            rowSel(0).Item("xx_seleziona") = "S"

            ' The entity receives the dataset with the selection mark in place before logging and
            ' the checks start.
            oCleCkdb.dsShared = dsCkdb

            ' If the log cannot be started, Exit Function returns the default False and no check
            ' runs.
            If Me.oCleCkdb.LogStart(strName, "Controllo coerenza dati") = False Then
                Exit Function
            End If
            oCleCkdb.EseguiControlli(False)
            oCleCkdb.LogStop()

            ' strLogFile is passed ByRef, so the caller gets the log file name only on this
            ' success path.
            strLogFile = oCleCkdb.LogFileName

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' On the first call, NTSIstanziaDll creates BE__CKDB from BEDBDIBA; the method then subscribes
    ''' to its RemoteEvent and initialises it with this object's application, script and oCleComm.
    ''' Later calls return True at once, and a caught error that is not rethrown leaves the default
    ''' False.
    ''' </summary>
    Public Overridable Function IstanziaBN__CKDB() As Boolean
        Dim strError As String
        Dim obj As Object


        Try
            If Not Me.oCleCkdb Is Nothing Then
                Return True
            End If

            strError = ""
            obj = Nothing
            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEDBDIBA", "BE__CKDB", obj, strError, False, _
            "", "") Then
                ' The error text puts the loader's message between '|' marks on a new line.
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & Chr(13) & Chr(10) & "|" _
                & strError & "|"))
            End If
            oCleCkdb = obj
            ' The handler is attached before Init, so events raised during initialisation are
            ' already forwarded.
            AddHandler oCleCkdb.RemoteEvent, AddressOf GestisciEventiEntityCkdb

            If oCleCkdb.Init(oApp, oScript, Me.oCleComm, "", False, "", "") = False Then
                Return False
            End If
            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Every MSG_YESNO prompt from the checking entity is answered YES, so the checks run without
    ''' stopping. Any other event is passed on unchanged to this object's listeners.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityCkdb(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            If e.TipoEvento = "MSG_YESNO" Then
                e.RetValue = "YES"
            Else
                Me.ThrowRemoteEvent(e)
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

#End Region

End Class
