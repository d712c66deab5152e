' Runs the editing logic behind a bank table and two tables that hang off each bank: TABBANC (the
' banks), CONDBAN (bank conditions, one row per causale) and TASSI (rates by validity date). Each
' table follows the same cycle. An Apri method loads it through the data object, sets column
' defaults and attaches ColumnChanging/ColumnChanged handlers. Those handlers look up a per-column
' method by name and invoke it through reflection. Salva checks the pending rows and then writes
' the whole table back. Results and questions reach the UI only through ThrowRemoteEvent. The
' required order is Init, then Apri (which sets strDittaCorrente), then setting lCodBanc before
' calling CobaApri or TassApri.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports SytaVan.CLN__STD
Imports Microsoft.VisualBasic
Public Class CLEVEBANC
Inherits CLE__BASN

    Private Moduli_P As Integer = 1073741823 '1073741823 = 111111111111111111111111111111 (30 livelli di menu + 000)
    Private ModuliExt_P As Integer = 1073741823 '1073741823 = 111111111111111111111111111111 (30 livelli di menu + 000)
    Private ModuliSup_P As Integer = 0 '0 = 000000000000000000000000000
    Private ModuliSupExt_P As Integer = 0 '0 = 000000000000000000000000000
    Private ModuliPtn_P As Integer = 0 '0 = 000000000000000000000000000
    Private ModuliPtnExt_P As Integer = 0 '0 = 000000000000000000000000000

    ''' <summary>
    ''' Read-only views of the module masks; nothing in this class assigns the backing fields after
    ''' their initializers.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' When either of these flags is True, the P.d.C. account in tb_conbanc and tb_conanticip is
    ''' checked against the database; nothing in this class sets them.
    ''' </summary>
    Public bModCG As Boolean = False
    Public bModExtCGE As Boolean = False
    ''' <summary>
    ''' Data object for this editor, taken from the base ocldBase in Init; every read, lookup and
    ''' write below goes through it.
    ''' </summary>
    Public oCldBanc As CLDVEBANC
    ''' <summary>
    ''' The TABBANC dataset bound by Apri; Nuovo, Salva, Ripristina and the column handlers all work
    ''' on this same instance.
    ''' </summary>
    Public dsShared As DataSet
    ''' <summary>
    ''' Dirty flag for TABBANC: set by AfterColUpdate and Nuovo, cleared by Apri, Ripristina and a
    ''' successful Salva.
    ''' </summary>
    Public bHasChanges As Boolean = False
    ''' <summary>
    ''' True after CobaNuovo and False after CobaApri; CobaTestPreSalva uses it to decide how many
    ''' matching database rows count as a duplicate.
    ''' </summary>
    Public bCobaNew As Boolean
    Public bCobaHasChanges As Boolean
    Public dsCobaShared As DataSet
    ''' <summary>
    ''' Bank whose conditions and rates are edited; it keys the CONDBAN and TASSI reads and becomes
    ''' the default bank column of new rows there, so it must be set before CobaApri or TassApri.
    ''' </summary>
    Public lCodBanc As Integer = 0
    ''' <summary>
    ''' Bank description filled by CobaApri and used as the default of xx_desbanc in new CONDBAN
    ''' rows.
    ''' </summary>
    Public strDescrBanc As String
    ''' <summary>
    ''' Marker list for CONDBAN, kept apart from the base strPrevCelValue that the TABBANC and TASSI
    ''' handlers share.
    ''' </summary>
    Public strCobaPrevCelValue As String = ""
    ''' <summary>
    ''' TASSI dataset bound by TassApri and written by TassSalva.
    ''' </summary>
    Public dsTassShared As DataSet
    Public bTassHasChanges As Boolean = False

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, _
                        ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                        ByVal bRemoting As Boolean, ByVal strRemoteServer As String, _
                        ByVal strRemotePort As String) As Boolean

        ' The data-layer name is swapped before MyBase.Init runs, so the base builds its data
        ' object under BDVEBANC; the cast on the next line depends on that object actually being a
        ' CLDVEBANC.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDVEBANC"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' The cast raises InvalidCastException if the base created any other data class; oCldBanc
        ' then receives the application context before any other method of this class may use it.
        oCldBanc = CType(ocldBase, CLDVEBANC)
        oCldBanc.Init(oApp)

        Init = True

    End Function

    ''' <summary>
    ''' Loads the firm's TABBANC rows into ds and adds two display columns holding the descriptions
    ''' of the bank and advance accounts. It then makes ds the shared dataset and hooks the column
    ''' events, returning False when the read fails.
    ''' </summary>
    Public Overridable Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

        Dim bRet As Boolean = False
        Dim strCodice As String = ""
        Dim row As DataRow
        Dim i As Integer

        Try

            strDittaCorrente = strDitta
            bRet = oCldBanc.LeggiTabellaSemplice(strDittaCorrente, "TABBANC", ds)

            If bRet = False Then
                Return False
            End If

            ' ds must not already contain these columns: Columns.Add raises DuplicateNameException
            ' on an existing name, so Apri cannot reuse a dataset it has already opened.
            ds.Tables("TABBANC").Columns.Add("xx_conbanc", GetType(System.String))
            ds.Tables("TABBANC").Columns.Add("xx_conanticip", GetType(System.String))
            For Each row In ds.Tables("TABBANC").Rows
                ' A zero account code gets an empty description without a lookup; a non-zero code
                ' is looked up in ANAGRA, and whatever strCodice holds afterwards is copied into
                ' the row.
                If NTSCInt(row("tb_conbanc")) <> 0 Then
                    i = NTSCInt(row("tb_conbanc"))
                    Call oCldBanc.ValCodiceDb( _
                        i.ToString, _
                        strDittaCorrente, _
                        "ANAGRA", _
                        "N", _
                        strCodice)

                    row("xx_conbanc") = strCodice
                Else
                    row("xx_conbanc") = ""
                End If
                If NTSCInt(row("tb_conanticip")) <> 0 Then
                    i = NTSCInt(row("tb_conanticip"))
                    Call oCldBanc.ValCodiceDb( _
                        i.ToString, _
                        strDittaCorrente, _
                        "ANAGRA", _
                        "N", _
                        strCodice)

                    row("xx_conanticip") = strCodice
                Else
                    row("xx_conanticip") = ""
                End If
            Next

            ' Without AcceptChanges the filled description columns would leave every row Modified,
            ' and Salva would send them all back to the database.
            ds.Tables("TABBANC").AcceptChanges()

            ' Database defaults are applied first so that SetDefaultValue can then override
            ' codditt, tb_accinat and tb_addimpa.
            oCldBanc.SetTableDefaultValueFromDB("TABBANC", ds)

            Call SetDefaultValue(ds)

            dsShared = ds
            ' The handlers are attached only after the description fill, so loading does not run
            ' the per-column checks or set bHasChanges.
            AddHandler dsShared.Tables("TABBANC").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("TABBANC").ColumnChanged, AddressOf AfterColUpdate

            bHasChanges = False

            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' With bDelete False, rows are validated by TestPreSalva before writing. With bDelete True,
    ''' validation is skipped and the rates of every deleted bank are removed first. On success
    ''' bHasChanges is cleared.
    ''' </summary>
    Public Overridable Function Salva(ByVal bDelete As Boolean) As Boolean
        Dim bRet As Boolean = False
        Dim i As Integer = 0
        Dim rows() As DataRow

        Try

            TogliNuovaIntatta()
            If bDelete = False Then
                If TestPreSalva() = False Then
                    Return False
                End If
            Else
                ' Deleted rows only have an Original version; reading them with the default
                ' Current version would raise an exception, so the bank code is taken from
                ' DataRowVersion.Original.
                rows = dsShared.Tables("TABBANC").Select(Nothing, Nothing, DataViewRowState.Deleted)
                For i = 0 To rows.Length - 1
                    oCldBanc.CancellaTassiCondbanc(NTSCInt(rows(i)("tb_codbanc", DataRowVersion.Original).ToString), strDittaCorrente)
                Next
            End If

            ' The whole TABBANC table is passed, so every pending insert, update and delete in it
            ' is written in one call.
            bRet = oCldBanc.ScriviTabellaSemplice(strDittaCorrente, _
                "TABBANC", _
                dsShared.Tables("TABBANC"))

            If bRet = True Then bHasChanges = False
            Return bRet

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Function

    Public Overridable Sub Nuovo()

        Try

            ' While a new row is still untouched, a second call adds nothing, so at most one blank
            ' row waits at a time.
            If NuovaIntatta Then Exit Sub
            dsShared.Tables("TABBANC").Rows.Add(dsShared.Tables("TABBANC").NewRow)
            SegnaNuova(dsShared.Tables("TABBANC"))
            bHasChanges = True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' Undoes the pending edits of the nRow-th row matched by strFilter. If the index is out of
    ''' range, the exception is swallowed and the function returns its default False. bHasChanges is
    ''' cleared even if other rows still hold edits.
    ''' </summary>
    Public Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try

            dsShared.Tables("TABBANC").Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False

            Return True

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' A freshly added row that nobody has typed into does not count as a change, even though Nuovo
    ''' set bHasChanges.
    ''' </summary>
    Public ReadOnly Property RecordIsChanged() As Boolean
        Get
            RecordIsChanged = bHasChanges AndAlso Not NuovaIntatta
        End Get
    End Property

    Public Overridable Sub SetDefaultValue(ByRef ds As DataSet)

        Try

            ' Every new TABBANC row is stamped with the firm loaded by Apri, so Apri must have run
            ' before Nuovo.
            ds.Tables("TABBANC").Columns("codditt").DefaultValue = strDittaCorrente

            ds.Tables("TABBANC").Columns("tb_accinat").DefaultValue = 6

            ds.Tables("TABBANC").Columns("tb_addimpa").DefaultValue = 6

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' ColumnChanging handler for TABBANC. It filters out no-op edits, runs the generic cell check,
    ''' then calls the column-specific method, which may overwrite e.ProposedValue to reject or
    ''' adjust the edit.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErrore As String = ""

        Try

            ' When the value does not change, the column is marked as "COLUMN;" so that
            ' AfterColUpdate skips its work. The marker replaces the whole string instead of being
            ' appended, so only one pending marker survives.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper() + ";"
                Exit Try
            End If

            ' A failed cell check is raised here and caught by this method's own Catch, so it is
            ' reported through GestError and ThrowRemoteEvent like any other error.
            If Not CLN__STD.CheckCellaShort(e, strErrore) Then
                Throw New NTSException(strErrore)
            End If

            ' For example, an edit to tb_abi looks up the public method "BeforeColUpdate_tb_abi".
            ' Me.GetType() finds overrides in derived classes, and columns without such a method
            ' get only the generic check.
            Dim strNomeFunc As String = "BeforeColUpdate_" + e.Column.ColumnName.ToLower
            Dim miInfo As System.Reflection.MethodInfo = Me.GetType().GetMethod(strNomeFunc)

            If Not miInfo Is Nothing Then
                miInfo.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' ColumnChanged handler for TABBANC: it consumes the no-op marker, or else marks the record
    ''' dirty, notifies the grid and dispatches to "AfterColUpdate_" plus the column name.
    ''' </summary>
    Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            ' For column tb_abi, the marker "TB_ABI;" is found and its 7 characters (name length 6
            ' plus the semicolon) are removed. The edit then skips the dirty flag, the grid event
            ' and the column method.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Try
            End If

            ' The GRIAGG event carries table and column joined by "§", for example
            ' "TABBANC§tb_cab".
            bHasChanges = True
            ' Condizione per aggiornare griglia aggiornabile 
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()

            Dim strNomeFunc As String = "AfterColUpdate_" + e.Column.ColumnName.ToLower
            Dim miInfo As System.Reflection.MethodInfo = Me.GetType().GetMethod(strNomeFunc)

            If Not miInfo Is Nothing Then
                miInfo.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' Rejects a bank code already used by another row in the loaded table by putting the current
    ''' value back into e.ProposedValue, which turns the edit into no change.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_codbanc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim rows() As DataRow = Nothing

        Try

            ' With only one row in the table there is nothing to compare against; Select's default
            ' state skips deleted rows.
            If dsShared.Tables("TABBANC").Rows.Count > 1 Then
                rows = dsShared.Tables("TABBANC").Select("tb_codbanc = " & e.ProposedValue.ToString)

                If rows.Length > 0 Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128171551470156250, "Cod. Banca già esistente: inserire un nuovo Codice Banca.")))
                    Exit Sub
                End If
            End If

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' Checks a new bank account code. Values of 0 or below clear the description. Positive values
    ''' are checked against the chart of accounts when a module flag is on, then compared with the
    ''' other banks; the user may accept a code another bank already uses.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_conbanc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim bRet As Boolean = False
        Dim rows() As DataRow = Nothing
        Dim retEvent As NTSEventArgs = Nothing
        Dim strCodice As String = ""

        Try

            If NTSCInt(e.ProposedValue) > 0 Then

                ' With both module flags off, no lookup happens and strCodice stays empty, so
                ' xx_conbanc is set to an empty description.
                If bModCG Or bModExtCGE Then
                    bRet = oCldBanc.ValCodiceDb( _
                        e.ProposedValue.ToString, _
                        strDittaCorrente, _
                        "ANAGRAS", _
                        "N", _
                        strCodice)

                    If bRet = False Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128171551533437500, "Cod. Conto P.d.C. inesistente.")))
                        Exit Sub
                    End If
                End If

                ' The message names the first other bank found with the same account. RetValue is
                ' read right after ThrowRemoteEvent returns, so the receiver must answer the
                ' MSG_YESNO event during that call.
                If dsShared.Tables("TABBANC").Rows.Count > 1 Then
                    rows = dsShared.Tables("TABBANC").Select("tb_conbanc = " & e.ProposedValue.ToString)
                    If rows.Length > 0 Then
                        retEvent = New NTSEventArgs("MSG_YESNO", _
                        oApp.Tr(Me, 128171551599843750, "Cod. Conto P.d.C. già utilizzato nella Banca n° |" _
                        & NTSCInt(rows(0)("tb_codbanc")) & "|." & vbCrLf & "Proseguire ugualmente?"))
                        ThrowRemoteEvent(retEvent)
                        If retEvent.RetValue = "NO" Then
                            ' Answering "NO" reverts the edit and leaves the previous description
                            ' in place.
                            e.ProposedValue = e.Row(e.Column.ColumnName)
                            Exit Sub
                        End If
                    End If
                End If
                e.Row("xx_conbanc") = strCodice
            Else
                e.Row("xx_conbanc") = ""
            End If


        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' A positive ABI is checked without a firm. When it exists, the CAB is reset to 0 and the
    ''' SWIFT code is cleared, since both belong to the old ABI.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_abi(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim bRet As Boolean

        Try

            If NTSCInt(e.ProposedValue) > 0 Then
                bRet = oCldBanc.ValCodiceDb( _
                    e.ProposedValue.ToString, _
                    "", _
                    "ABI", _
                    "N", _
                    "")
                If bRet = False Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128171551662812500, "Cod. ABI inesistente.")))
                    Exit Sub
                End If
                ' This assignment raises a nested ColumnChanging for tb_cab;
                ' BeforeColUpdate_tb_cab does nothing for 0, so the reset goes through.
                e.Row("tb_cab") = 0
                e.Row("tb_swift") = ""
            End If


        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' A positive CAB needs an ABI already in the row. The lookup is done for that ABI and returns
    ''' its data in dt, from which the SWIFT code is copied. Values of 0 or below pass unchecked.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_cab(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim bRet As Boolean
        Dim dt As New DataTable
        Dim strCodice As String = ""

        Try

            If NTSCInt(e.ProposedValue) > 0 Then
                ' Without an ABI the edit is reverted and the user is told to enter the ABI first.
                If NTSCInt(e.Row("tb_abi")) = 0 Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128171551745156250, "Inserire il Cod. ABI prima di digitare il Cod. CAB.")))
                Else
                    bRet = oCldBanc.ValCodiceDb( _
                        e.ProposedValue.ToString, _
                        "", _
                        "CAB", _
                        "N", _
                        strCodice, _
                        dt, _
                        e.Row("tb_abi").ToString)
                    If bRet = False Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128171551801875000, "Cod. CAB inesistente.")))
                        Exit Sub
                    End If
                    ' Only the first row that the lookup returned in dt is read for abcswift.
                    e.Row("tb_swift") = NTSCStr(dt.Rows(0)("abcswift"))


                End If


            End If


        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        Finally

            ' dt is cleared on every path, including after an error.
            dt.Clear()

        End Try

    End Sub

    ''' <summary>
    ''' Works like tb_conbanc but has no check for other banks. With both module flags off, a
    ''' positive value is accepted and xx_conanticip is left as it was.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_conanticip(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim bRet As Boolean = False
        Dim rows() As DataRow = Nothing
        Dim retEvent As NTSEventArgs = Nothing
        Dim strCodice As String = ""

        Try

            If NTSCInt(e.ProposedValue) > 0 Then

                If bModCG Or bModExtCGE Then
                    bRet = oCldBanc.ValCodiceDb( _
                        e.ProposedValue.ToString, _
                        strDittaCorrente, _
                        "ANAGRAS", _
                        "N", _
                        strCodice)

                    If bRet = False Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129555551850683593, "Cod. Conto P.d.C. inesistente.")))
                        Exit Sub
                    End If
                    e.Row("xx_conanticip") = strCodice
                End If
            Else
                e.Row("xx_conanticip") = ""
            End If

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' Checks added and modified TABBANC rows before saving and stops at the first one whose bank
    ''' code converts to 0. Only the zero case is tested here; duplicates are stopped earlier by
    ''' BeforeColUpdate_tb_codbanc.
    ''' </summary>
    Public Overridable Function TestPreSalva() As Boolean
        Dim rows() As DataRow = dsShared.Tables("TABBANC").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        Dim i As Integer = 0

        Try

            For i = 0 To rows.Length - 1
                If NTSCInt(rows(i)("tb_codbanc")) = 0 Then
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128171551867500000, "Il Cod. Banca deve essere un valore compreso tra 1 e 9999.")))
                    Return False
                End If
            Next

            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

            Return False

        End Try

    End Function

    ''' <summary>
    ''' The check is passed to the data object for the current firm. strMsg is returned by reference
    ''' so that the caller can show the reason when deletion is refused.
    ''' </summary>
    Public Overridable Function TestPreCancella(ByVal nCodBanc As Integer, ByRef strMsg As String) As Boolean

        Try
            Return oCldBanc.TestPreCancella(strDittaCorrente, nCodBanc, strMsg)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If
            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reached through reflection from AfterColUpdate after a real ABI change; the UI receives an
    ''' AggiornaColoreAbiCab event with an empty payload.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_tb_abi(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Call ThrowRemoteEvent(New NTSEventArgs("AggiornaColoreAbiCab", ""))
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If
            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub
    
    ''' <summary>
    ''' Same notification as for tb_abi, so either half of the ABI/CAB pair refreshes the UI.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_tb_cab(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Call ThrowRemoteEvent(New NTSEventArgs("AggiornaColoreAbiCab", ""))
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If
            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub
    
    ' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' ''
    ''                                                SEZIONE CONDIZIONI BANCARIE
    ' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' ''

    Public Overridable Sub CobaSetDefaultValue(ByRef ds As DataSet)

        ' The bank-related defaults come from lCodBanc and strDescrBanc, so CobaApri fills
        ' strDescrBanc before calling this method, and rows added later inherit the bank being
        ' edited.
        Try

            ds.Tables("CONDBAN").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("CONDBAN").Columns("cb_codbanc").DefaultValue = lCodBanc
            ds.Tables("CONDBAN").Columns("cb_causale").DefaultValue = "0"
            ds.Tables("CONDBAN").Columns("cb_addspop").DefaultValue = "N"
            ds.Tables("CONDBAN").Columns("cb_spesaop").DefaultValue = " 0"
            ds.Tables("CONDBAN").Columns("cb_avaind").DefaultValue = "+"
            ds.Tables("CONDBAN").Columns("cb_ggvalu").DefaultValue = "0"
            ds.Tables("CONDBAN").Columns("cb_valfiss").DefaultValue = "S"
            ds.Tables("CONDBAN").Columns("cb_impboll").DefaultValue = "0"
            ds.Tables("CONDBAN").Columns("xx_desbanc").DefaultValue = strDescrBanc

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' Loads the conditions of bank lCodBanc for the firm chosen in Apri. It fetches the bank
    ''' description and sets defaults, then binds dsCoba as the shared dataset with its handlers
    ''' attached and returns False when the read fails.
    ''' </summary>
    Public Overridable Function CobaApri(ByRef dsCoba As DataSet) As Boolean

        Dim bRet As Boolean = False

        Try

            bRet = oCldBanc.GetCondBan(strDittaCorrente, lCodBanc, dsCoba)

            If bRet = False Then
                Return False
            End If

            ' The description is reset before the lookup so that a bank not found in TABBANC does
            ' not keep the previous bank's description.
            strDescrBanc = ""
            Call oCldBanc.ValCodiceDb( _
                CLN__STD.NTSCStr(lCodBanc), _
                strDittaCorrente, _
                "TABBANC", _
                "N", _
                strDescrBanc)

            oCldBanc.SetTableDefaultValueFromDB("CONDBAN", dsCoba)

            CobaSetDefaultValue(dsCoba)

            dsCobaShared = dsCoba
            AddHandler dsCobaShared.Tables("CONDBAN").ColumnChanging, AddressOf CobaBeforeColUpdate
            AddHandler dsCobaShared.Tables("CONDBAN").ColumnChanged, AddressOf CobaAfterColUpdate

            ' AcceptChanges does not raise column events, so attaching the handlers first is
            ' harmless; it leaves the loaded rows Unchanged so that CobaSalva writes only later
            ' edits.
            dsCobaShared.Tables("CONDBAN").AcceptChanges()
            bCobaHasChanges = False
            bCobaNew = False

            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Unlike Nuovo, no untouched-row guard applies, so each call adds another blank row. bCobaNew
    ''' switches CobaTestPreSalva to its stricter duplicate rule.
    ''' </summary>
    Public Overridable Sub CobaNuovo()

        Try

            dsCobaShared.Tables("CONDBAN").Rows.Add(dsCobaShared.Tables("CONDBAN").NewRow)
            bCobaHasChanges = True
            bCobaNew = True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' Same behaviour as Ripristina, applied to CONDBAN and bCobaHasChanges.
    ''' </summary>
    Public Overridable Function CobaRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try

            dsCobaShared.Tables("CONDBAN").Select(strFilter)(nRow).RejectChanges()
            bCobaHasChanges = False

            Return True

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' A delete skips CobaTestPreSalva and, unlike Salva, removes nothing in other tables; the full
    ''' CONDBAN table is written and the dirty flag is cleared only on success.
    ''' </summary>
    Public Overridable Function CobaSalva(ByVal bDelete As Boolean) As Boolean

        Dim bRet As Boolean = False

        Try

            If bDelete = False Then
                If CobaTestPreSalva() = False Then
                    Return False
                End If
            End If

            bRet = oCldBanc.ScriviTabellaSemplice(strDittaCorrente, _
                "CONDBAN", _
                dsCobaShared.Tables("CONDBAN"))

            If bRet = True Then bCobaHasChanges = False
            Return bRet

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try


    End Function

    ''' <summary>
    ''' For each added or modified condition, the causale must be non-zero and must not already be
    ''' stored for this bank. The database is queried once per row through GetCheckCondBan.
    ''' </summary>
    Public Overridable Function CobaTestPreSalva() As Boolean
        Dim rows() As DataRow
        Dim i As Integer = 0
        Dim ds As DataSet = Nothing

        Try
            rows = dsCobaShared.Tables("CONDBAN").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            For i = 0 To rows.Length - 1
                If NTSCInt(rows(i)("cb_causale")) = 0 Then
                    Call ThrowRemoteEvent(New NTSEventArgs("", _
                    oApp.Tr(Me, 127791222114062500, "Il campo causale banca deve contenere un valore diverso da 0")))
                    Return False
                End If
                Call oCldBanc.GetCheckCondBan(strDittaCorrente, lCodBanc, NTSCInt(rows(i)("cb_causale")), ds)
                ' An existing row being edited is already one of the matches, so it is rejected
                ' only at 2 or more; after CobaNuovo, a single match rejects. For example,
                ' re-saving causale 3 gives 1 match and passes, while a new row with causale 3
                ' also gives 1 match and fails. bCobaNew applies to the whole table, not to each
                ' row.
                If (ds.Tables("CONDBAN").Rows.Count > 0 And bCobaNew) Or (ds.Tables("CONDBAN").Rows.Count > 1 And Not bCobaNew) Then
                    Call ThrowRemoteEvent(New NTSEventArgs("", _
                     oApp.Tr(Me, 129012222715757871, "Condizione bancaria già esistente.")))
                    Return False
                End If
            Next

            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Unlike RecordIsChanged, a blank row just added by CobaNuovo does count as a change.
    ''' </summary>
    Public ReadOnly Property CobaRecordIsChanged() As Boolean
        Get
            CobaRecordIsChanged = bCobaHasChanges
        End Get
    End Property

    ''' <summary>
    ''' ColumnChanging for CONDBAN, with the same steps as BeforeColUpdate but with its own marker
    ''' string and the "CobaBeforeColUpdate_" method prefix.
    ''' </summary>
    Public Overridable Sub CobaBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErrore As String = ""

        Try

            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strCobaPrevCelValue = e.Column.ColumnName.ToUpper() + ";"
                Exit Try
            End If

            If Not CLN__STD.CheckCellaShort(e, strErrore) Then
                Throw New NTSException(strErrore)
            End If

            Dim strNomeFunc As String = "CobaBeforeColUpdate_" + e.Column.ColumnName.ToLower
            Dim miInfo As System.Reflection.MethodInfo = Me.GetType().GetMethod(strNomeFunc)

            If Not miInfo Is Nothing Then
                miInfo.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' ColumnChanged for CONDBAN. It consumes the marker from strCobaPrevCelValue, or else sets
    ''' bCobaHasChanges, raises GRIAGG (for example "CONDBAN§cb_causale") and dispatches to
    ''' "CobaAfterColUpdate_" plus the column name.
    ''' </summary>
    Public Overridable Sub CobaAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If strCobaPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";") > -1 Then
                strCobaPrevCelValue = strCobaPrevCelValue.Remove(strCobaPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Try
            End If

            bCobaHasChanges = True
            ' Condizione per aggiornare griglia aggiornabile 
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()

            Dim strNomeFunc As String = "CobaAfterColUpdate_" + e.Column.ColumnName.ToLower
            Dim miInfo As System.Reflection.MethodInfo = Me.GetType().GetMethod(strNomeFunc)

            If Not miInfo Is Nothing Then
                miInfo.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' Validates a causale against TABCAUC and fills its description. It then refuses a causale
    ''' this bank already has in the database, putting back both the old value and the old
    ''' description.
    ''' </summary>
    Public Overridable Sub CobaBeforeColUpdate_cb_causale(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim bRet As Boolean
        Dim strDescr As String
        Dim strCodice As String = ""
        Dim ds As DataSet = Nothing

        Try
            ' The current description is saved first because a successful lookup overwrites
            ' xx_descauc before the duplicate check may need to undo it.
            strDescr = NTSCStr(e.Row("xx_descauc"))
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_descauc") = ""
            Else
                bRet = oCldBanc.ValCodiceDb( _
                            e.ProposedValue.ToString, _
                            strDittaCorrente, _
                            "TABCAUC", _
                            "N", _
                            strCodice)
                If bRet = False Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128399392980742000, "Codice causale non corretto")))
                    ' An invalid causale leaves the Try at once, so the duplicate query is
                    ' skipped.
                    Exit Try
                Else
                    e.Row("xx_descauc") = strCodice
                End If
            End If

            ' This query also runs when the proposed value is 0, after the description has been
            ' cleared. It reads the database, so duplicates that exist only among unsaved rows are
            ' not seen here.
            Call oCldBanc.GetCheckCondBan(strDittaCorrente, lCodBanc, NTSCInt(e.ProposedValue.ToString), ds)
            If ds.Tables("CONDBAN").Rows.Count > 0 Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                e.Row("xx_descauc") = strDescr
                Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129012222650912046, "Condizione bancaria già esistente.")))
                Exit Try
            End If

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' ''
    ''                                               SEZIONE TASSI BANCA
    ' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' '' ''

    Public Overridable Function TassApri(ByVal strDitta As String, ByRef dsTass As DataSet) As Boolean

        Dim bRet As Boolean = False


        Try

            ' Sets the firm itself and loads the rates of bank lCodBanc. It then binds dsTass with
            ' its handlers and defaults, and returns False when the read fails.
            strDittaCorrente = strDitta
            bRet = oCldBanc.GetTassi(lCodBanc, strDitta, dsTass)

            If bRet = False Then
                Return False
            End If

            oCldBanc.SetTableDefaultValueFromDB("TASSI", dsTass)

            dsTassShared = dsTass
            AddHandler dsTassShared.Tables("TASSI").ColumnChanging, AddressOf TassBeforeColUpdate
            AddHandler dsTassShared.Tables("TASSI").ColumnChanged, AddressOf TassAfterColUpdate
            ' New rate rows inherit the bank being edited, the default validity date written here
            ' and the current firm.
            dsTassShared.Tables("TASSI").Columns("tx_codbanc").DefaultValue = lCodBanc
            dsTassShared.Tables("TASSI").Columns("tx_dtvalid").DefaultValue = "01/01/1900"
            dsTassShared.Tables("TASSI").Columns("codditt").DefaultValue = strDittaCorrente

            ' The loaded rows are accepted so that only later edits count as pending for TassSalva
            ' and TassTestPreSalva.
            dsTassShared.Tables("TASSI").AcceptChanges()
            bTassHasChanges = False

            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try


    End Function

    ''' <summary>
    ''' Same save pattern as CobaSalva for TASSI: validation unless deleting, then a full write of
    ''' the table, clearing bTassHasChanges only on success.
    ''' </summary>
    Public Overridable Function TassSalva(ByVal bDelete As Boolean) As Boolean

        Dim bRet As Boolean = False

        Try

            If bDelete = False Then
                If TassTestPreSalva() = False Then
                    Return False
                End If
            End If


            bRet = oCldBanc.ScriviTabellaSemplice(strDittaCorrente, _
                                    "TASSI", _
                                    dsTassShared.Tables("TASSI"))
            If bRet = True Then bTassHasChanges = False

            Return bRet

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' As with CobaRecordIsChanged, rows just added by TassNuovo count as changes.
    ''' </summary>
    Public ReadOnly Property TassRecordIsChanged() As Boolean
        Get
            TassRecordIsChanged = bTassHasChanges
        End Get
    End Property

    ''' <summary>
    ''' Only newly added rates are checked for a clash with a validity date already stored for the
    ''' same bank; modified rows pass, and an empty change set returns True at once.
    ''' </summary>
    Public Overridable Function TassTestPreSalva() As Boolean
        Dim rows() As DataRow
        Dim strMessaggio As String = ""
        Dim i As Integer = 0
        Dim ds As DataSet = Nothing

        Try
            rows = dsTassShared.Tables("TASSI").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            If rows.Length = 0 Then
                Return True
            End If

            For i = 0 To rows.Length - 1
                If rows(i).RowState = DataRowState.Added Then
                    ' The date is passed as ToShortDateString, so its text follows the current
                    ' culture's short date pattern.
                    Call oCldBanc.GetDataValidita( _
                        NTSCInt(rows(i)("tx_codbanc")), _
                        NTSCDate(rows(i)("tx_dtvalid")).ToShortDateString, _
                        strDittaCorrente, _
                        ds)
                    If ds.Tables("TASSI").Rows.Count > 0 Then
                        Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128263652089290727, "Data validità già esistente.")))
                        Return False
                    End If
                End If
            Next

            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Adds one default-filled rate row and marks the table dirty; unlike Nuovo, no untouched-row
    ''' guard applies.
    ''' </summary>
    Public Overridable Sub TassNuovo()

        Try

            dsTassShared.Tables("TASSI").Rows.Add(dsTassShared.Tables("TASSI").NewRow)
            bTassHasChanges = True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Same behaviour as Ripristina, applied to TASSI and bTassHasChanges.
    ''' </summary>
    Public Overridable Function TassRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try

            dsTassShared.Tables("TASSI").Select(strFilter)(nRow).RejectChanges()
            bTassHasChanges = False

            Return True

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' ColumnChanging for TASSI. It runs no CheckCellaShort step and dispatches straight to
    ''' "TassBeforeColUpdate_" plus the column name. Its marker goes into strPrevCelValue, the same
    ''' field the TABBANC handlers use.
    ''' </summary>
    Public Overridable Sub TassBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper() + ";"
                Exit Try
            End If

            Dim strNomeFunc As String = "TassBeforeColUpdate_" + e.Column.ColumnName.ToLower
            Dim miInfo As System.Reflection.MethodInfo = Me.GetType().GetMethod(strNomeFunc)

            If Not miInfo Is Nothing Then
                miInfo.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' ColumnChanged for TASSI. It consumes the shared marker, or else sets bTassHasChanges, raises
    ''' GRIAGG (for example "TASSI§tx_dtvalid") and dispatches to "TassAfterColUpdate_" plus the
    ''' column name.
    ''' </summary>
    Public Overridable Sub TassAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Try
            End If

            bTassHasChanges = True
            ' Condizione per aggiornare griglia aggiornabile 
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()

            Dim strNomeFunc As String = "TassAfterColUpdate_" + e.Column.ColumnName.ToLower
            Dim miInfo As System.Reflection.MethodInfo = Me.GetType().GetMethod(strNomeFunc)

            If Not miInfo Is Nothing Then
                miInfo.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            End If

            Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Sub

End Class
