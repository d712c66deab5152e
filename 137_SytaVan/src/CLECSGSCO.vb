' Manages the header record of a contract held in table NNCONTRAS of a shared DataSet. It sits on
' top of a CLDCSGSCO data layer and a dynamically loaded Word entity, and both are prepared in
' Init, which must run before Apri or Nuovo. Apri and Nuovo fill the DataSet, set column defaults
' and rewire the table's ColumnChanging and ColumnChanged events to BeforeColUpdate and
' AfterColUpdate. Those two methods use reflection to dispatch each change to a per-column handler
' such as BeforeColUpdate_nnc_conto. Failures go through GestErrorCallThrow: the error is either
' thrown as an NTSException or raised to listeners as a remote event.
Imports System.Data.OleDb
Imports SytaVan.CLN__STD

Partial Public Class CLECSGSCO
    Inherits CLE__BASE
    ''' <summary>
    ''' Typed view of the base data layer, assigned in Init by casting ocldBase. Apri, Nuovo and the
    ''' code validators all go through it.
    ''' </summary>
    Public oCldGsco As CLDCSGSCO
    Public bNew As Boolean = False
    Public nTabling As Integer
    Public strVersione As String
    Public bNomeDocWordNumero As Boolean
    Public bGestPrezzoUnCanone As Boolean
    Public lCodorgaoperat As Integer
    ''' <summary>
    ''' Identifier of the NNRINNOVI row that BeforeColUpdate_nnc_conto updates with the customer's
    ''' payment code when the account changes.
    ''' </summary>
    Public nIdRin As Integer
    ''' <summary>
    ''' Reset to Nothing on every Apri, so a reopened contract never keeps the previous one's detail
    ''' data.
    ''' </summary>
    Public dsRinnoviShared As DataSet = Nothing
    Public bRinnoviHasChanges As Boolean
    Public dsCorpoShared As DataSet = Nothing
    Public bCorpoHasChanges As Boolean
    Public strTpdetcan As String

    Public bNuovoRinnovo As Boolean
    Public oCleWord As CLE__WORD
    Public lNumcontrDaDupl As Integer
    Public dtTimeStamp As Date
    Public bSostituisci As Boolean
    Public bInDuplicazione As Boolean
    ''' <summary>
    ''' This flag and the next two are set only by VerificaUsoSettaCondCommerciali, when a derived
    ''' type declares its own SettaPrezzo, SettaSconti or SettaProvv.
    ''' </summary>
    Public bUsaVecchiaSettaPrezzo As Boolean = False
    Public bUsaVecchiaSettaSconti As Boolean = False
    Public bUsaVecchiaSettaProvvigioni As Boolean = False
    Public lNumAttrib As Integer
    ''' <summary>
    ''' Contract number that Apri loads, and the default value for both nnc_numcontr and
    ''' nnc_ncontrpr on new rows.
    ''' </summary>
    Public lSecoNumcontr As Integer
    Public bSecoProgCambiato As Boolean
    Public bSecoDisabZoomNuovo As Boolean
    Public bSecoPerSostituzione As Boolean
    ''' <summary>
    ''' These module values are fixed at their declared initial values, and no setter for them
    ''' appears in this class.
    ''' </summary>
    Private Moduli_P As Integer = 4096
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Private ModuliExt_P As Integer = 0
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
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' The data-layer name is swapped before base initialisation so that the base creates a
        ' CLDCSGSCO. The cast two lines below depends on that.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDCSGSCO"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldGsco = CType(ocldBase, CLDCSGSCO)
        oCldGsco.Init(oApp)

        Dim strErrore As String = ""
        Dim oEntity As Object = Nothing
        ' The Word entity is loaded by name at run time, and a load failure stops Init with an
        ' exception instead of returning False.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECRGSOF", "BE__WORD", oEntity, strErrore, False, "", "") = False Then
            Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
        End If
        oCleWord = CType(oEntity, CLE__WORD)
        ' Events from the Word entity are relayed through GestisciEventiEntityWord to this
        ' entity's own listeners.
        AddHandler oCleWord.RemoteEvent, AddressOf GestisciEventiEntityWord
        If oCleWord.Init(oApp, oScript, False, "", "") = False Then Return False
        Return True
    End Function

    Public Overridable Sub VerificaUsoSettaCondCommerciali()
        Try
            ' Types whose full name starts with the base prefix, this class included, are skipped,
            ' so only customised subclasses are inspected.
            If Me.GetType.ToString.StartsWith("SytaVan.CLE") Then Exit Sub
            ' DeclaredOnly limits the scan to public instance methods declared directly on the
            ' runtime type. Lower-casing makes the name match case-insensitive.
            For Each m As System.Reflection.MethodInfo In Me.GetType.GetMethods(Reflection.BindingFlags.DeclaredOnly Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
                Select Case m.Name.ToLower
                    Case "settaprezzo"
                        bUsaVecchiaSettaPrezzo = True
                    Case "settasconti"
                        bUsaVecchiaSettaSconti = True
                    Case "settaprovv"
                        bUsaVecchiaSettaProvvigioni = True
                End Select
            Next
        Catch ex As Exception
            ' Errors are logged through GestError and then dropped, so the flags keep whatever
            ' values they reached.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub GestisciEventiEntityWord(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' Relays the Word entity's event unchanged. If a listener fails, the failure is
            ' handled like any other error of this entity.
            ThrowRemoteEvent(e)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
    Overridable Function IstanziaNTSCondCommerciali() As NTSCondCommerciali
        Try
            Dim oEntity As Object = Nothing
            Dim strErrore As String = ""
            ' The commercial-conditions object is created by type name from another library at
            ' each call, not cached.
            If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECSGSCO", "BN__STD.NTSCondCommerciali", oEntity, strErrore, False, "", "") = False Then
                Throw New NTSException(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
            Else
                Return CType(oEntity, NTSCondCommerciali)
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        ' Reached only when the error was raised as an event rather than thrown, so callers may
        ' receive Nothing.
        Return Nothing
    End Function

    Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim result As Boolean = False
        Dim resultBool As Boolean = False
        Dim dt As New DataTable

        Try
            ' The company code is kept for later calls: Nuovo, SetDefaultValue and the code
            ' validators all read strDittaCorrente.
            strDittaCorrente = strDitta

            ' On a load failure the method returns before dsShared or any handler is touched, so
            ' the previously open contract stays bound.
            resultBool = oCldGsco.GetDataApri(strDittaCorrente, lSecoNumcontr, ds)
            If resultBool = False Then
                Return False
            End If
            ' Unbound columns and defaults are filled before the handlers are attached, so this
            ' set-up does not count as user edits.
            RiempiColonneUnbound(ds)
            oCldGsco.SetTableDefaultValueFromDB("NNCONTRAS", ds)
            Me.SetDefaultValue(ds)
            Try
                ' Detaches from the previous DataSet. On the first call dsShared is still Nothing,
                ' and the empty Catch absorbs the resulting error.
                RemoveHandler dsShared.Tables("NNCONTRAS").ColumnChanging, AddressOf BeforeColUpdate
                RemoveHandler dsShared.Tables("NNCONTRAS").ColumnChanged, AddressOf AfterColUpdate
            Catch ex As Exception

            End Try
            dsShared = ds
            Me.dsRinnoviShared = Nothing
            Me.dsCorpoShared = Nothing
            AddHandler dsShared.Tables("NNCONTRAS").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("NNCONTRAS").ColumnChanged, AddressOf AfterColUpdate
            bHasChanges = False
            bCorpoHasChanges = False
            bNew = False
            ' Records when the contract was opened, right after the change flags are cleared.
            dtTimeStamp = TimeStamp()
            result = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        ' Stays False when an exception was raised as an event instead of being thrown.
        Return result
    End Function

    Public Overridable Sub Nuovo(ByRef ds As DataSet)
        Dim result As Boolean = False
        Try
            ' Reuses the company set by the last Apri. Nuovo has no company parameter of its own.
            result = oCldGsco.GetDataNuovo(strDittaCorrente, ds)
            If result = False Then Exit Sub

            oCldGsco.SetTableDefaultValueFromDB("NNCONTRAS", ds)
            Me.SetDefaultValue(ds)
            Try
                RemoveHandler dsShared.Tables("NNCONTRAS").ColumnChanging, AddressOf BeforeColUpdate
                RemoveHandler dsShared.Tables("NNCONTRAS").ColumnChanged, AddressOf AfterColUpdate
            Catch ex As Exception

            End Try
            dsShared = ds
            AddHandler dsShared.Tables("NNCONTRAS").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("NNCONTRAS").ColumnChanged, AddressOf AfterColUpdate
            ' Leaves exactly one row in the table, and it takes the column DefaultValues set in
            ' SetDefaultValue, such as the company, lSecoNumcontr and today's date.
            ds.Tables("NNCONTRAS").Rows.Clear()
            ds.Tables("NNCONTRAS").Rows.Add(ds.Tables("NNCONTRAS").NewRow())

            bHasChanges = False
            bCorpoHasChanges = False
            bNew = True
            ' Row 0 is the row just added, passed on once bNew is already True.
            CalcolaDataScadenzaFinale(Nothing, 0, ds.Tables("NNCONTRAS").Rows(0))
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overrides Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            ' Reverts the nRow-th row among those matching strFilter in strNomeTabella. An index
            ' outside that selection ends in the empty Catch.
            dsShared.Tables(strNomeTabella).Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            bCorpoHasChanges = False
            bNew = False
            ' Any exception skips this Return, so the function then yields its default value,
            ' False.
            Return True
        Catch ex As Exception

        End Try
    End Function

    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        Dim strErrore As String = ""

        Try
            ' Reads the activity-log option. When the result is a single space, the
            ' application-level ScriviActlogD decides, and True turns logging on as "-1".
            strActLog = ocldBase.GetSettingBus("BSCSGSCO", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
            If strActLog = " " Then
                If oApp.ScriviActlogD = True Then
                    strActLog = "-1"
                End If
            End If
            strActLogProg = "BSCSGSCO"
            strActLogNomOggLog = "NNCONTRAS"
            strActLogDesLog = oApp.Tr(Me, 128550728330311752, "Contratti di assistenza")
            ' DefaultValue affects only rows created afterwards through NewRow, as in Nuovo, not
            ' rows already loaded by Apri.
            ds.Tables("NNCONTRAS").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("NNCONTRAS").Columns("nnc_numcontr").DefaultValue = lSecoNumcontr
            ds.Tables("NNCONTRAS").Columns("nnc_ncontrpr").DefaultValue = lSecoNumcontr
            ds.Tables("NNCONTRAS").Columns("nnc_datastip").DefaultValue = Now.ToShortDateString
            ds.Tables("NNCONTRAS").Columns("nnc_datadec1").DefaultValue = Now.ToShortDateString
            ds.Tables("NNCONTRAS").Columns("nnc_fatturato").DefaultValue = "N"
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    'Eliminare History , Check Chiave primaria e verifica sui campi non nulli
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErrore As String = ""

        Try

            ' When the value does not really change, the column name is stored with a trailing ";"
            ' so that AfterColUpdate can skip its side effects. For example, re-entering 15 in
            ' nnc_conto when it already holds 15 appends "NNC_CONTO;".
            If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            Else
                ' Generic cell checks run before any column-specific handler, and a failure stops
                ' the change through the exception path.
                If CheckCellaShort(e, strErrore) = False Then
                    Throw (New NTSException(strErrore))
                End If

                ' GetMethod matches names case-sensitively. The column name is lower-cased, so
                ' handlers must be named like BeforeColUpdate_nnc_conto.
                Dim strMet As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
                Dim met As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMet)
                If Not (met Is Nothing) Then
                    ' The handler receives the same event-args object, so it can replace
                    ' e.ProposedValue to reject or normalise the value. Its exceptions arrive
                    ' wrapped by reflection.
                    met.Invoke(Me, New Object() {sender, e})
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ' CLECSGSCO.AfterColUpdate
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' Consumes one marker left by BeforeColUpdate for an unchanged value: only that single
            ' occurrence is removed, and nothing else happens.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
            Else
                ' Only real changes set bHasChanges and notify grids. The notification payload is
                ' the table and column joined by "§".
                bHasChanges = True
                'Disattivare questa ThrowRemoteEvent se non si utilizzano programmi di Grid
                ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

                e.Row.EndEdit()    'Necessario per il refresh delle griglie collegate
                e.Row.EndEdit()    'Necessario per il refresh delle griglie collegate

                ' Column-specific follow-up uses the same lower-case naming rule as the
                ' before-update dispatch.
                Dim strMet As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
                Dim met As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMet)
                If Not (met Is Nothing) Then
                    met.Invoke(Me, New Object() {sender, e})
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    '______________________ CAMPI TABELLA GENERATI AUTOMATICAMENTE [INIZIO]______________________

    Public Overridable Sub BeforeColUpdate_nnc_conto(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Dim dt As New DataTable
        Dim i As Integer
        Try
            ' An empty or zero account is accepted as 0 and clears both description columns
            ' without a lookup.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row.Item("xx_desconto1") = ""
                e.Row.Item("xx_desconto2") = ""
                Exit Sub
            End If
            ' Looks the account up in ANAGRA and fills dt. When it is not found, assigning the
            ' current value back to ProposedValue cancels the edit.
            If oCldGsco.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRA", "N", strErrore, dt, "", "", "") = False Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129433620460672823, "Conto inesistente")))
                Exit Sub
            End If
            ' Accounts whose an_tipo is "S" are refused in the same way, by keeping the old value
            ' and warning the user.
            If NTSCStr(dt.Rows(0).Item("an_tipo")) = "S" Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129433621290783183, "Il numero conto inserito non è valido in quanto appartiene ai Sottoconti.")))
                Exit Sub
            End If

            DescrizioneConto(e, True, Nothing)
            ' Stops at the first renewal row whose nnr_rinnid equals nIdRin and gives it the
            ' customer's payment code.
            For i = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
                If NTSCInt(dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_rinnid")) = nIdRin Then                    'se appena inserito, si setta subito il metodo di pagamento [rinnovi]
                    dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_codpaga") = dt.Rows(0).Item("an_codpag")
                    Exit For
                End If
            Next
            ' setta il codice IVA di default
            If NTSCInt(dt.Rows(0).Item("an_codese")) <> 0 Then
                ' On success, strErrore carries the looked-up description, not an error, and it is
                ' copied into xx_codiva.
                If oCldGsco.ValCodiceDb(NTSCStr(dt.Rows(0).Item("an_codese")), strDittaCorrente, "TABCIVA", "N", strErrore, Nothing, "", "", "") = True Then
                    e.Row.Item("nnc_codiva") = NTSCStr(dt.Rows(0).Item("an_codese"))
                    e.Row.Item("xx_codiva") = strErrore
                End If
            End If

            ' These writes, like the VAT ones above, raise their own column-change events, so they
            ' pass through BeforeColUpdate and any handlers for those columns.
            e.Row.Item("nnc_vprovv") = dt.Rows(0).Item("an_abi")
            e.Row.Item("nnc_vprovv2") = dt.Rows(0).Item("an_cab")
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_nnc_coddest(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Dim dt As DataTable = Nothing
        Try
            ' A non-zero destination needs a customer first. Otherwise the destination is reset to
            ' 0 and its description is cleared.
            If NTSCInt(e.Row.Item("nnc_conto")) = 0 And NTSCInt(e.ProposedValue.ToString) <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129433550953964672, "Indicare il Clente prima di selezionare una destinazione.")))
                e.ProposedValue = 0
                e.Row.Item("xx_coddest") = ""
                Exit Sub
            End If
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row.Item("xx_coddest") = ""
                Exit Sub
            End If
            ' The current customer code is passed as an extra key, so the destination must belong
            ' to that customer. When it does not, the old value is kept.
            If oCldGsco.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "DESTDIV", "N", strErrore, dt, NTSCStr(e.Row.Item("nnc_conto")), "", "") = False Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129433548889133572, "Destinazione inesistente per il Cliente indicato.")))
                Exit Sub
            End If
            ' As in the account handler, strErrore holds the description returned by a successful
            ' lookup.
            e.Row.Item("xx_coddest") = strErrore
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
End Class
