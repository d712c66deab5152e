''' <summary>
''' Loads, edits, validates and saves the TABASPE table for one company, with all database work
''' delegated to oCldAspe. Init must run first so that oCldAspe exists. Apri then fills a DataSet,
''' keeps it in dsShared and hooks the table's column events. Every cell edit then flows through
''' BeforeColUpdate and AfterColUpdate, which find per-column handlers by reflection and use
''' strPrevCelValue and bHasChanges to track real changes. Salva, CheckCod and Duplica all work on
''' that same dsShared and strDittaCorrente, so they assume Apri has already succeeded.
''' </summary>
Public Class CLEVEASPE
    Inherits SytaVan.CLE__BASE

    ''' <summary>
    ''' Set only by Init, by casting the base class's ocldBase. Every read and write in this class
    ''' goes through it.
    ''' </summary>
    Public oCldAspe As CLDVEASPE

    ''' <summary>
    ''' This field and the five below are private and assigned only here, so their properties always
    ''' return these starting values.
    ''' </summary>
    Private Moduli_P As Integer = 1073741823
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Private ModuliExt_P As Integer = 1073741823
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Private ModuliSup_P As Integer = 0
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Private ModuliSupExt_P As Integer = 0
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Private ModuliPtn_P As Integer = 0
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Private ModuliPtnExt_P As Integer = 0
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    '-----------------------------------------------------------------------
    Public Overrides Function Init(ByRef App As SytaVan.CLE__APP, ByRef oScriptEngine As SytaVan.INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        '-----------------------------------------------------------------------
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDVEASPE"
        ' The cast on the next line expects the base to have left a CLDVEASPE in ocldBase. CType
        ' throws an InvalidCastException if it holds any other type.
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldAspe = CType(ocldBase, CLDVEASPE)
        oCldAspe.Init(oApp)
        Return True
    End Function

    '-----------------------------------------------------------------------
    Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        '-----------------------------------------------------------------------
        Dim bOk As Boolean = False
        Try
            ' Store the company first, because SetDefaultValue reads strDittaCorrente for the
            ' codditt default.
            strDittaCorrente = strDitta
            ' If the read fails, return before dsShared is set and before any handler is attached.
            bOk = oCldAspe.LeggiTabAspe(strDittaCorrente, ds)
            If bOk = False Then Return False
            ' Database defaults are applied first and SetDefaultValue second, so the defaults it
            ' sets for codditt and tb_desaspe are the last ones written.
            oCldAspe.SetTableDefaultValueFromDB(strNomeTabella, ds)
            SetDefaultValue(ds)
            dsShared = ds
            ' From here on, every change to a cell of this table runs BeforeColUpdate while the
            ' change is pending and AfterColUpdate once it is done.
            AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf Me.BeforeColUpdate
            AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf Me.AfterColUpdate
            ' Loading the table does not count as a user change.
            bHasChanges = False
            Apri = True
        Catch Err As Exception
            ' When the error is not rethrown, Apri is never assigned, so the function returns
            ' False.
            If CLN__STD.GestErrorCallThrow() = True Then Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Function

    '-----------------------------------------------------------------------
    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        '-----------------------------------------------------------------------
        Try
            ds.Tables("TABASPE").Columns("codditt").DefaultValue = strDittaCorrente 'Setto Azienda
            ' A single space is blank once trimmed, so a new row keeping this default fails
            ' TestPreSalva until a real description is entered.
            ds.Tables("TABASPE").Columns("tb_desaspe").DefaultValue = " "
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() = True Then Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub
    '-----------------------------------------------------------------------
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        '-----------------------------------------------------------------------
        Dim strMsg As String = ""
        Try
            ' An edit that does not change the value leaves a marker such as "TB_DESASPE;".
            ' AfterColUpdate removes it and then skips its work, so no change is recorded.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) = True Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            If CLN__STD.CheckCellaShort(e, strMsg) = False Then Throw New NTSException(strMsg)
            ' For example, column tb_codaspe gives "BeforeColUpdate_tb_codaspe". GetMethod(name)
            ' finds only public methods, and the name must match its case.
            Dim strMetName As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            Dim met As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMetName)
            ' GetType returns the runtime type, so a derived class can add or override hooks for
            ' other columns.
            If met Is Nothing = False Then met.Invoke(Me, New Object() {DirectCast(sender, Object), e})
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() = True Then Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub
    '-----------------------------------------------------------------------
    Public Overridable Sub BeforeColUpdate_tb_codaspe(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        '-----------------------------------------------------------------------
        Dim r As DataRow() = Nothing
        Dim strMsg As String = ""
        Try
            ' With one row or fewer there is nothing else for the new code to clash with.
            If dsShared.Tables("TABASPE").Rows.Count > 1 Then
                ' The value goes into the filter unquoted, so it is compared as a number. For
                ' example, a proposed 3 becomes "tb_codaspe = 3".
                r = dsShared.Tables("TABASPE").Select("tb_codaspe = " & e.ProposedValue.ToString)
                If r.Length > 0 Then
                    ' Putting back the row's current value cancels the change but lets the event
                    ' finish without an exception.
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182575973437500, "Codice Aspetto dei beni già esistente: inserire un nuovo codice.")))
                    Exit Sub
                End If
            End If
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() = True Then Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    '-----------------------------------------------------------------------
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        '-----------------------------------------------------------------------
        Try
            ' This consumes the marker left by BeforeColUpdate for an unchanged value. Only the
            ' first "NAME;" is removed, so each unchanged edit is skipped exactly once.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bHasChanges = True

            ' Tells listeners which cell changed, as "table§column", for example
            ' "TABASPE§tb_desaspe".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            ' Ends the row's pending edit before the column hook below runs.
            e.Row.EndEdit()
            e.Row.EndEdit()

            ' Same reflection scheme as BeforeColUpdate. This class itself defines no
            ' AfterColUpdate_ method, so a hook runs only if the runtime type provides one.
            Dim strMetName As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim met As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMetName)
            If met Is Nothing = False Then met.Invoke(Me, New Object() {DirectCast(sender, Object), e})
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() = True Then Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    '-----------------------------------------------------------------------
    Public Overrides Function TestPreSalva() As Boolean
        '-----------------------------------------------------------------------
        Dim rs As DataRow() = dsShared.Tables("TABASPE").Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added)
        ' Only modified and added rows are checked. Unchanged and deleted rows are never
        ' validated.
        Dim i As Integer = 0
        Dim j As Integer = 0
        TestPreSalva = False
        Try
            For i = 0 To rs.Length - 1
                'Controllo chiave
                If CLN__STD.NTSCInt(rs(i).Item("tb_codaspe")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182577065937500, "Il Codice Aspetto dei beni deve essere un valore compreso tra 1 e 9999.")))
                    Return False
                End If
                'Controllo descrizione
                If CLN__STD.NTSCStr(rs(i).Item("tb_desaspe")).Trim() = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182577117500000, "Descrizione Aspetto dei beni obbligatoria.")))
                    Return False
                End If
            Next
            TestPreSalva = True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() = True Then Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, , oApp.InfoError)))
            ' Any exception also ends validation with False.
            TestPreSalva = False
            Exit Function
        End Try
    End Function

    '-----------------------------------------------------------------------
    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
        '-----------------------------------------------------------------------
        Dim bReturn As Boolean = False
        Try
            ' A delete-only save skips the field checks.
            If bDelete = False Then
                If TestPreSalva() = False Then Return False
            End If
            ' When strActLog is not "-1", blank logging fields are passed. Only "-1" sends the
            ' activity-log program, object name and description.
            If strActLog <> "-1" Then
                bReturn = oCldAspe.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), "", "", "")
            Else
                bReturn = oCldAspe.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), strActLogProg, strActLogNomOggLog, strActLogDesLog)
            End If
            ' bHasChanges is cleared only after a successful write, so a failed save keeps the
            ' pending-changes flag.
            If bReturn = True Then bHasChanges = False
            Salva = bReturn
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() = True Then Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Function

    '-----------------------------------------------------------------------
    Public Overridable Function TestPreCancella(ByRef dtrOld As DataRow) As Boolean
        '-----------------------------------------------------------------------
        Try
            ' Always allows the delete. As an Overridable method, it lets a derived class add
            ' conditions that block it.
            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() = True Then Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, , oApp.InfoError)))
            TestPreCancella = False
        End Try
    End Function


    '-----------------------------------------------------------------------
    Public Overridable Function CheckCod(ByVal strCod As String) As Boolean
        '-----------------------------------------------------------------------
        Dim strDescr As String = ""
        Dim dttTmp As DataTable = Nothing
        Try
            ' Only the exact text "0" is caught here. An empty string or "00" goes on to the
            ' database lookup.
            If strCod = "0" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130722814774277525, "Codice aspetto dei beni obbligatorio.")))
                Return False
            End If
            strDescr = ""
            dttTmp = Nothing
            ' ValCodiceDb returning True means the code already exists in TABASPE for this
            ' company, so it cannot be used again.
            If oCldAspe.ValCodiceDb(strCod, strDittaCorrente, "TABASPE", "N", strDescr, dttTmp, "", "", "") = True Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130722814796309339, "Codice Aspetto dei beni '|" & strCod & "|' già esistente.")))
                Return False
            End If
            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() = True Then Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, , oApp.InfoError)))
            ' A code is reported as usable only when it is not "0" and not found in the database.
            Return False
        End Try
    End Function

    '---------------------------------------------
    Public Overridable Function Duplica(ByVal strCodNew As String, ByVal strCodOld As String) As Boolean
        '---------------------------------------------
        Dim i As Integer
        Dim strCol As String = ""
        Dim r As DataRow() = Nothing
        Try
            ' Committing first turns every row Unchanged. Unsaved edits lose their modified state,
            ' and the only row later seen as Added is the copy.
            dsShared.Tables("TABASPE").AcceptChanges()
            'Se la tabella Aspe in ds non è vuota
            If dsShared.Tables("TABASPE").Rows.Count > 0 Then
                ' strCodOld is placed in the filter unquoted, like the proposed value in
                ' BeforeColUpdate_tb_codaspe, so it must be numeric text.
                r = dsShared.Tables("TABASPE").Select("tb_codaspe = " & strCodOld)
                ' The method stops if the source code is not in the loaded table.
                If r.Length = 0 Then Return False
            Else
                Return False
            End If
            'Aggiungo riga
            dsShared.Tables("TABASPE").Rows.Add()
            'Setto chiave nuova
            dsShared.Tables("TABASPE").Rows(dsShared.Tables("TABASPE").Rows.Count - 1).Item("tb_codaspe") = strCodNew
            'Copio tutti i campi
            For i = 0 To dsShared.Tables("TABASPE").Columns.Count - 1
                strCol = dsShared.Tables("TABASPE").Columns(i).ColumnName
                ' The key was set just before the loop and has passed through
                ' BeforeColUpdate_tb_codaspe, which keeps the default if strCodNew is already in
                ' the table. The ts column is left with its default rather than copied.
                If strCol = "tb_codaspe" Or strCol = "ts" Then Continue For
                ' Each assignment goes through BeforeColUpdate and AfterColUpdate, so copied
                ' values raise GRIAGG events and set bHasChanges.
                dsShared.Tables("TABASPE").Rows(dsShared.Tables("TABASPE").Rows.Count - 1).Item(strCol) = r(0).Item(strCol)
            Next
            'Metto in DB
            If Salva(False) = False Then Return False
            ' Commits the saved copy so that later saves do not see it as Added again.
            dsShared.AcceptChanges()
            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() = True Then Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
            ' With no return on this path, the function returns False.
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Function

End Class
