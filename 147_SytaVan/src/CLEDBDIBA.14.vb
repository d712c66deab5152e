' Manages two editable tables held in shared datasets: DBNOTE, reached through dsDbnoShared, and
' MOVDISTC, reached through dsAbtcShared. Each table gets column defaults from the current context
' fields. Column changes pass through a pair of handlers: the Before handler validates the value
' and marks unchanged values in strPrevCelValue, and the After handler consumes that mark or flags
' the change, raises GRIAGG and calls an optional per-column method by reflection. Saving runs a
' duplicate and validity check unless deleting, writes the table through
' oCldDiba.ScriviTabellaSemplice and clears the change flag on success. DbnoOnAddNew or AbtcApri
' must run first, because they set the shared datasets.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient


Partial Public Class CLEDBDIBA
    Inherits CLE__BASN

    '**************************************
    '*  Gestione DBNOTE
    '**************************************

    Public Overridable Function DbnoTestPreSalva() As Boolean

        Dim aryRowsFound() As DataRow = dsDbnoShared.Tables("DBNOTE").Select(Nothing, _
                                                                             Nothing, _
                                                                             DataViewRowState.Added Or _
                                                                             DataViewRowState.ModifiedCurrent)
        Try

            'Controllo se esiste già una riga.
            aryRowsFound = dsDbnoShared.Tables("DBNOTE").Select("codditt = " & CStrSQL(strDittaCorrente) & _
                                                                " AND dbn_coddb = " & CStrSQL(strDbnoCodDB) & _
                                                                " AND dbn_codclie = " & lCodClie & _
                                                                " AND dbn_dtinval = " & CDataSQL(strdtInVal) & _
                                                                " AND dbn_codpadre = " & CStrSQL(strCodPadre) & _
                                                                " AND dbn_commeca = " & lCommeca & _
                                                                " AND dbn_lottoin = " & lLottoIn)
            ' The filter takes its values from the class fields, not from the changed rows. It
            ' matches every current row in DBNOTE that shares the present context key, and the row
            ' being saved is one of them. For example, two rows with the same dbn_codclie,
            ' dbn_dtinval, dbn_codpadre, dbn_commeca and dbn_lottoin give Length 2, so the save is
            ' refused.
            If aryRowsFound.Length > 1 Then

                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128793393740692757, "Nota già presente nella selezione")))
                Return False
            End If

            Return True

        Catch ex As Exception

            ' GestErrorCallThrow decides whether the error propagates as an NTSException or is
            ' reported to the caller as a remote event. In the event branch, this function returns
            ' False.
            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                Return False
            End If
        End Try


    End Function


    ''' <summary>
    ''' Runs the duplicate check before writing, except when deleting. Returns True only if the
    ''' write succeeds.
    ''' </summary>
    Public Overridable Function DbnoSalva(ByVal bDelete As Boolean) As Boolean

        Dim bRet As Boolean = False

        Try

        ' A deletion needs no uniqueness check, so the write goes ahead even when duplicates are
        ' present.
        If Not bDelete Then
            If Not Me.DbnoTestPreSalva Then
                Return False
            End If
        End If

        ' Writes the whole DBNOTE table of dsDbnoShared. The dataset must already be set by
        ' DbnoOnAddNew.
        bRet = oCldDiba.ScriviTabellaSemplice(strDittaCorrente, "DBNOTE", dsDbnoShared.Tables("DBNOTE"))

        ' DbnoRecordIsChanged reads this flag, so after a successful save it reports False until
        ' DbnoAfterColUpdate sets it again.
        If bRet Then bDbnoHasChanges = False
        Return bRet

        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ' No Return follows, so the function ends with its default value, False.
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try


    End Function

    ''' <summary>
    ''' Set by DbnoAfterColUpdate only when a value really changes, and cleared by a successful
    ''' DbnoSalva.
    ''' </summary>
    Public ReadOnly Property DbnoRecordIsChanged() As Boolean
        Get
            Return bDbnoHasChanges

        End Get
    End Property

    ''' <summary>
    ''' New DBNOTE rows get the same context values that DbnoTestPreSalva filters on, so every added
    ''' row falls inside that duplicate check.
    ''' </summary>
    Public Overridable Sub DbnoOnAddNew(ByRef ds As DataSet)

        Try

            ds.Tables("DBNOTE").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("DBNOTE").Columns("dbn_coddb").DefaultValue = strDbnoCodDB
            ds.Tables("DBNOTE").Columns("dbn_codpadre").DefaultValue = strCodPadre
            ds.Tables("DBNOTE").Columns("dbn_commeca").DefaultValue = lCommeca
            ds.Tables("DBNOTE").Columns("dbn_lottoin").DefaultValue = lLottoIn
            ds.Tables("DBNOTE").Columns("dbn_codclie").DefaultValue = lCodClie
            ds.Tables("DBNOTE").Columns("dbn_dtinval").DefaultValue = strdtInVal
            ' From here on, DbnoTestPreSalva and DbnoSalva work on this dataset.
            dsDbnoShared = ds

        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Handler for a column that is about to change. An unchanged value is only marked. A changed
    ''' value is validated with CheckCellaShort and then handed to an optional method named after
    ''' the column.
    ''' </summary>
    Public Overridable Sub DbnoBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErrore As String = ""

        Try
            'Verifica se il valore passato è uguale al valore attuale della colonna.
            'In tal caso setta strPrevCelValue che verrà usato da xxxUpdateControls.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                ' Marks the column as rewritten with its own value. For example, setting
                ' dbn_codclie to its current value appends "DBN_CODCLIE;", and DbnoAfterColUpdate
                ' then removes that mark and skips its own work.
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' Throwing here sends the message through the catch block below, so it is reported
            ' like any other error.
            If Not CheckCellaShort(e, strErrore) Then
                Throw New NTSException(strErrore)
            End If

            Dim miMethod As System.Reflection.MethodInfo
            ' Builds the hook name from the lowercase column name, for example
            ' "DbnoBeforeColUpdate_dbn_commeca". Type.GetMethod(String) finds only public methods
            ' with that exact name, so a derived class can add rules for one column by declaring
            ' such a public method.
            Dim strMethodName As String = "DbnoBeforeColUpdate" & "_" & e.Column.ColumnName.ToLower

            miMethod = Me.GetType.GetMethod(strMethodName)

            If Not miMethod Is Nothing Then

                ' The hook receives the same sender and event arguments and can inspect the
                ' proposed value.
                miMethod.Invoke(Me, New Object() {sender, e})

            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try


    End Sub

    Public Overridable Sub DbnoAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            'Verifica se il valore passato è uguale al valore attuale della colonna.
            'In tal caso setta strPrevCelValue che verrà usato da xxxUpdateControls.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Removes exactly one mark: the name plus its ";" separator. For example,
                ' "DBN_CODCLIE;" has length 11 + 1 = 12, leaving strPrevCelValue empty. If the
                ' same column gets repeated no-op writes, each After event consumes one mark.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ' Only real changes reach this line, so DbnoRecordIsChanged is not set by a no-op
            ' write.
            bDbnoHasChanges = True

            ' The GRIAGG event carries "table§column", for example "DBNOTE§dbn_coddb".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()

            Dim miMethod As System.Reflection.MethodInfo
            Dim strMethodName As String = "DbnoAfterColUpdate" & "_" & e.Column.ColumnName.ToLower

            miMethod = Me.GetType.GetMethod(strMethodName)

            If Not miMethod Is Nothing Then

                ' Per-column after-change hook, found the same way as in DbnoBeforeColUpdate.
                miMethod.Invoke(Me, New Object() {sender, e})

            End If
            

        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Checks a code before it is used for a new entry, in this order: it must not be blank, must
    ''' not already exist in DISTBAS and must exist in ARTICO. The first failure raises its message
    ''' and returns False.
    ''' </summary>
    Public Overridable Function DudbCheck(ByVal stredCodart As String) As Boolean

        Try

            If Trim(stredCodart) = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128795156654898491, "Inserire il codice articolo.")))
                Return False
            End If

            'non sia una distinta gestionale
            If oCldDiba.ValCodiceDb(UCase(stredCodart), strDittaCorrente, "DISTBAS", "S") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128795156799736679, "Codice distinta base già esistente.")))
                Return False
            End If

            'Verifico se l'articolo esiste in archivio.
            If Not oCldDiba.ValCodiceDb(UCase(stredCodart), strDittaCorrente, "ARTICO", "S") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128795156780049935, "Articolo inesistente.")))
                Return False
            End If

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Validates an article code typed by the user. An empty code is accepted and clears strDescr.
    ''' Otherwise the ARTICO lookup returns the description in strValue. Unlike DudbCheck, errors
    ''' come back in strErr instead of as an event.
    ''' </summary>
    Public Overridable Function edCodart_Validated(ByVal strCod As String, ByRef strDescr As String, ByRef strErr As String) As Boolean

        Dim strValue As String = ""

        Try

            If strCod <> "" Then

                If Not oCldDiba.ValCodiceDb(strCod, strDittaCorrente, "ARTICO", "S", strValue) Then
                    strErr = oApp.Tr(Me, 128738053628941326, "Codice articolo inesistente.")
                    Return False
                End If

                ' strDescr is changed only when the code is found. On failure it keeps the
                ' caller's value.
                strDescr = strValue

            Else

                strDescr = ""

            End If

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Any input that NTSCInt converts to 0 counts as no commessa and is accepted without a lookup.
    ''' Any other value must exist in COMMESS.
    ''' </summary>
    Public Overridable Function DbcoValidate(ByVal stredComm As String) As Boolean

        Try

            If CLN__STD.NTSCInt(stredComm) = 0 Then Return True

            ' The "N" argument differs from the "S" used for the article and DISTBAS lookups.
            If oCldDiba.ValCodiceDb(stredComm, strDittaCorrente, "COMMESS", "N") = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128796175338240146, "Commessa non presente in archivio.")))
                Return False
            End If

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try


    End Function

    '----------------------------------------------------------------------------------------------------
    '           Componenti - Gestione righe estese della componente materiale.
    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Loads the extended component rows for strAbtcCoddb, strAbtcCodfigli and dAbtcRiga, and also
    ''' sets strDittaCorrente to strDitta.
    ''' </summary>
    Public Overridable Function AbtcApri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

        Dim bEsito As Boolean = False

        Try

            strDittaCorrente = strDitta
            bEsito = oCldDiba.AbtcGetData(strDittaCorrente, strAbtcCoddb, strAbtcCodfigli, dAbtcRiga, ds)

            If Not bEsito Then
                Return False
            End If

            ' Column defaults are first loaded from the database. AbtcSetDefaultValue then
            ' overwrites codditt, mdc_coddb and mdc_riga with the context values.
            Me.ocldBase.SetTableDefaultValueFromDB("MOVDISTC", ds)

            Me.AbtcSetDefaultValue(ds)
            dsAbtcShared = ds
            ' The handlers are attached to the table of the dataset just loaded. Every later edit
            ' of MOVDISTC goes through AbtcBeforeColUpdate and AbtcAfterColUpdate.
            AddHandler dsAbtcShared.Tables("MOVDISTC").ColumnChanging, AddressOf Me.AbtcBeforeColUpdate
            AddHandler dsAbtcShared.Tables("MOVDISTC").ColumnChanged, AddressOf Me.AbtcAfterColUpdate

            ' Freshly loaded data counts as unchanged.
            bAbtcHasChanges = False
            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try

    End Function
    '-------------------------------------------------------------------------------------
    'Salva le modifiche relative ai dati versionati.
    '-------------------------------------------------------------------------------------
    Public Overridable Function AbtcSalva(ByVal bDelete As Boolean) As Boolean
        Dim bRet As Boolean = False

        Try
            If Not bDelete Then
                If Not Me.AbtcTestPreSalva Then
                    Return False
                End If
            End If

            ' Writes the whole MOVDISTC table of dsAbtcShared. It requires an earlier AbtcApri.
            bRet = oCldDiba.ScriviTabellaSemplice(strDittaCorrente, "MOVDISTC", dsAbtcShared.Tables("MOVDISTC"))
            If bRet Then bAbtcHasChanges = False
            Return bRet
        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Checks only added and modified rows. For each one, the parent variant must be filled and
    ''' exist for strAbtcCoddb, the child variant must be filled and exist for strAbtcCodfigli, and
    ''' no other current row may share its key. The first failure raises its message and stops the
    ''' loop.
    ''' </summary>
    Public Overridable Function AbtcTestPreSalva() As Boolean

        Dim aryRowsFound() As DataRow
        Dim i As Integer = 0
        Dim ds As DataSet = Nothing

        Try
            aryRowsFound = dsAbtcShared.Tables("MOVDISTC").Select(Nothing, _
                                                                    Nothing, _
                                                                    DataViewRowState.Added Or _
                                                                    DataViewRowState.ModifiedCurrent)
            ' With nothing added or modified, there is nothing to validate.
            If aryRowsFound.Length = 0 Then
                Return True
            End If

            For i = 0 To aryRowsFound.Length - 1
                If Trim(NTSCStr(aryRowsFound(i)("mdc_tccodvarp"))) = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798603043911842, "Variante padre obbligatoria.")))
                    Return False
                End If
                ' GetDescrArtval fills ds. An empty ARTVAR table is taken to mean the variant does
                ' not exist for that code.
                oCldDiba.GetDescrArtval(strDittaCorrente, strAbtcCoddb, NTSCStr(aryRowsFound(i)("mdc_tccodvarp")), ds)
                If ds.Tables("ARTVAR").Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798606670243708, "Variante padre inesistente.")))
                    Return False
                End If

                If Trim(NTSCStr(aryRowsFound(i)("mdc_tccodvarf"))) = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798607483464622, "Variante figlio obbligatoria.")))
                    Return False
                End If
                oCldDiba.GetDescrArtval(strDittaCorrente, strAbtcCodfigli, NTSCStr(aryRowsFound(i)("mdc_tccodvarf")), ds)
                If ds.Tables("ARTVAR").Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798607946168248, "Variante figlio inesistente.")))
                    Return False
                End If

                'Controllo se esiste già una riga.
                Dim AryRowsDouble() As DataRow
                ' The filter scans all current rows, not only the changed ones, using the row's
                ' company, the context db code and row, and the parent variant. mdc_tccodvarf is
                ' not part of the key, so two rows with parent variant "A" count as duplicates
                ' even when their child variants differ.
                AryRowsDouble = dsAbtcShared.Tables("MOVDISTC").Select("codditt = " & CStrSQL(aryRowsFound(i)("codditt").ToString) & _
                                                                        " AND mdc_coddb = " & CStrSQL(strAbtcCoddb) & _
                                                                        " AND mdc_riga = " & CDblSQL(dAbtcRiga) & _
                                                                        " AND mdc_tccodvarp = " & CStrSQL(NTSCStr(aryRowsFound(i)("mdc_tccodvarp"))))
                If AryRowsDouble.Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798611423077639, "Esiste gia una riga con le stesse caratteristiche")))
                    Return False
                End If
            Next i
            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                Return False
            End If
        End Try
    End Function

    Public Overridable Function AbtcRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Dim aryRowsFound() As DataRow
        Try
            aryRowsFound = dsAbtcShared.Tables("MOVDISTC").Select(strFilter)
            ' nRow indexes the rows matching strFilter, not the whole table; any failure, such as
            ' nRow out of range, raises the error message and returns False.
            aryRowsFound(nRow).RejectChanges()
            bAbtcHasChanges = False
            Return True
        Catch ex As Exception
            ' Both branches pass False as the last argument to GestError, unlike the other
            ' handlers in this class.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            ' Leaving here returns the default value, False.
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Same validate, mark and dispatch pattern as DbnoBeforeColUpdate, with one extra step for
    ''' rows not yet initialised.
    ''' </summary>
    Public Overridable Sub AbtcBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""

        Try

            'Verifica se il valore passato è uguale al valore attuale della colonna.
            'In tal caso setta strPrevCelValue che verrà usato da xxxUpdateControls.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' A change to any column other than mdc_rigaa, on a row whose mdc_rigaa is still 0,
            ' first calls AbtcOnAddNewRow. This happens before the value is checked.
            If e.Column.ColumnName <> "mdc_rigaa" Then
                If NTSCDec(e.Row("mdc_rigaa")) = 0 Then
                    AbtcOnAddNewRow(sender, e)
                End If
            End If

            If Not CheckCellaShort(e, strErrore) Then
                Throw New NTSException(strErrore)
            End If

            Dim miMethod As System.Reflection.MethodInfo
            Dim strMethodName As String = "AbtcBeforeColUpdate" & "_" & e.Column.ColumnName.ToLower

            miMethod = Me.GetType.GetMethod(strMethodName)

            If Not miMethod Is Nothing Then

                miMethod.Invoke(Me, New Object() {sender, e})

            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try


    End Sub

    Public Overridable Sub AbtcAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            'Verifica se il valore passato è uguale al valore attuale della colonna.
            'In tal caso setta strPrevCelValue che verrà usato da xxxUpdateControls.
            If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Consumes the mark left by AbtcBeforeColUpdate for a value rewritten unchanged.
                ' It removes the column name plus its ";".
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ' AbtcRipristina and a successful AbtcSalva clear this flag.
            bAbtcHasChanges = True

            ' For this table the event text is, for example, "MOVDISTC§mdc_tccodvarp".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()

            Dim miMethod As System.Reflection.MethodInfo
            Dim strMethodName As String = "AbtcAfterColUpdate" & "_" & e.Column.ColumnName.ToLower

            miMethod = Me.GetType.GetMethod(strMethodName)

            If Not miMethod Is Nothing Then

                ' Optional per-column hook named "AbtcAfterColUpdate_" plus the lowercase column
                ' name.
                miMethod.Invoke(Me, New Object() {sender, e})

            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try


    End Sub

    ''' <summary>
    ''' New MOVDISTC rows get the same company, db code and row number that AbtcTestPreSalva uses in
    ''' its duplicate filter. AbtcApri calls this method after loading the database defaults, so
    ''' these three values take priority.
    ''' </summary>
    Public Overridable Sub AbtcSetDefaultValue(ByRef ds As DataSet)

        Try

            ds.Tables("MOVDISTC").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("MOVDISTC").Columns("mdc_coddb").DefaultValue = strAbtcCoddb
            ds.Tables("MOVDISTC").Columns("mdc_riga").DefaultValue = dAbtcRiga
        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try

    End Sub

End Class
