' Maintains the card-type table (TABRETT) and the promotions linked to each card type (RELINKPT),
' sitting between the grid's dataset events and the CLDRETIPT data layer. Column edits arrive
' through BeforeColUpdate/AfterColUpdate, or their Promo twins, which skip unchanged values and
' then use reflection to dispatch to per-column methods named after the column. Saving runs the
' TestPreSalva checks, hands the whole shared dataset to the data layer and accepts its changes.
' ApriPromo must run before any promotion method, because it stores the promotions dataset in
' dsSharedPromo, which the promo handlers and the tb_sologpv check read.
Imports System
Imports System.Data
Imports System.Runtime.InteropServices

Imports SytaVan.CLN__STD

Public Class CLERETIPT
    Inherits CLERECORE

    ''' <summary>
    ''' Promotions dataset set by ApriPromo; it stays Nothing until then, so the promo methods and
    ''' BeforeColUpdate_tb_sologpv need ApriPromo to have run first.
    ''' </summary>
    Public dsSharedPromo As DataSet
    Public oCldTipt As CLDRETIPT
    ''' <summary>
    ''' Set by the caller before SetDefaultValue runs; together with bModCCC it selects the default
    ''' for tb_sologpv.
    ''' </summary>
    Public bModGPE As Boolean
    Public bModCCC As Boolean

    Private Moduli_P As Integer = &H0
    Private ModuliExt_P As Integer = &H0
    ''' <summary>
    ''' The only non-zero module mask here; all six masks are fixed at these values and exposed
    ''' read-only by the properties below.
    ''' </summary>
    Private ModuliSup_P As Integer = &H2002000
    Private ModuliSupExt_P As Integer = &H0
    Private ModuliPtn_P As Integer = &H0
    Private ModuliPtnExt_P As Integer = &H0

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property


    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property


    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' The name is replaced before MyBase.Init runs, so that call sees the specific value and
        ' not the generic one; a name that is already specific is left as it is.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDRETIPT"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' Must follow MyBase.Init, which fills ocldBase; oCldTipt is the typed reference every
        ' other method in this class uses for data access.
        oCldTipt = ocldBase
        oCldTipt.Init(oApp)
        Return True
    End Function

    ' eventi dataset
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        ' ColumnChanging handler for TABRETT. An unchanged value is only flagged and goes no
        ' further; otherwise the length check runs and then the column's own BeforeColUpdate_
        ' method, if there is one.
        Dim bRes As Boolean
        Dim strErrore As String = ""

        Try
            'eseguire il controllo della lunghezza della cella
            bRes = ValoriUguali(e.ProposedValue.ToString, CStr(e.Row.Item(e.Column.ColumnName).ToString))
            ' Example: tb_tipo proposed "N" while it already holds "N" appends "TB_TIPO;" to
            ' strPrevCelValue, and AfterColUpdate later consumes that token and skips its work.
            If bRes Then
                strPrevCelValue += e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            bRes = Not CheckCellaShort(e, strErrore)
            If bRes Then Throw New NTSException(strErrore)

            'LO SCRIPT PUO' IMPEDIRE LA LEAVE CELLA
            Dim strMethodName As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            ' GetMethod(String) finds public methods only, so a column hook is picked up only if
            ' it is public; it is looked up on the runtime type, so overrides in derived classes
            ' are found too.
            Dim oMethod As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMethodName)
            bRes = (oMethod Is Nothing)

            If Not bRes Then oMethod.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            ' GestErrorCallThrow decides whether the error is thrown again to the caller or only
            ' raised as a remote event.
            bRes = GestErrorCallThrow()
            If bRes Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim bRes As Boolean, oMethod As System.Reflection.MethodInfo
        Dim strMethodName As String

        Try

            'LO SCRIPT E' STATO ATTIVATO DALLA CONIUGAZIONE DELLE REGOLE
            bRes = (strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1)
            If bRes Then
                ' Removes only the first occurrence, so a name queued twice needs two matching
                ' events to be cleared.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bHasChanges = True
            ' The "GRIAGG" event carries the table and column names joined by "§" for the UI.
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            'Richiama la ENDEDIT per la riga attiva
            e.Row.EndEdit()
            e.Row.EndEdit() 'richiamato per rinfrescare dopo conigugazione regole

            strMethodName = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            oMethod = Me.GetType.GetMethod(strMethodName)
            bRes = (Not oMethod Is Nothing)
            If bRes Then oMethod.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            bRes = GestErrorCallThrow()
            If bRes Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_prepagata(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' Passes the proposed prepaid flag with the row's current type. When the pair is
            ' rejected the flag is forced to "N" rather than restored to its old value.
            If (Not VerificaAbilitaTesseraPrepagata(NTSCStr(e.ProposedValue), NTSCStr(e.Row.Item("tb_tipo")))) Then
                e.ProposedValue = "N"
            End If
        Catch exCLE As Exception
            ' The error goes to GestError for logging and is not thrown again, so a failure here
            ' never blocks the edit.
            Dim strMsgErr As String
            strMsgErr = GestError(exCLE, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_tipo(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' Mirror of the tb_prepagata check: here the proposed type is tested against the
            ' current prepaid flag, and a rejected type reverts to the value already in the row.
            If (Not VerificaAbilitaTesseraPrepagata(NTSCStr(e.Row.Item("tb_prepagata")), NTSCStr(e.ProposedValue))) Then
                e.ProposedValue = e.Row.Item("tb_tipo")
            End If
        Catch exCLE As Exception
            Dim strMsgErr As String
            strMsgErr = GestError(exCLE, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_sologpv(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' Relies on ApriPromo having loaded dsSharedPromo; any linked promotion row, including
            ' unsaved ones, blocks a change to tb_sologpv.
            If dsSharedPromo.Tables("RELINKPT").Rows.Count > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130595801556038083, "Operazione non possibile quando sono presenti delle promozioni associate.")))
                e.ProposedValue = e.Row.Item("tb_sologpv")
            End If
        Catch exCLE As Exception
            Dim strMsgErr As String
            strMsgErr = GestError(exCLE, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Function VerificaAbilitaTesseraPrepagata(ByVal strPrepagata As String, ByVal strTipo As String) As Boolean
        Try
            Dim lAnd As Integer
            ' Only the pair prepaid "S" with type "N" is refused; every other combination,
            ' including empty strings, passes.
            lAnd = IIf(strPrepagata = "S" AndAlso strTipo = "N", 1, 0)
            If lAnd Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130268394149355094, "Le tessere 'No Card' non possono essere 'Prepagate'")))
                Return False
            End If

            Return True
        Catch exCLE As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exCLE, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exCLE, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        Try
            ds.Tables("TABRETT").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("TABRETT").Columns("tb_dtscad").DefaultValue = IntSetDate("31/12/2099")
            ' Default chosen from the two module flags: both set gives "E", only bModGPE gives
            ' "S", neither or only bModCCC gives "N".
            If bModGPE AndAlso bModCCC Then
                ds.Tables("TABRETT").Columns("tb_sologpv").DefaultValue = "E"
            ElseIf bModGPE Then
                ds.Tables("TABRETT").Columns("tb_sologpv").DefaultValue = "S"
            Else
                ds.Tables("TABRETT").Columns("tb_sologpv").DefaultValue = "N"
            End If
        Catch exCLE As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exCLE, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exCLE, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    Public Overridable Function TestPreCancella(ByVal dtrRow As DataRow) As Boolean
        Dim dtRet As New DataTable
        Try
            ' If the linked-card query fails, deletion is refused with no message raised here.
            If Not oCldTipt.TessereCollegate(strDittaCorrente, NTSCInt(dtrRow("tb_codrett")), dtRet) Then
                TestPreCancella = False
                Exit Function
            End If
            ' Any linked card row blocks deletion, whatever its state.
            If dtRet.Rows.Count > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129381803864062500, "Esistono delle tessere collegate al tipo tessera. Impossibile procedere alla cancellazione.")))
                TestPreCancella = False
                Exit Function
            End If
            Return True
        Catch exCLE As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exCLE, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exCLE, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    Public Overrides Function TestPreSalva() As Boolean
        Try
            Dim dRows() As DataRow, nRow As Integer
            ' Only added and modified rows are walked; with none, validation passes and the
            ' table-wide checks below never run.
            dRows = dsShared.Tables("TABRETT").Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            For nRow = 0 To dRows.Length - 1
                ' A code of 0 is rejected; NTSCInt also turns an empty or null code into 0.
                If NTSCInt(dRows(nRow).Item("tb_codrett")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129387188026250000, "Il tipo tessera deve essere diverso da 0")))
                    Return False
                End If
                ' The count includes the row itself, so more than 1 means a duplicate. Example: a
                ' new row with code 5 next to a saved row with code 5 gives 2 and fails.
                If dsShared.Tables("TABRETT").Select("tb_codrett = " & NTSCInt(dRows(nRow).Item("tb_codrett"))).Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129387188715156250, "Esiste già un tipo tessera con lo stesso codice")))
                    Return False
                End If
                ' Table-wide rules on type "N" rows, checked again for each changed row. Rows with
                ' sologpv "E" fall in both the E/S and the E/N counts, so one "E" row together
                ' with any "S" or "N" row of type "N" fails; any type "N" row with "A" fails at
                ' once.
                If dsShared.Tables("TABRETT").Select("tb_tipo = 'N' AND tb_sologpv IN ('E', 'S')").Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129387190472187500, "Può esserci solo una tessera di tipo NO CARD")))
                    Return False
                End If
                If dsShared.Tables("TABRETT").Select("tb_tipo = 'N' AND tb_sologpv IN ('E', 'N')").Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130710587035314560, "Può esserci solo un contratto di tipo NO CARD")))
                    Return False
                End If
                If dsShared.Tables("TABRETT").Select("tb_tipo = 'N' AND tb_sologpv IN ('A')").Length > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130710587016057073, "I contratti per agente non possono essere di tipo NO CARD")))
                    Return False
                End If
                ' Original values exist only for rows that were loaded, so new rows skip the
                ' prepaid-change check.
                If Not dRows(nRow).RowState = DataRowState.Added Then
                    ' Only a switch from "S" to "N" is checked; moving to prepaid is left to the
                    ' edit-time check in VerificaAbilitaTesseraPrepagata.
                    If NTSCStr(dRows(nRow).Item("tb_prepagata", DataRowVersion.Original)) = "S" And NTSCStr(dRows(nRow).Item("tb_prepagata")) = "N" Then
                        If oCldTipt.CheckTipoTesseraInUso(strDittaCorrente, NTSCInt(dRows(nRow).Item("tb_codrett"))) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130274288036149870, "Non è possibile cambiare il flag 'Prepagata' perchè il tipo tessera è collegato a delle tessere movimentate.")))
                            Return False
                        End If
                    End If
                End If
                ' A type "N" row always gets the 31/12/2099 expiry, the same date SetDefaultValue
                ' uses, written into the row during validation, before the save.
                If NTSCStr(dRows(nRow).Item("tb_tipo")) = "N" And NTSCDate(dRows(nRow).Item("tb_dtscad")) <> New Date(2099, 12, 31) Then
                    dRows(nRow).Item("tb_dtscad") = New Date(2099, 12, 31)
                End If
            Next
            Return True
        Catch exCLE As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exCLE, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exCLE, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' With bDelete set, validation is skipped, so a deletion is sent to the data layer as is.
    ''' </summary>
    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
        Try
            If Not bDelete Then
                If Not TestPreSalva() Then
                    Return False
                End If
            End If
            If Not oCldTipt.Salva(strDittaCorrente, dsShared) Then
                Return False
            End If

            ' Resets all row states so the next TestPreSalva no longer sees these rows as added or
            ' modified; when the data layer fails, changes stay pending for another attempt.
            dsShared.AcceptChanges()
            Return True
        Catch exCLE As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exCLE, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exCLE, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Always returns True; a failed query and an empty result both produce "nessuno".
    ''' </summary>
    Public Overridable Function GetCatalogoAttivo(ByVal lCodrett As Integer, ByRef strCatalogo As String) As Boolean
        Dim dt As New DataTable
        Try
            If Not oCldTipt.GetCatalogoAttivo(strDittaCorrente, lCodrett, dt) Then
                strCatalogo = "nessuno"
                Return True
            End If
            If dt.Rows.Count > 0 Then
                ' Formatted as code, dash, description; for example code 3 with description "Base"
                ' gives "3 - Base".
                strCatalogo = NTSCInt(dt.Rows(0).Item("tb_codrecp")) & " - " & NTSCStr(dt.Rows(0).Item("tb_desrecp"))
            Else
                strCatalogo = "nessuno"
            End If
            Return True
        Catch exCLE As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exCLE, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exCLE, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

#Region "gestione promo"

    Public Overridable Function ApriPromo(ByVal lTipoTes As Integer, ByRef dsPromo As DataSet) As Boolean
        Try

            ' A zero type becomes -999999 both for the query and for the rel_codrett default set
            ' below.
            If lTipoTes = 0 Then lTipoTes = -999999
            If Not oCldTipt.ApriPromo(strDittaCorrente, lTipoTes, dsPromo) Then Return False

            ' Database defaults are applied first and the application defaults in
            ' SetDefaultValuePromo second, so the second ones take precedence.
            oCldTipt.SetTableDefaultValueFromDB("RELINKPT", dsPromo)
            SetDefaultValuePromo(dsPromo, lTipoTes)
            AddHandler dsPromo.Tables("RELINKPT").ColumnChanging, AddressOf Me.BeforeColUpdatePromo
            AddHandler dsPromo.Tables("RELINKPT").ColumnChanged, AddressOf Me.AfterColUpdatePromo
            ' Stored before the loop below, because the column handlers already attached read
            ' dsSharedPromo once rows are written.
            dsSharedPromo = dsPromo

            ' Colour columns only for the grid, filled with the ARGB value as text for rows whose
            ' xx_valida is "S".
            dsPromo.Tables("RELINKPT").Columns.Add("backcolor_rel_codrepr", GetType(System.String))
            dsPromo.Tables("RELINKPT").Columns.Add("backcolor_rel_abilitato", GetType(System.String))
            dsPromo.Tables("RELINKPT").Columns.Add("backcolor_rel_prior", GetType(System.String))
            Dim r As DataRow
            For Each r In dsPromo.Tables("RELINKPT").Rows
                If NTSCStr(r.Item("xx_valida")) = "S" Then
                    r.Item("backcolor_rel_codrepr") = System.Drawing.Color.YellowGreen.ToArgb
                    r.Item("backcolor_rel_abilitato") = System.Drawing.Color.YellowGreen.ToArgb
                    r.Item("backcolor_rel_prior") = System.Drawing.Color.YellowGreen.ToArgb
                End If

            Next
            ' Accepts the colour writes so they do not count as modifications in TestPreSalvaPromo
            ' or SalvaPromo.
            dsPromo.AcceptChanges()
            Return True

        Catch exCLE As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exCLE, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exCLE, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overridable Sub SetDefaultValuePromo(ByRef ds As DataSet, ByVal lTipoTes As Integer)
        Try
            'SET DI EVENTUALI DEFAULT E VINCOLI APPLICATIVI
            ds.Tables("RELINKPT").Columns("codditt").DefaultValue = strDittaCorrente

            'Inserire l'eventuale chiave del padre se il dataset è composto da più tabelle collegate in relazione Padre/Figlio
            ds.Tables("RELINKPT").Columns("rel_codrett").DefaultValue = lTipoTes


        Catch exCLE As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exCLE, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exCLE, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the pending edits of the row at index nRow and clears bHasChanges.
    ''' </summary>
    Public Overridable Function RipristinaPromo(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsSharedPromo.Tables("RELINKPT").Rows(nRow).RejectChanges()
            bHasChanges = False
            Return True
        Catch exCLE As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exCLE, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exCLE, Me, , oApp.InfoError)))
            End If

        End Try
    End Function

    ''' <summary>
    ''' ColumnChanging handler for RELINKPT, with the same flow as BeforeColUpdate plus automatic
    ''' priority.
    ''' </summary>
    Public Overridable Sub BeforeColUpdatePromo(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim bRes As Boolean
        Dim strErrore As String = ""

        Try
            'eseguire il controllo della lunghezza della cella
            bRes = ValoriUguali(e.ProposedValue.ToString, CStr(e.Row.Item(e.Column.ColumnName).ToString))
            If bRes Then
                strPrevCelValue += e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            'gestione automatica della priorità
            bRes = Not (e.Column.ColumnName = "rel_prior")
            If bRes Then
                bRes = (NTSCInt(e.Row("rel_prior")) = 0)
                If bRes Then Call CorpoOnAddNewRowPromo(sender, e)
            End If

            bRes = Not CheckCellaShort(e, strErrore)
            If bRes Then Throw New NTSException(strErrore)

            'LO SCRIPT PUO' IMPEDIRE LA LEAVE CELLA
            Dim strMethodName As String = "BeforeColUpdatePromo_" & e.Column.ColumnName.ToLower
            Dim oMethod As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMethodName)
            bRes = (oMethod Is Nothing)
            If Not bRes Then oMethod.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            bRes = GestErrorCallThrow()
            If bRes Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    Public Overridable Sub AfterColUpdatePromo(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim bRes As Boolean, oMethod As System.Reflection.MethodInfo
        Dim strMethodName As String

        Try

            'LO SCRIPT E' STATO ATTIVATO DALLA CONIUGAZIONE DELLE REGOLE
            bRes = (strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1)
            If bRes Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bHasChanges = True
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            'Richiama la ENDEDIT per la riga attiva
            e.Row.EndEdit()
            e.Row.EndEdit() 'richiamato per rinfrescare dopo conigugazione regole

            ' Hooks for promotions use the "AfterColUpdatePromo_" prefix, so they never clash with
            ' the card-type hooks.
            strMethodName = "AfterColUpdatePromo_" & e.Column.ColumnName.ToLower
            oMethod = Me.GetType.GetMethod(strMethodName)
            bRes = (Not oMethod Is Nothing)
            If bRes Then oMethod.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            bRes = GestErrorCallThrow()
            If bRes Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdatePromo_rel_codrepr(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDesc As String = ""
        Dim dt As New DataTable
        Try
            ' Zero or empty clears the shown description and accepts the value with no lookup.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("xx_codrepr") = ""
                Exit Sub
            End If
            If oCldTipt.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABREPR", "N", strDesc, dt) Then
                ' Reads tb_sologpv from the parent card type in dsShared, matched by rel_codrett;
                ' the parent row must be present in TABRETT.
                Dim psologpv As String = NTSCStr(dsShared.Tables("TABRETT").Select("tb_codrett = " & NTSCInt(e.Row("rel_codrett")))(0)("tb_sologpv"))
                If Not CompatibilitaTipoTesseraPromozioni(NTSCStr(dt.Rows(0)("tb_tipopr")), psologpv) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130595806886619895, "La promozione indicata non è supportata dalla Tipologia di Tessera\Contratto corrente")))
                    ' Rejection restores the current code by overwriting the proposed value, both
                    ' here and for an unknown promotion below.
                    e.ProposedValue = e.Row.Item("rel_codrepr")
                    Exit Sub
                End If
                e.Row.Item("xx_codrepr") = strDesc
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129387175800312500, "Promozione inesistente.")))
                e.ProposedValue = e.Row.Item("rel_codrepr")
            End If
        Catch exCLE As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exCLE, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exCLE, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    Public Overridable Function SalvaPromo(ByVal bDelete As Boolean) As Boolean
        Try
            If Not bDelete Then
                If Not TestPreSalvaPromo() Then
                    Return False
                End If
            End If
            ' Works like Salva: a save failure keeps the pending changes, and success accepts
            ' them.
            If Not oCldTipt.SalvaPromo(strDittaCorrente, dsSharedPromo) Then
                Return False
            End If

            dsSharedPromo.AcceptChanges()
            Return True
        Catch exCLE As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exCLE, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exCLE, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overridable Function TestPreSalvaPromo() As Boolean
        Dim dRow As DataRow, dRows() As DataRow, i As Integer
        Try
            dRows = dsSharedPromo.Tables("RELINKPT").Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            For i = 0 To dRows.Length - 1
                dRow = dRows(i)
                ' Rows with no promotion code (0 or empty) cannot be saved.
                If NTSCInt(dRow.Item("rel_codrepr")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130595810088688376, "Indicare il codice promozione da associare")))
                    Return False
                End If
                ' Counts every row with the same promotion and card type, this one included, so a
                ' count over 1 means the pair is duplicated.
                If dsSharedPromo.Tables("RELINKPT").Select("rel_codrepr = " & NTSCInt(dRow("rel_codrepr")) & " AND rel_codrett = " & NTSCInt(dRow("rel_codrett"))).Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130669152614504838, "La promozione è già associata al questo tipo tessera\contratto.")))
                    Return False
                End If
            Next
            Return True
        Catch exCLE As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exCLE, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exCLE, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overridable Function CorpoOnAddNewRowPromo(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Try
            Dim dr() As DataRow

            ' The aggregate in the filter returns the rows holding the highest rel_prior, which
            ' are then stepped by 10. Example: priorities 10, 20 and 30 give 40; an empty table
            ' gives 10.
            dr = dsSharedPromo.Tables("RELINKPT").Select("MAX(rel_prior) = rel_prior")
            If dr.Length = 0 Then
                e.Row("rel_prior") = 10
            Else
                e.Row("rel_prior") = NTSCInt(dr(0)("rel_prior")) + 10
            End If
            Return True
        Catch exCLE As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exCLE, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exCLE, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

#End Region


End Class
