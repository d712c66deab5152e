' Manages one prepagato record (table NNPREPAG, keyed by company and lSepmNumprep) and its sheet
' of NNPREQPRO rows, sitting between the form and the CLDCSPREP data layer. Init creates the data
' layer and a Word entity. Apri or Nuovo then loads the record into dsShared and hooks
' ColumnChanging/ColumnChanged to BeforeColUpdate/AfterColUpdate. Those two handlers use
' reflection to reach per-column methods, which check codes with ValCodiceDb, fill the descriptive
' xx_ columns and recompute used and remaining hours or value from ATTCONSCD sums. Salva runs
' TestPreSalva, which enforces required fields by nnp_fattantic type and compares timestamps,
' before SalvaPrepagato writes the record. The Lqpr* members repeat this cycle for dsLqprShared,
' and every error goes through GestError, either thrown or raised as a remote event.
Imports System.Collections.Generic
Imports SytaVan.CLN__STD

Public Class CLECSPREP
    Inherits CLE__BASE

    ''' <summary>
    ''' Typed view of ocldBase, assigned in Init. Every database read and write in this class goes
    ''' through it.
    ''' </summary>
    Public oCldPrep As CLDCSPREP
    ''' <summary>
    ''' True from Nuovo until a successful Salva. It makes TestPreSalva skip the timestamp check and
    ''' is passed to SalvaPrepagato.
    ''' </summary>
    Public bNew As Boolean = False
    ''' <summary>
    ''' Set only while Salva runs SalvaPrepagato and reset in its Finally block. During that window
    ''' BeforeColUpdate_nnp_qtaore returns at once, so column changes raised while saving skip the
    ''' minutes check and the hours recompute.
    ''' </summary>
    Public bInAggiornamento As Boolean = False
    ''' <summary>
    ''' Created by NTSIstanziaDll in Init. Its RemoteEvent is relayed through
    ''' GestisciEventiEntityWord.
    ''' </summary>
    Public oCleWord As CLE__WORD
    ''' <summary>
    ''' nnp_ultagg as read at Apri and after each Salva. TestPreSalva compares it with a fresh read
    ''' to find concurrent saves.
    ''' </summary>
    Public dtTimeStamp As DateTime
    ''' <summary>
    ''' Key of the current record; nothing in this class assigns it. It must be set before Apri,
    ''' Nuovo, LqprApri and the sum queries, because every data-layer call passes it. It is also the
    ''' default for nnp_numprep.
    ''' </summary>
    Public lSepmNumprep As Int32

    ''' <summary>
    ''' Dataset of NNPREQPRO rows opened by LqprApri. LqprNuovo, LqprSalva and LqprTestPreSalva all
    ''' work on it.
    ''' </summary>
    Public dsLqprShared As DataSet
    ''' <summary>
    ''' Dirty flag for dsLqprShared, kept apart from bHasChanges. It is set by LqprNuovo and
    ''' LqprAfterColUpdate and cleared by LqprApri, LqprRipristina and a successful LqprSalva.
    ''' </summary>
    Public bLqprHasChanges As Boolean = False

    ''' <summary>
    ''' Backing values for the read-only Moduli* properties below. They are fixed here, with only
    ''' Moduli non-zero (4096), and nothing in the class changes them.
    ''' </summary>
    Private Moduli_P As Int32 = 4096
    Private ModuliExt_P As Int32 = 0
    Private ModuliSup_P As Int32 = 0
    Private ModuliSupExt_P As Int32 = 0
    Private ModuliPtn_P As Int32 = 0
    Private ModuliPtnExt_P As Int32 = 0

    ''' <summary>
    ''' Each Moduli* property just returns its private backing field.
    ''' </summary>
    Public ReadOnly Property Moduli() As Int32
        Get
            Moduli = Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Int32
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Int32
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Int32
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Int32
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Int32
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Initialises the base entity, then the typed data layer, then the Word entity. It throws if
    ''' the Word entity cannot be created and returns False if that entity's Init fails.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        'DICHIARZIONI VARIABILI LOCALI
        Dim strErr As String
        Dim oCleObject As Object
        'FINE DICHIARAZIONI

        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDCSPREP"
        End If


        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' Implicit cast of the base data-layer object. If ocldBase is not a CLDCSPREP, this line
        ' fails at run time.
        oCldPrep = ocldBase

        oCldPrep.Init(oApp)

        'CREAZIONE CLASSI PER EVENTI DELLE UNBOUND
        '=========================================

        strErr = ""
        oCleObject = Nothing

        ' Loads BE__WORD from the BECSPREP library into oCleObject. On failure strErr holds the
        ' reason, which is wrapped in the exception message.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECSPREP", "BE__WORD", oCleObject, strErr) Then
            Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
        End If

        oCleWord = oCleObject

        ' The handler is attached before oCleWord.Init, so any RemoteEvent raised while it
        ' initialises is already forwarded.
        AddHandler oCleWord.RemoteEvent, AddressOf GestisciEventiEntityWord
        If Not oCleWord.Init(oApp, oScript, False, "", "") Then
            Return False
        End If
        '=========================================
        'FINE CREAZIONE CLASSI PER EVENTI DELLE UNBOUND


        Return True
    End Function


    ''' <summary>
    ''' Relays Word-entity events to this entity's own listeners. The catch block shows the error
    ''' pattern used throughout: GestErrorCallThrow decides whether the formatted error is thrown as
    ''' NTSException or only raised as a message event, in which case execution carries on.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityWord(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Me.ThrowRemoteEvent(e)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Sub

    '-----------------------
    Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        'DICHIARAZIONI VARIABILI LOCALI
        Dim bRet As Boolean = False
        ' Declared but not used in this method.
        Dim dtShared As New DataTable
        'FINE DICHIARAZIONI

        Try
            ' Stored first because GetDataApri, the defaults and every later code lookup read
            ' strDittaCorrente.
            strDittaCorrente = strDitta

            ' Fills ds with the record for the company and lSepmNumprep. On False the method
            ' returns before any handler is attached, so dsShared still points at whatever was
            ' opened before.
            bRet = oCldPrep.GetDataApri(strDittaCorrente, lSepmNumprep, ds)

            If Not bRet Then
                Apri = False
                Exit Function
            End If


            'ADD 20030107
            'Riempimento colonne Unbound
            RiempiColonneUnbound(ds)
            'FINE ADD 20030107

            'ADD 20030107
            'Settaggio proprieta Default value per Must fill
            oCldPrep.SetTableDefaultValueFromDB("NNPREPAG", ds)
            ' Must run after SetTableDefaultValueFromDB so the values set here override the
            ' database defaults for these columns.
            SetDefaultValue(ds)
            'FINE ADD 20030107

            dsShared = ds

            ' Handlers are attached only after RiempiColonneUnbound and SetDefaultValue have
            ' written to the table. Those writes therefore neither run the per-column validations
            ' nor set bHasChanges.
            AddHandler dsShared.Tables("NNPREPAG").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("NNPREPAG").ColumnChanged, AddressOf AfterColUpdate


            bHasChanges = False
            bNew = False
            ' Baseline for the concurrent-change check in TestPreSalva.
            dtTimeStamp = TimeStamp()
            Apri = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try


    End Function

    ''' <summary>
    ''' Prepares an empty record in ds with one new row whose columns start from the defaults set by
    ''' SetDefaultValue.
    ''' </summary>
    Public Overridable Sub Nuovo(ByRef ds As DataSet)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim bRet As Boolean = False
        'FINE DICHIARAZIONI

        Try
            ' Gets the empty table structure. If it fails, the method leaves silently and no flags
            ' change.
            bRet = oCldPrep.GetDataNuovo(strDittaCorrente, ds)

            If Not bRet Then
                Exit Sub
            End If

            'ADD 20030107
            'Settaggio proprieta Default value per Must fill
            oCldPrep.SetTableDefaultValueFromDB("NNPREPAG", ds)
            ' Defaults must already be on the columns when NewRow is called below, because a new
            ' DataRow takes each column's DefaultValue at creation.
            SetDefaultValue(ds)
            'FINE ADD 20030107

            dsShared = ds

            AddHandler dsShared.Tables("NNPREPAG").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("NNPREPAG").ColumnChanged, AddressOf AfterColUpdate

            ' Any rows returned with the structure are cleared, so the table holds exactly the one
            ' new row.
            ds.Tables("NNPREPAG").Rows.Clear()
            ds.Tables("NNPREPAG").Rows.Add(ds.Tables("NNPREPAG").NewRow)

            ' The new row counts as unsaved, and bNew makes TestPreSalva skip the timestamp
            ' comparison, since the record has no nnp_ultagg yet.
            bHasChanges = True
            bNew = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Sub


    ''' <summary>
    ''' Undoes edits on the nRow-th row of strNomeTabella that matches strFilter. RejectChanges
    ''' restores the row's original values, and an Added row is removed from the table. Any
    ''' exception, such as nRow outside the filtered rows, lands in the empty catch, and the
    ''' function then returns False.
    ''' </summary>
    Public Overrides Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            dsShared.Tables(strNomeTabella).Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            bNew = False
            Ripristina = True
        Catch ex As Exception
        End Try

    End Function

    '20030107
    Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        'INIM
        Dim strErr As String = ""
        'FINE ADD

        Try
            ' Reads the ScriviActlog option. When the result is a single space, the
            ' application-wide ScriviActlogD flag decides, and if it is set strActLog becomes
            ' "-1", the value LqprSalva tests.
            strActLog = ocldBase.GetSettingBus("BSCSPREP", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
            If strActLog = " " Then
                If oApp.ScriviActlogD Then
                    strActLog = "-1"
                End If
            End If
            ' Program, object and description names that the base class's activity logging uses
            ' for this record.
            strActLogProg = "BSCSPREP"
            strActLogNomOggLog = "NNPREPAG"
            strActLogDesLog = oApp.Tr(Me, 128550728330311752, "Prepagati")

            ' Column defaults for rows created afterwards. Company and record number tie a new row
            ' to the current key, nnp_datastip takes today's date in the current culture's short
            ' format, and the computed xx_ columns start at 0.
            ds.Tables("NNPREPAG").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("NNPREPAG").Columns("nnp_numprep").DefaultValue = lSepmNumprep
            ds.Tables("NNPREPAG").Columns("nnp_datastip").DefaultValue = Now.ToShortDateString()
            ds.Tables("NNPREPAG").Columns("nnp_datascan").DefaultValue = IntSetDate("31/12/2099")
            ds.Tables("NNPREPAG").Columns("nnp_fatturato").DefaultValue = "N"
            ds.Tables("NNPREPAG").Columns("xx_valoreresiduo").DefaultValue = NTSCDec(0.0)
            ds.Tables("NNPREPAG").Columns("xx_valoreutilizzato").DefaultValue = NTSCDec(0.0)
            ds.Tables("NNPREPAG").Columns("xx_qtaoreresiduo").DefaultValue = NTSCDec(0.0)
            ds.Tables("NNPREPAG").Columns("xx_qtaoreultimate").DefaultValue = NTSCDec(0.0)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

        End Try
    End Sub
    'FINE ADD

    '----------------------
    Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        ' Locals for the reflection dispatch below.
        Dim strMet As String
        Dim m As System.Reflection.MethodInfo
        'FINE DICHIARAZIONI

        Try
            'Log38
            If ValoriUguali(e.ProposedValue.ToString(), e.Row(e.Column.ColumnName).ToString()) Then
                ' When the proposed value equals the current one as a string, the upper-cased
                ' column name plus ";" is appended to strPrevCelValue and nothing else happens.
                ' For example, writing the same value to nnp_conto appends "NNP_CONTO;".
                ' AfterColUpdate then finds and removes that marker and exits, so no-op writes
                ' neither set bHasChanges nor run column logic.
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If


            ' Base-class cell check on the proposed value. Its message is thrown and then handled
            ' by the catch below like any other error.
            If Not CheckCellaShort(e, strErr) Then
                Throw New NTSException(strErr)
            End If

            ' Dispatches by name, for example nnp_conto goes to BeforeColUpdate_nnp_conto. GetType
            ' returns the runtime type, so derived classes can override or add handlers. GetMethod
            ' without binding flags sees only public methods, which VB Subs declared without an
            ' access modifier are. Such a name must not be overloaded, or GetMethod raises an
            ' ambiguity error.
            strMet = "BeforeColUpdate_" & e.Column.ColumnName.ToLower()
            m = Me.GetType().GetMethod(strMet)
            If Not m Is Nothing Then
                ' Handlers reject a value by setting e.ProposedValue back to the row's current
                ' value, so nothing changes when the event completes.
                m.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Sub
    '----------------------
    Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strMet As String
        ' Runs after a column value is committed. It skips columns marked by BeforeColUpdate as
        ' unchanged; otherwise it marks the record dirty, raises a GRIAGG event carrying
        ' "table§column" for grids, ends the row edit and dispatches to any
        ' AfterColUpdate_<column> method.
        Dim m As System.Reflection.MethodInfo
        'FINE DICHIARAZIONI

        Try
            'CONTROLLO PER EVITARE LOOP
            'Log38
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                'Log38
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length() + 1)
                ' Only the first occurrence of the marker is removed, so each unchanged write in
                ' BeforeColUpdate is matched by exactly one skip here.
                Exit Sub
            End If
            'FINE CONTROLLO PER EVITARE LOOP

            bHasChanges = True

            'GRIGLIE IN AGGIORNAMENTO
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            ' Commits the row's pending edit before the column-specific After method runs.
            e.Row.EndEdit()
            e.Row.EndEdit()


            ' Same name-based dispatch as BeforeColUpdate. This class declares no AfterColUpdate_
            ' methods, so only a derived class can supply them.
            strMet = "AfterColUpdate_" & e.Column.ColumnName.ToLower()
            m = Me.GetType().GetMethod(strMet)
            If Not m Is Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Sub

    'ADD 20030106
    'Testata
    'Campi di INIMPOSTA

    '----------------------------------------------

    Overridable Sub BeforeColUpdate_nnp_coddest(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        'FINE DICHIARAZIONI

        Try
            ' Destination lookup. A value that NTSCInt reads as 0 just clears the description.
            ' Otherwise ValCodiceDb checks DESTDIV with the row's current nnp_conto as an extra
            ' key, so the destination must belong to the customer already on the row. On success,
            ' strErr carries back the text written to xx_coddest.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_coddest") = ""
                Exit Sub
            End If

            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "DESTDIV", "N", strErr, Nothing, NTSCStr(e.Row("nnp_conto"))) Then
                ' Rejection: the proposed value is reset to the stored one so the cell keeps its
                ' old code, and a message event is raised.
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129451929946600716, "Destinazione inesistente")))
                Exit Sub
            End If
            e.Row("xx_coddest") = strErr
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    '----------------------------------------------

    Overridable Sub BeforeColUpdate_nnp_codqpro(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        'FINE DICHIARAZIONI

        Try
            ' Same lookup pattern against TABQPRO, with the returned text shown in xx_codqpro.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codqpro") = ""
                Exit Sub
            End If

            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABQPRO", "N", strErr, Nothing) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129451931282174428, "Qualifica professionale inesistente")))
                Exit Sub
            End If
            e.Row("xx_codqpro") = strErr
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    '----------------------------------------------

    Overridable Sub BeforeColUpdate_nnp_opabit(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        Dim dtOpabit As New DataTable
        'FINE DICHIARAZIONI

        Try
            ' ORGANIG lookup that returns the matching row in dtOpabit rather than a text. The
            ' description joins og_descont and og_descont2 with one space, so "A" and "B" become
            ' "A B".
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_opabit") = ""
                Exit Sub
            End If

            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "ORGANIG", "N", strErr, dtOpabit) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129451933361938312, "Tecnico abituale inesistente")))
                Exit Sub
            End If

            e.Row("xx_opabit") = NTSCStr(dtOpabit.Rows(0).Item("og_descont")) & " " & NTSCStr(dtOpabit.Rows(0).Item("og_descont2"))
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Article code is a string, so the empty check uses NTSCStr. On success the article's
    ''' description, VAT code, counter-entry, numecr and product family are copied into the row.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnp_codart(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        'DICHIARAZIONI VARIABILI LOCALI
        Dim dtShared As New DataTable
        'FINE DICHIARAZIONI
        Try
            If NTSCStr(e.ProposedValue) = "" Then
                e.Row("xx_codart") = ""
                Exit Sub
            End If

            ' Looked up with "S" instead of the "N" used for numeric codes; the matching article
            ' row comes back in dtShared.
            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "ARTICO", "S", Nothing, dtShared) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129451934953283452, "Articolo inesistente")))
                Exit Sub
            End If

            Dim dtrShared As DataRow
            dtrShared = dtShared.Rows(0)
            e.Row("xx_codart") = NTSCStr(dtrShared.Item("ar_descr"))
            ' Each of these writes raises ColumnChanging for its own column. BeforeColUpdate
            ' therefore runs again, and through it the matching handler (nnp_codiva, nnp_controp,
            ' nnp_codcena, nnp_codcfam) validates the copied code and fills its xx_ description.
            e.Row("nnp_codiva") = NTSCInt(dtrShared.Item("ar_codiva"))
            e.Row("nnp_controp") = NTSCInt(dtrShared.Item("ar_controp"))
            e.Row("nnp_codcena") = NTSCInt(dtrShared.Item("ar_numecr"))
            e.Row("nnp_codcfam") = NTSCStr(dtrShared.Item("ar_famprod"))
            dtrShared = Nothing

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
            ' The lookup table is released on every path, including early exits and errors.
            dtShared.Clear()
            dtShared.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' String-keyed family code checked against TABCFAM, with the same empty, reject and describe
    ''' steps as the numeric lookups.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnp_codcfam(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        'FINE DICHIARAZIONI

        Try
            If NTSCStr(e.ProposedValue) = "" Then
                e.Row("xx_codcfam") = ""
                Exit Sub
            End If

            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABCFAM", "S", strErr, Nothing) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129451935293426640, "Famiglia inesistente")))
                Exit Sub
            End If
            e.Row("xx_codcfam") = strErr
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    '-----------------------

    Overridable Sub BeforeColUpdate_nnp_contocontr(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        'FINE DICHIARAZIONI

        Try
            ' Cost-accounting account checked in ANAGCA, with its description going to
            ' xx_contocontr.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_contocontr") = ""
                Exit Sub
            End If

            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "ANAGCA", "N", strErr, Nothing) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129451943252808488, "Conto di C.A. inesistente")))
                Exit Sub
            End If
            e.Row("xx_contocontr") = strErr
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    '-----------------------
    Overridable Sub BeforeColUpdate_nnp_codcena(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        'FINE DICHIARAZIONI

        Try
            ' Cost-centre code checked in TABCENA. This handler also runs when
            ' BeforeColUpdate_nnp_codart copies ar_numecr into nnp_codcena.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codcena") = ""
                Exit Sub
            End If

            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABCENA", "N", strErr, Nothing) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129451938964379420, "Centro di C.A. inesistente")))
                Exit Sub
            End If
            e.Row("xx_codcena") = strErr
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    '-----------------------
    Overridable Sub BeforeColUpdate_nnp_commeca(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        'FINE DICHIARAZIONI

        Try
            ' Code checked in COMMESS, with its description going to xx_commeca.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_commeca") = ""
                Exit Sub
            End If

            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "COMMESS", "N", strErr, Nothing) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129451939455454312, "Commessa inesistente")))
                Exit Sub
            End If
            e.Row("xx_commeca") = strErr
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    '-----------------------
    Overridable Sub BeforeColUpdate_nnp_codcage2(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        'FINE DICHIARAZIONI

        Try
            ' Second agent, checked in the same TABCAGE table as nnp_codcage and with its own
            ' description column and message.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codcage2") = ""
                Exit Sub
            End If

            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABCAGE", "N", strErr, Nothing) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129451940012151684, "Agente 2 inesistente")))
                Exit Sub
            End If
            e.Row("xx_codcage2") = strErr
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    '-----------------------
    Overridable Sub BeforeColUpdate_nnp_codcage(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        'FINE DICHIARAZIONI

        Try
            ' First agent, looked up in TABCAGE like nnp_codcage2.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codcage") = ""
                Exit Sub
            End If

            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABCAGE", "N", strErr, Nothing) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129451940324795928, "Agente inesistente")))
                Exit Sub
            End If
            e.Row("xx_codcage") = strErr
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    '-----------------------
    Overridable Sub BeforeColUpdate_nnp_codpaga(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        'FINE DICHIARAZIONI

        Try
            ' Payment code checked in TABPAGA. It also runs when BeforeColUpdate_nnp_conto copies
            ' the customer's an_codpag into nnp_codpaga.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codpaga") = ""
                Exit Sub
            End If

            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABPAGA", "N", strErr, Nothing) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129451940446510004, "Pagamento inesistente")))
                Exit Sub
            End If
            e.Row("xx_codpaga") = strErr
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    '-----------------------
    Overridable Sub BeforeColUpdate_nnp_controp(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        'FINE DICHIARAZIONI

        Try
            ' Counter-entry code checked in TABCOVE. It also runs when an article sets
            ' nnp_controp.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_controp") = ""
                Exit Sub
            End If

            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABCOVE", "N", strErr, Nothing) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129451942055510716, "Contropatriva inesistente")))
                Exit Sub
            End If
            e.Row("xx_controp") = strErr
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    '-----------------------
    Overridable Sub BeforeColUpdate_nnp_codiva(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        'FINE DICHIARAZIONI

        Try
            ' VAT code checked in TABCIVA. It also runs when an article sets nnp_codiva.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codiva") = ""
                Exit Sub
            End If

            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABCIVA", "N", strErr, Nothing) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129451942406590984, "Codice iva inesistente")))
                Exit Sub
            End If
            e.Row("xx_codiva") = strErr
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub


    '----------------------------------------------

    Overridable Sub BeforeColUpdate_nnp_conto(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim dtConti As DataTable
        ' Receive the two display lines built by DescrizioneConto.
        Dim strDescr1 As String = ""
        Dim strDescr2 As String = ""
        dtConti = New DataTable
        'FINE DICHIARAZIONI

        Try
            ' Clearing the customer clears both description lines and leaves nnp_codpaga as it is.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_conto1") = ""
                e.Row("xx_conto2") = ""
                Exit Sub
            End If

            ' The account row is returned in dtConti and its type is checked next.
            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "ANAGRA", "N", "", dtConti) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129452532649531250, "Conto inesistente")))
                Exit Sub
            End If

            ' Only type "C" accounts are accepted. Other accounts are rejected, and the message
            ' names Fornitori when the type is "F" and Sottoconti for any other type.
            If Not NTSCStr(dtConti.Rows(0).Item("an_tipo")) = "C" Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129452547344193454, "Il numero conto inserito non è valido in quanto appartiene ai " & NTSCStr(IIf(NTSCStr(dtConti.Rows(0).Item("an_tipo")) = "F", "Fornitori", "Sottoconti")) & ".")))
                Exit Sub
            End If

            ' Copies the customer's payment code. This write runs BeforeColUpdate_nnp_codpaga,
            ' which validates it and fills xx_codpaga; a 0 there just clears the text.
            e.Row("nnp_codpaga") = NTSCInt(dtConti.Rows(0).Item("an_codpag"))

            ' Makes a second ANAGRA lookup to build the name and address lines.
            DescrizioneConto(e.ProposedValue.ToString(), strDescr1, strDescr2)

            e.Row("xx_conto1") = strDescr1
            e.Row("xx_conto2") = strDescr2
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    '----------------------------------------------

    Overridable Sub BeforeColUpdate_nnp_qtaore(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim decResto As Decimal
        ' This local hides the class field dsShared, so the ATTCONSCD query result never replaces
        ' the opened dataset.
        Dim dsShared As DataSet = Nothing
        Dim decQtat As Decimal

        'FINE DICHIARAZIONI

        Try
            'INIM 
            If bInAggiornamento Then
                ' Skipped while Salva is writing, see bInAggiornamento.
                Exit Sub
            End If
            'FINE INIM

            decResto = NTSCDec(e.ProposedValue) - Int(NTSCDec(e.ProposedValue))

            ' The fractional part of the value is taken as minutes, so it may not exceed 0.59. For
            ' example, 7.30 passes (fraction 0.30), but 7.75 is rejected because 0.75 > 0.59 and
            ' the cell keeps its old value.
            If decResto > NTSCDec(0.59) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129452547080982114, "I minuti relativi alle ore, se indicati, non devono essere superiori a 59.")))
                Exit Sub
            End If

            ' Hours are recomputed only when the row's type is not "T"; type "T" is tracked by
            ' value instead. The ATTCONSCD sum (Somma, treated as 0 when empty) fills
            ' xx_qtaoreultimate after ConvOra100Ora60. The proposed hours go through
            ' ConvOra60Ora100 into the same form as Somma before the subtraction, and the
            ' difference is converted back for xx_qtaoreresiduo.
            If NTSCStr(e.Row("nnp_fattantic")) <> "T" Then
                decQtat = 0
                oCldPrep.GetAttconscdSumQuant(strDittaCorrente, lSepmNumprep, dsShared)
                If dsShared.Tables("ATTCONSCD").Rows.Count > 0 Then
                    If NTSCStr(dsShared.Tables("ATTCONSCD").Rows(0).Item("Somma")) <> "" Then
                        decQtat = NTSCDec(dsShared.Tables("ATTCONSCD").Rows(0).Item("Somma"))
                    End If
                End If
                e.Row("xx_qtaoreultimate") = ConvOra100Ora60(decQtat)
                decQtat = ConvOra100Ora60(ConvOra60Ora100(NTSCDec(e.ProposedValue), oApp.NDecSuTempiDiba) - decQtat)
                e.Row("xx_qtaoreresiduo") = decQtat
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try


    End Sub
    ''' <summary>
    ''' Switches the row between value mode ("T") and hours mode (any other type) and recomputes the
    ''' matching used and remaining columns. During this event the row still holds the old type,
    ''' which matters for the handlers triggered below.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnp_fattantic(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim dsShared As DataSet = Nothing
        Dim decQtat As Decimal

        Dim strQtat As String
        'FINE DICHIARAZIONI

        Try


            strQtat = NTSCStr(e.ProposedValue)

            If strQtat = "T" Then
                decQtat = 0
                ' In value mode the used total comes from the value sum, and the remainder is
                ' nnp_valtick minus it. For example, a ticket value of 500 with Somma 120 gives
                ' 120 used and 380 remaining.
                GetAttconscdSumVal(dsShared)
                If dsShared.Tables("ATTCONSCD").Rows.Count > 0 Then
                    If NTSCStr(dsShared.Tables("ATTCONSCD").Rows(0).Item("Somma")) <> "" Then
                        decQtat = NTSCDec(dsShared.Tables("ATTCONSCD").Rows(0).Item("Somma"))
                    End If
                End If
                e.Row("xx_valoreUtilizzato") = NTSCDec(decQtat)
                e.Row("xx_valoreResiduo") = NTSCDec(NTSCDec(e.Row("nnp_valtick")) - decQtat)
                ' Writing nnp_qtaore here runs BeforeColUpdate_nnp_qtaore under the old type,
                ' which may write hour columns. The next two lines are set afterwards, so their
                ' zeros win.
                e.Row("nnp_qtaore") = "0"
                e.Row("xx_qtaoreUltimate") = "0"
                e.Row("xx_qtaoreResiduo") = "0"
            Else
                decQtat = 0
                ' Hours mode recomputes from the row's stored nnp_qtaore, not from the proposed
                ' value, then zeroes the ticket columns.
                GetAttconscdSumQuant(dsShared)
                If dsShared.Tables("ATTCONSCD").Rows.Count > 0 Then
                    If NTSCStr(dsShared.Tables("ATTCONSCD").Rows(0).Item("Somma")) <> "" Then
                        decQtat = NTSCDec(dsShared.Tables("ATTCONSCD").Rows(0).Item("Somma"))
                    End If
                End If
                e.Row("xx_qtaoreultimate") = NTSCDec(ConvOra100Ora60(decQtat))
                decQtat = ConvOra100Ora60(ConvOra60Ora100(NTSCDec(e.Row("nnp_qtaore")), oApp.NDecSuTempiDiba) - decQtat)
                e.Row("xx_qtaoreresiduo") = NTSCDec(decQtat)
                ' This write runs BeforeColUpdate_nnp_valtick, which may fill value columns if the
                ' old type was "T". The following two zeros overwrite them.
                e.Row("nnp_valtick") = "0"
                e.Row("xx_valoreutilizzato") = "0"
                e.Row("xx_valoreresiduo") = "0"
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Sub
    ''' <summary>
    ''' Applies only when the row's type is already "T". Used value is the ATTCONSCD value sum, and
    ''' the remainder is the proposed ticket value minus it; for example, 500 and 120 give 380.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnp_valtick(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim dsShared As DataSet = Nothing
        Dim decQtat As Decimal
        'FINE DICHIARAZIONI

        Try
            If NTSCStr(e.Row("nnp_fattantic")) = "T" Then
                decQtat = 0
                oCldPrep.GetAttconscdSumVal(strDittaCorrente, lSepmNumprep, dsShared)
                If dsShared.Tables("ATTCONSCD").Rows.Count > 0 Then
                    If NTSCStr(dsShared.Tables("ATTCONSCD").Rows(0).Item("Somma")) <> "" Then
                        decQtat = NTSCDec(dsShared.Tables("ATTCONSCD").Rows(0).Item("Somma"))
                    End If
                End If
                e.Row("xx_valoreutilizzato") = decQtat
                e.Row("xx_valoreresiduo") = NTSCDec(e.ProposedValue) - decQtat

            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    '20030122
    '=======================================================================
    Public Overrides Function TestPreSalva() As Boolean
        ' Rows are checked in order, and the first failing rule raises its message and returns
        ' False.
        Dim row() As DataRow
        Dim nRiga As Int32 = 0
        Dim strMsg As String = ""

        Try
            ' Only added or modified rows are checked. Deleted and unchanged rows are skipped, so
            ' right after Salva's AcceptChanges nothing is checked until new edits.
            row = dsShared.Tables("NNPREPAG").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            For nRiga = 0 To row.Length - 1

                ' A customer is mandatory for every changed row.
                If NTSCDec(row(nRiga).Item("nnp_conto")) = 0 Then
                    strMsg = "Cliente obbligatorio."
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129452645330012472, strMsg)))
                    Return False
                End If


                ' Required fields depend on the type. "N" and "S" need hours, and "S" also needs a
                ' unit price. "W" needs both qtaore and a unit price. "T" needs a ticket value.
                ' Any other type has no extra check.
                Select Case NTSCStr(row(nRiga).Item("nnp_fattantic"))
                    Case "N", "S"
                        If NTSCDec(row(nRiga).Item("nnp_qtaore")) = 0 Then
                            strMsg = "Attenzione!" & vbCrLf & "Se il tipo prepagato è '" & NTSCStr(row(nRiga).Item("nnp_fattantic")) & "'" & vbCrLf & "il totale ore non può essere zero."
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129452643450144660, strMsg)))
                            Return False
                        End If

                        If NTSCStr(row(nRiga).Item("nnp_fattantic")) = "S" And NTSCDec(row(nRiga).Item("nnp_prezzoun")) = 0 Then
                            strMsg = "Attenzione!" & vbCrLf & "Se il tipo prepagato è '" & NTSCStr(row(nRiga).Item("nnp_fattantic")) & "'" & vbCrLf & "il prezzo unitario non può essere zero."
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129452643401081532, strMsg)))
                            Return False
                        End If
                    Case "W"
                        If NTSCDec(row(nRiga).Item("nnp_qtaore")) = 0 Then
                            strMsg = "Attenzione!" & vbCrLf & "Se il tipo prepagato è '" & NTSCStr(row(nRiga).Item("nnp_fattantic")) & "'" & vbCrLf & "il totale incident non può essere zero."
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129665183043105497, strMsg)))
                            Return False
                        End If

                        If NTSCDec(row(nRiga).Item("nnp_prezzoun")) = 0 Then
                            strMsg = "Attenzione!" & vbCrLf & "Se il tipo prepagato è '" & NTSCStr(row(nRiga).Item("nnp_fattantic")) & "'" & vbCrLf & "il prezzo unitario non può essere zero."
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129665183172930965, strMsg)))
                            Return False
                        End If
                    Case "T"
                        If NTSCDec(row(nRiga).Item("nnp_valtick")) = 0 Then
                            strMsg = "Attenzione!" & vbCrLf & "Se il tipo prepagato è '" & NTSCStr(row(nRiga).Item("nnp_fattantic")) & "'" & vbCrLf & "il valore ticket non può essere zero."
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129452643421394292, strMsg)))
                            Return False
                        End If
                End Select

                ' For an existing record, nnp_ultagg is re-read and compared with the value taken
                ' at Apri or the last Salva. A difference means the record was saved elsewhere in
                ' the meantime, and the only option left is to restore.
                If Not bNew Then
                    If DateTime.Compare(dtTimeStamp, TimeStamp()) <> 0 Then
                        strMsg = "Il prepagato che si cerca di salvare è stato modificato da un altro utente o sessione." & vbCrLf & "E' possibile solo ripristinare."
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129452647586603856, strMsg)))
                        Return False
                    End If
                End If
            Next

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Checks are skipped when bDelete is True. When an error is only raised as an event, Salva
    ''' returns False and the flags keep their values.
    ''' </summary>
    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
        Dim bRet As Boolean = False

        Try
            If Not bDelete Then
                If Not TestPreSalva() Then
                    Return False
                End If
            End If

            'INIM_GGCS
            bInAggiornamento = True
            ' bInAggiornamento is raised just before the write, and the Finally block lowers it
            ' even if SalvaPrepagato throws.
            oCldPrep.SalvaPrepagato(strDittaCorrente, lSepmNumprep, dsShared, bNew)

            ' Marks every row unchanged, so the next TestPreSalva and Ripristina work from the
            ' saved state.
            dsShared.AcceptChanges()

            bHasChanges = False
            bNew = False
            ' Re-reads nnp_ultagg after this write, so the next Salva does not mistake its own
            ' save for a concurrent one.
            dtTimeStamp = TimeStamp()
            Salva = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
            bInAggiornamento = False
        End Try


    End Function
    '=======================================================================
    '=======================================================================
    Public Overridable Function RiempiColonneUnbound(ByRef ds As DataSet) As Boolean
        'DICHIARAZIONI VARIABILI LOCALI
        Dim dsShared As DataSet = Nothing
        ' Running total from ATTCONSCD for the current row, in the same form as nnp_qtaore after
        ' conversion.
        Dim decQta As Decimal
        Dim nInd As Int32
        Dim strDescr1 As String = ""
        Dim strDescr2 As String = ""
        'FINE DICHIARAZIONI
        Try
            ' For each row, stored hours go through ConvOra100Ora60 into the h.mm form the edit
            ' handlers expect. The used and remaining columns are then filled by mode and the
            ' customer description lines are added. AcceptChanges at the end keeps all these
            ' writes from counting as edits.
            For nInd = 0 To ds.Tables("NNPREPAG").Rows.Count - 1
                'Converto le ore
                ds.Tables("NNPREPAG").Rows(nInd).Item("nnp_qtaore") = ConvOra100Ora60(NTSCDec(ds.Tables("NNPREPAG").Rows(nInd).Item("nnp_qtaore")))

                decQta = 0
                ' The sum is queried with the row's own type, so value mode and hours mode each
                ' get their own total.
                oCldPrep.GetAttconscdSum(strDittaCorrente, lSepmNumprep, NTSCStr(ds.Tables("NNPREPAG").Rows(nInd).Item("nnp_fattantic")), dsShared)
                If dsShared.Tables("ATTCONSCD").Rows.Count > 0 Then
                    If NTSCStr(dsShared.Tables("ATTCONSCD").Rows(nInd).Item("Somma")) <> "" Then
                        decQta = NTSCDec(dsShared.Tables("ATTCONSCD").Rows(nInd).Item("Somma"))
                    End If
                End If
                ' Type "T" uses value columns and zeroes the hour columns. Any other type does the
                ' opposite, matching BeforeColUpdate_nnp_fattantic.
                If NTSCStr(ds.Tables("NNPREPAG").Rows(nInd).Item("nnp_fattantic")) = "T" Then
                    ds.Tables("NNPREPAG").Rows(nInd).Item("xx_valoreutilizzato") = decQta
                    ds.Tables("NNPREPAG").Rows(nInd).Item("xx_valoreresiduo") = NTSCDec(ds.Tables("NNPREPAG").Rows(nInd).Item("nnp_valtick")) - decQta
                    ds.Tables("NNPREPAG").Rows(nInd).Item("xx_qtaoreultimate") = "0"
                    ds.Tables("NNPREPAG").Rows(nInd).Item("xx_qtaoreresiduo") = "0"

                Else
                    ds.Tables("NNPREPAG").Rows(nInd).Item("xx_qtaoreultimate") = ConvOra100Ora60(decQta)
                    decQta = ConvOra100Ora60(ConvOra60Ora100(NTSCDec(ds.Tables("NNPREPAG").Rows(nInd).Item("nnp_qtaore")), oApp.NDecSuTempiDiba) - decQta)

                    ' Only a remainder with a fraction is adjusted. When ten times the fraction
                    ' exceeds 5 it goes to ArrDbl with 0 decimals. For example, 3.70 gives 7 > 5
                    ' and is passed on, while 3.50 gives exactly 5 and stays as it is.
                    If Not decQta = Math.Truncate(decQta) Then
                        If ((decQta - Math.Truncate(decQta)) * 10) > 5 Then
                            decQta = ArrDbl(decQta, 0)
                        End If
                    End If

                    ds.Tables("NNPREPAG").Rows(nInd).Item("xx_qtaoreresiduo") = decQta
                    ds.Tables("NNPREPAG").Rows(nInd).Item("xx_valoreutilizzato") = "0"
                    ds.Tables("NNPREPAG").Rows(nInd).Item("xx_valoreresiduo") = "0"
                End If

                ' Fills the two customer display lines. For an unknown or zero account both come
                ' back empty.
                DescrizioneConto(NTSCStr(ds.Tables("NNPREPAG").Rows(nInd).Item("nnp_conto")), strDescr1, strDescr2)
                ds.Tables("NNPREPAG").Rows(nInd).Item("xx_conto1") = strDescr1
                ds.Tables("NNPREPAG").Rows(nInd).Item("xx_conto2") = strDescr2
            Next
            ' Accepts the conversions and computed values on every table in ds.
            ds.AcceptChanges()

            RiempiColonneUnbound = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function

    '------------------------------------------
    Public Overridable Function DescrizioneConto(ByVal strConto As String, _
                                        ByRef strDescr1 As String, _
                                        ByRef strDescr2 As String) As Boolean
        'DICHIARAZIONI VARIABILI LOCALI
        Dim dtaShared As New DataTable
        ' Despite their names, strShared builds the name line and strErr builds the address line.
        Dim strShared As String
        Dim strErr As String
        Dim dtrShared As DataRow
        'FINE DICHIARAZIONI

        Try
            strShared = ""
            strErr = ""
            ' For an unknown account both outputs are cleared and False is returned, so callers
            ' can write the results without checking.
            If Not oCldPrep.ValCodiceDb(strConto, strDittaCorrente, "ANAGRA", "N", "", dtaShared) Then
                strDescr1 = ""
                strDescr2 = ""
                DescrizioneConto = False
                Exit Function
            Else
                dtrShared = dtaShared.Rows(0)

                ' an_descr1 and an_descr2 are trimmed and joined with a line break, which is used
                ' only when both are present.
                If Not NTSCStr(dtrShared.Item("an_descr1")) = "" Then
                    strShared = strShared & Trim(NTSCStr(dtrShared.Item("an_descr1")))
                End If

                If Not NTSCStr(dtrShared.Item("an_descr2")) = "" Then
                    If Not strShared = "" Then
                        strShared = strShared & vbCrLf
                    End If
                    strShared = strShared & Trim(NTSCStr(dtrShared.Item("an_descr2")))
                End If
                strShared = Trim(strShared)
                If Not NTSCStr(dtrShared.Item("an_indir")) = "" Then
                    strErr = strErr & Trim(NTSCStr(dtrShared.Item("an_indir")))
                End If

                ' A line break separates the street from the rest only when the street is present
                ' and at least one of cap, city or province is present. For example, indir "A",
                ' cap "C", citta "T", prov "P" gives "A", a line break, then "C T (P)".
                If Not NTSCStr(dtrShared.Item("an_cap")) = "" Or Not NTSCStr(dtrShared.Item("an_citta")) = "" Or Not NTSCStr(dtrShared.Item("an_prov")) = "" Then
                    If Not strErr = "" Then
                        strErr = strErr & vbCrLf
                    End If
                End If

                If Not NTSCStr(dtrShared.Item("an_cap")) = "" Then
                    strErr = strErr & Trim(NTSCStr(dtrShared.Item("an_cap"))) & " "
                End If

                If Not NTSCStr(dtrShared.Item("an_citta")) = "" Then
                    strErr = strErr & Trim(NTSCStr(dtrShared.Item("an_citta"))) & " "
                End If

                If Not NTSCStr(dtrShared.Item("an_prov")) = "" Then
                    strErr = strErr & "(" & Trim(NTSCStr(dtrShared.Item("an_prov"))) & ")"
                End If
                strErr = Trim(strErr)
                strDescr1 = strShared
                strDescr2 = strErr
                dtrShared = Nothing
            End If
            DescrizioneConto = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try


    End Function
    '------------------------------------------

    Public Overridable Function GetAttconscdSumQuant(ByRef ds As DataSet) As Boolean
        ' Thin wrapper over the data layer with the current company and lSepmNumprep. It returns
        ' False when an error is only raised as an event.
        Try
            oCldPrep.GetAttconscdSumQuant(strDittaCorrente, lSepmNumprep, ds)
            GetAttconscdSumQuant = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function
    '------------------------------------------
    Public Overridable Function GetAttconscdSumVal(ByRef ds As DataSet) As Boolean
        ' Same wrapper for the value sum used in "T" mode.
        Try
            oCldPrep.GetAttconscdSumVal(strDittaCorrente, lSepmNumprep, ds)
            GetAttconscdSumVal = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function
    '------------------------------------------
    Public Overridable Function NuovoDoc(ByVal strPath As String) As Boolean

        ' Hands the path to the Word entity created in Init, which creates and saves a new
        ' document there.
        Try

            oCleWord.CreaSalvaNuovoDoc(strPath)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns the record's nnp_ultagg, or 1 January 1900 when no row exists or the field is empty.
    ''' That is the case for a record never saved.
    ''' </summary>
    Public Overridable Function TimeStamp() As DateTime
        'DICHIARAZIONI VARIABILI LOCALI
        Dim dts As DataSet = Nothing
        Dim dt1900 As Date
        'FINE DICHIARAZIONI
        Try
            dt1900 = NTSCDate("01/01/1900")

            ' The data layer fills dts; the NNPREPAG table is read from it.
            oCldPrep.TimeStamp(strDittaCorrente, lSepmNumprep, dts)

            If dts.Tables("NNPREPAG").Rows.Count > 0 Then
                If Not NTSCStr(dts.Tables("NNPREPAG").Rows(0).Item("nnp_ultagg")) = "" Then
                    dt1900 = NTSCDate(dts.Tables("NNPREPAG").Rows(0).Item("nnp_ultagg"))
                End If
            End If

            TimeStamp = dt1900

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function
    '------------------------------------------
    Public Overridable Function CancellaPrepagato() As Boolean

        ' Deletes the record for the current company and lSepmNumprep through the data layer.
        ' dsShared and the change flags are left as they are.
        Try

            oCldPrep.CancellaPrepagato(strDittaCorrente, lSepmNumprep, Nothing)
            CancellaPrepagato = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function


    '------------------------------------------
    Public Overridable Function GetPrepag(ByVal stredNumprep As String, ByRef ds As DataSet) As Boolean


        ' The record number comes in as a string parameter and does not use lSepmNumprep.
        Try

            oCldPrep.Getprepag(strDittaCorrente, stredNumprep, ds)
            GetPrepag = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function

    'LEGNUMAPROGR
    Public Overridable Function LegNumaProgr() As String

        ' Asks the data layer's LegNuma for the "GP" series with the arguments shown. An empty
        ' string is returned when an error is only raised as an event.
        Try
            LegNumaProgr = NTSCStr(oCldPrep.LegNuma(strDittaCorrente, "GP", " ", 0, True))
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            LegNumaProgr = ""
        End Try
    End Function

    '--------------------------------------------------
    '----- Fogli di lavoro: Listini di produzione -----
    '--------------------------------------------------

    Public Overridable Function LqprApri(ByVal strDitta As String, ByVal strLqprCodart As String, ByRef dsLqpr As DataSet) As Boolean
        'DICHIARAZIONI VARIABILI LOCALI
        Dim bRet As Boolean = False
        'FINE DICHIARAZIONI

        Try
            ' The company is stored here too, so LqprApri can be called without a prior Apri.
            strDittaCorrente = strDitta

            ' Loads the NNPREQPRO rows for lSepmNumprep. On False the handlers are not attached
            ' and dsLqprShared keeps its previous value.
            bRet = oCldPrep.GetDataLqpr(strDitta, lSepmNumprep, dsLqpr)

            If Not bRet Then
                Return False
            End If

            oCldPrep.SetTableDefaultValueFromDB("NNPREQPRO", dsLqpr)

            dsLqprShared = dsLqpr

            ' Wires the sheet's edit handlers, mirroring Apri for the main record.
            AddHandler dsLqprShared.Tables("NNPREQPRO").ColumnChanging, AddressOf LqprBeforeColUpdate
            AddHandler dsLqprShared.Tables("NNPREQPRO").ColumnChanged, AddressOf LqprAfterColUpdate

            ' Defaults that tie rows added by LqprNuovo to the current company and record number,
            ' with the number stored as a string.
            dsLqprShared.Tables("NNPREQPRO").Columns("codditt").DefaultValue = strDittaCorrente
            dsLqprShared.Tables("NNPREQPRO").Columns("nnd_numprep").DefaultValue = NTSCStr(lSepmNumprep)
            ' Makes the loaded rows the baseline that LqprRipristina and LqprTestPreSalva compare
            ' against.
            dsLqprShared.Tables("NNPREQPRO").AcceptChanges()

            bLqprHasChanges = False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    '-----------------------
    Public Overridable Function LqprSalva(ByVal bDelete As Boolean) As Boolean
        'DICHIARAZIONI VARIABILI LOCALI
        Dim bRet As Boolean = False
        'FINE DICHIARAZIONI

        Try
            ' Checks are skipped when bDelete is True.
            If Not bDelete Then
                If Not LqprTestPreSalva() Then
                    Return False
                End If
            End If

            'Log38
            If strActLog = "-1" Then
                ' These logging fields are shared with the main record. After this runs they keep
                ' the sheet's values until SetDefaultValue sets them again.
                strActLogProg = "BSCSPREP"
                strActLogNomOggLog = "artprom"

                strActLogDesLog = oApp.Tr(Me, 128574789210752807, "Listini")

            End If

            ' Writes the whole NNPREQPRO table through the data layer. The dirty flag is cleared
            ' only when the write reports success.
            bRet = oCldPrep.ScriviTabellaSemplice(strDittaCorrente, _
                                 "NNPREQPRO", _
                                 dsLqprShared.Tables("NNPREQPRO"), _
                                 strActLogProg, strActLogNomOggLog, strActLogDesLog)

            If bRet Then bLqprHasChanges = False
            Return bRet


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function

    ''' <summary>
    ''' Exposes the sheet's dirty flag, which stays separate from the record's bHasChanges.
    ''' </summary>
    Public ReadOnly Property LqprRecordIsChanged() As Boolean
        Get
            Return bLqprHasChanges
        End Get
    End Property

    ''' <summary>
    ''' Checks only added or modified rows: first that every one has a qualification, then that no
    ''' two current rows share a key.
    ''' </summary>
    Public Overridable Function LqprTestPreSalva() As Boolean
        Dim dr() As DataRow
        Dim row() As DataRow
        Dim nRiga As Int32 = 0
        Dim strMsg As String = ""

        Try

            ' With no pending changes there is nothing to check.
            row = dsLqprShared.Tables("NNPREQPRO").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            If row.Length = 0 Then
                Return True
            End If

            For nRiga = 0 To row.Length - 1
                ' A qualification code that NTSCInt reads as 0 is treated as missing.
                If NTSCInt(row(nRiga).Item("nnd_codqpro")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128562811152841708, "Codice qualifica obbligatorio.")))
                    Return False
                End If
            Next

            ' The duplicate check builds a filter from the key of each changed row (company,
            ' prepaid number, qualification) and searches all current rows of the table. More than
            ' one match means another row has the same qualification.
            For nRiga = 0 To row.Length - 1
                ' The company is quoted with CStrSQL, while number and qualification go into the
                ' filter unquoted as numbers.
                dr = dsLqprShared.Tables("NNPREQPRO").Select("codditt = " & CStrSQL(row(nRiga).Item("codditt").ToString()) & _
                                                      " AND nnd_numprep = " & NTSCStr(row(nRiga).Item("nnd_numprep")) & _
                                                      " AND nnd_codqpro = " & NTSCStr(row(nRiga).Item("nnd_codqpro")))
                ' For example, two current rows with the same company, number 12 and qualification
                ' 3 both match, so Length is 2 and the save is refused.
                If dr.Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128812445890722584, "Esiste gia una riga con le stesse caratteristiche")))
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Needs LqprApri first, which creates dsLqprShared and sets the company and number defaults
    ''' the new row takes.
    ''' </summary>
    Public Overridable Sub LqprNuovo()
        Try
            dsLqprShared.Tables("NNPREQPRO").Rows.Add(dsLqprShared.Tables("NNPREQPRO").NewRow)
            bLqprHasChanges = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Same behaviour as Ripristina, applied to the sheet. Any exception is swallowed and False is
    ''' returned.
    ''' </summary>
    Public Overridable Function LqprRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsLqprShared.Tables("NNPREQPRO").Select(strFilter)(nRow).RejectChanges()
            bLqprHasChanges = False
            Return True
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Sheet version of BeforeColUpdate, with no CheckCellaShort call. For an unchanged value it
    ''' replaces strPrevCelValue with this column's marker instead of appending to it.
    ''' </summary>
    Overridable Sub LqprBeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strMet As String
        Dim m As System.Reflection.MethodInfo
        'FINE DICHIARAZIONI

        Try
            If ValoriUguali(e.ProposedValue.ToString(), e.Row(e.Column.ColumnName).ToString()) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' Dispatches to LqprBeforeColUpdate_<column>, following the same reflection rules as
            ' BeforeColUpdate.
            strMet = "LqprBeforeColUpdate_" & e.Column.ColumnName.ToLower()
            m = Me.GetType().GetMethod(strMet)
            If Not m Is Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Sheet version of AfterColUpdate. It sets bLqprHasChanges instead of bHasChanges and
    ''' dispatches with the LqprAfterColUpdate_ prefix.
    ''' </summary>
    Overridable Sub LqprAfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strMet As String
        Dim m As System.Reflection.MethodInfo
        'FINE DICHIARAZIONI

        Try
            'CONTROLLO PER EVITARE LOOP
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Removes the marker left by LqprBeforeColUpdate and stops, so unchanged writes do
                ' not mark the sheet dirty.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length() + 1)
                Exit Sub
            End If
            'FINE CONTROLLO PER EVITARE LOOP

            bLqprHasChanges = True

            'GRIGLIE IN AGGIORNAMENTO
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            ' Commits the row's pending edit before any column-specific After method runs.
            e.Row.EndEdit()
            e.Row.EndEdit()

            strMet = "LqprAfterColUpdate_" & e.Column.ColumnName.ToLower()
            m = Me.GetType().GetMethod(strMet)
            If Not m Is Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' When the code reads as 0, the proposed value is normalised to 0 and the description cleared.
    ''' The empty code is still accepted here; LqprTestPreSalva refuses it at save time.
    ''' </summary>
    Overridable Sub LqprBeforeColUpdate_nnd_codqpro(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        'DICHIARAZIONI VARIABILI LOCALI
        Dim strErr As String = ""
        'FINE DICHIARAZIONI

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_descr") = ""
                Exit Sub
            End If

            ' Same TABQPRO lookup as nnp_codqpro on the main record. The returned text goes to
            ' xx_descr.
            If Not oCldPrep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABQPRO", "N", strErr, Nothing) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129452768245344597, "Qualifica inesistente")))
                Exit Sub
            End If
            e.Row("xx_descr") = strErr
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

End Class
