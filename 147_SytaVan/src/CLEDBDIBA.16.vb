' Loads, edits, validates and saves two key tables, MOVDICHI and CICLICHI, that hang off one
' parent row (coddb plus riga), and also offers a size-description lookup and a validator for a
' child size variant. ChmoApri or ChciApri must run first: each stores the company in
' strDittaCorrente, keeps the caller's DataSet in dsChmoShared or dsChciShared, sets column
' defaults and attaches ColumnChanging/ColumnChanged handlers. After that, every cell edit passes
' through ChmoBeforeColUpdate and ChmoAfterColUpdate, which dispatch by reflection to per-column
' methods and keep the bChmoHasChanges flag. ChmoSalva runs ChmoTestPreSalva and then writes the
' whole table through oCldDiba. Errors are either thrown as NTSException or reported through
' ThrowRemoteEvent, depending on GestErrorCallThrow.
Imports System
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel

Imports SytaVan.CLN__STD

Partial Public Class CLEDBDIBA
    Inherits CLE__BASN

    '********* MOVDICHI


    '*****CICLICHI

    '*********************************************
    '***** MOVDICHI


    '*****CICLICHI

#Region " Codice modificato"

    ' *******************************************************************************
    ' Funziona WEB
    ' *******************************************************************************
    Public Overridable Function CaricaTaglie(ByVal strCodart As String) As DataTable
        '
        Dim dtFiglie As New DataTable
        ' oCldDiba fills dtFiglie for the current company and the given article, and the same
        ' table is returned; on the non-throwing error path the caller gets Nothing instead, so it
        ' must check for it.
        Try
            oCldDiba.CaricaDescrizioniTaglie(strDittaCorrente, strCodart, dtFiglie)
            Return dtFiglie
        Catch Ex As Exception
            ' Error pattern used throughout: when GestErrorCallThrow is true the error is rethrown
            ' as NTSException, otherwise it is only reported to the client as a remote event and
            ' execution continues after the Try.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, "", oApp.InfoError, "", False)))
                '
                Return Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Has the ColumnChanging signature: it uppercases the proposed variant code, rejects blanks,
    ''' checks that the code exists in ARTVAR for the child article held in strAbtcCodfigli, and on
    ''' success copies its description into xx_tccodvartf of the same row.
    ''' </summary>
    Public Overridable Sub AbttBeforeColUpdate_mdt_tccodvarf(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        '
        Dim dsTmp As DataSet = Nothing
        Try
            '
            e.ProposedValue = UCase(e.ProposedValue.ToString)
            '
            If Trim(e.ProposedValue.ToString) = "" Then
                ' Resetting ProposedValue to the row's current value cancels the edit without an
                ' exception; e.g. a row holding "M" and an input of "  " keeps "M" and the user
                ' gets the warning.
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798568519338129, "Var. Taglia figlio obbligatoria.")))
                Exit Sub
            End If
            '
            oCldDiba.GetDescrArtval2(strDittaCorrente, strAbtcCodfigli, e.ProposedValue.ToString, dsTmp)
            '
            If dsTmp.Tables("ARTVAR").Rows.Count = 0 Then
                ' Zero ARTVAR rows means the variant is unknown for that child article, so the old
                ' value is kept in the same way as for a blank.
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798568861224067, "Var. Taglia figlio inesistente.")))
                Exit Sub
            End If
            '
            e.Row.Item("xx_tccodvartf") = NTSCStr(dsTmp.Tables("ARTVAR").Rows(0).Item("arv_descr"))
            '
        Catch Ex As Exception
            ' Same throw-or-report choice as in CaricaTaglie; on the report path the proposed
            ' value stays as already uppercased.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    '
    '---------------------------------------------------------
    '   MOVDICHI
    '--------------------------------------------------------- 
    ' *******************************************************************************
    ' Funzione WEB
    ' *******************************************************************************
    Public Overridable Function ChmoApri(ByVal strDitta As String, ByRef dsChmo As DataSet) As Boolean
        ' Returns False if the data read fails; on the non-throwing error path the function ends
        ' without a Return, so VB yields the default False.
        Dim bRet As Boolean = False
        Dim strSQL As String = ""

        Try
            ' strDittaCorrente set here is the company later used by ChmoSalva and by the
            ' per-column validators, so they depend on this call having run.
            strDittaCorrente = strDitta

            '*************************************************
            ' Chiamo l'oggetto per leggere i dati a seconda 
            ' della ditta passata in ingresso
            '*************************************************
            bRet = oCldDiba.GetDataChmo(strDitta, strChmoCoddb, dChmoRiga, dsChmo)

            ' GetDataChmo reads by strChmoCoddb and dChmoRiga, which must already be set; the same
            ' two values become the defaults for new rows below, so rows added by ChmoNuovo belong
            ' to that parent key.
            If Not bRet Then
                Return False
            End If

            ' Database defaults are applied first; the explicit DefaultValue assignments below
            ' then override them for the four key columns.
            oCldDiba.SetTableDefaultValueFromDB("MOVDICHI", dsChmo)


            ' DataSet is a reference type, so dsChmoShared and the caller's dsChmo are the same
            ' object and edits made by either side are seen by both.
            dsChmoShared = dsChmo

            '
            ' Se su tutto e' su true grazie all'impostazione di log globale,
            ' forzo la modalita' log se l'utente ha i diritti    
            '
            ChmostrActLog = oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")

            ' A single-space result, together with oApp.ScriviActlogD, forces "-1", which is the
            ' only value ChmoSalva checks to fill the activity-log descriptors.
            If ChmostrActLog = " " Then
                If oApp.ScriviActlogD Then
                    ChmostrActLog = "-1"
                End If
            End If

            ' From here on every change to a MOVDICHI column raises ChmoBeforeColUpdate before the
            ' value is stored and ChmoAfterColUpdate after it.
            AddHandler dsChmoShared.Tables("MOVDICHI").ColumnChanging, _
                AddressOf ChmoBeforeColUpdate
            AddHandler dsChmoShared.Tables("MOVDICHI").ColumnChanged, _
                AddressOf ChmoAfterColUpdate

            dsChmoShared.Tables("MOVDICHI").Columns("mdc_coddb").DefaultValue = strChmoCoddb
            dsChmoShared.Tables("MOVDICHI").Columns("mdc_riga").DefaultValue = dChmoRiga

            ' Blank key code and value mean a fresh row cannot pass ChmoTestPreSalva until both
            ' are filled in.
            dsChmoShared.Tables("MOVDICHI").Columns("mdc_codchia").DefaultValue = ""
            dsChmoShared.Tables("MOVDICHI").Columns("mdc_valchia").DefaultValue = ""

            ' Marks the loaded rows Unchanged, so that the Added/ModifiedCurrent selection in
            ' ChmoTestPreSalva sees only what the user changed after opening.
            dsChmoShared.Tables("MOVDICHI").AcceptChanges()

            bChmoHasChanges = False

            Return True
            '
        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ' *******************************************************************************
    ' Funzione WEB
    ' ******************************************************************************
    Public Overridable Function ChmoSalva(ByVal bDelete As Boolean) As Boolean

        ' Validation is skipped when bDelete is true, so a delete is written even if other changed
        ' rows would fail the checks.
        Dim bRit As Boolean = False

        Try
            If Not bDelete Then
                '
                If Not ChmoTestPreSalva() Then
                    Return False
                End If
            End If

            '
            If ChmostrActLog = "-1" Then
                ' When logging is not forced, the three ChmostrActLog fields keep whatever values
                ' they already had and are passed as they are.
                ChmostrActLogProg = "BSDBDIBA"
                ChmostrActLogNomOggLog = "movdichi"
                ChmostrActLogDesLog = oApp.Tr(Me, 128574808063815534, "Chiavi di percorso materiali")
            End If

            ' The whole MOVDICHI table of the shared DataSet is handed to ScriviTabellaSemplice
            ' for the current company.
            bRit = oCldDiba.ScriviTabellaSemplice(strDittaCorrente, "MOVDICHI", dsChmoShared.Tables("MOVDICHI"), ChmostrActLogProg, ChmostrActLogNomOggLog, ChmostrActLogDesLog)

            '
            If bRit Then
                ' The dirty flag is cleared only on a successful write; a failed save leaves
                ' ChmoRecordIsChanged true.
                bChmoHasChanges = False
            End If
            '
            Return bRit
            '
        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' bChmoHasChanges is set by ChmoNuovo and ChmoAfterColUpdate, and cleared by ChmoApri, a
    ''' successful ChmoSalva and ChmoRipristina.
    ''' </summary>
    Public ReadOnly Property ChmoRecordIsChanged() As Boolean
        Get
            Return bChmoHasChanges
        End Get
    End Property

    Public Overridable Function ChmoTestPreSalva() As Boolean
        Dim strTmp As String = ""
        Dim dr() As DataRow
        Dim drTmp() As DataRow
        Dim i As Integer = 0



        Try

            ' No filter and no sort, but the row-state filter keeps only new and edited rows;
            ' unchanged and deleted rows are not checked, and if none are left the check passes.
            dr = dsChmoShared.Tables("MOVDICHI").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            If dr.Length = 0 Then
                Return True
            End If


            ' TEST3. Controllo che la chiave non sia vuota
            '  (1279065)

            For i = 0 To dr.Length - 1
                '
                '
                If Trim(NTSCStr(dr(i).Item("mdc_codchia"))) = "" _
                Then
                    ' The first changed row with a blank mdc_codchia or mdc_valchia stops
                    ' validation with a message and False, before the duplicate check runs.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129133113997442891, "Codice chiave non corretto.")))
                    Return False

                End If

                If Trim(NTSCStr(dr(i).Item("mdc_valchia"))) = "" _
                Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129133114058070219, "Valore chiave non corretto.")))
                    Return False

                End If

            Next i


            ' For each changed row the whole table's current rows are searched for the same five
            ' key values; the row itself always matches, so more than one hit means a duplicate.
            ' Example: two rows with codchia "A" and valchia "X" on the same coddb and riga give
            ' Length 2 and the save is refused. The per-column validators reject single quotes in
            ' both key columns before they reach this filter text.
            For i = 0 To dr.Length - 1
            drTmp = dsChmoShared.Tables("MOVDICHI").Select( _
            "codditt = " & CStrSQL(dr(i).Item("codditt").ToString) & _
            " AND mdc_coddb = " & CStrSQL(dr(i).Item("mdc_coddb").ToString) & _
            " AND mdc_riga = " & NTSCInt(dr(i).Item("mdc_riga").ToString) & _
            " AND mdc_codchia = " & CStrSQL(dr(i).Item("mdc_codchia").ToString) & _
            " AND mdc_valchia = " & CStrSQL(dr(i).Item("mdc_valchia").ToString))


            If drTmp.Length > 1 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128868666744653343, "Esiste gia una riga con le stesse caratteristiche")))
                Return False
            End If
            Next i

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                ' Unlike the save functions, this path returns False explicitly, so ChmoSalva
                ' stops.
                Return False
            End If
        End Try
    End Function

    ' *******************************************************************************
    ' Funzione WEB
    ' ******************************************************************************
    Public Overridable Sub ChmoNuovo()
        '
        Try
            ' NewRow takes the defaults set in ChmoApri (parent coddb and riga, blank key code and
            ' value); adding a row raises no column-change events, so the dirty flag is set here.
            dsChmoShared.Tables("MOVDICHI").Rows.Add(dsChmoShared.Tables("MOVDICHI").NewRow)
            bChmoHasChanges = True

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        '
    End Sub

    ' *******************************************************************************
    ' Funzione WEB
    ' ******************************************************************************
    Public Overridable Function ChmoRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        ' nRow indexes the rows that match strFilter, in the order Select returns them;
        ' RejectChanges reverts that row, and a row that is still Added is removed from the table.
        Try
            '
            dsChmoShared.Tables("MOVDICHI").Select(strFilter)(nRow).RejectChanges()
            ' The flag is cleared for the whole table even if other rows still hold unsaved edits;
            ' a bad nRow or filter throws and lands in the catch.
            bChmoHasChanges = False
            '
            Return True
            '
        Catch Ex As Exception
            ' On the non-throwing path the error is reported and False is returned.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, "", oApp.InfoError, "", False)))
            Return False
            '
        End Try
        '
    End Function

    ''' <summary>
    ''' When the proposed value equals the current one, a marker is left for ChmoAfterColUpdate to
    ''' skip this no-op; otherwise the public method named "ChmoBeforeColUpdate_" plus the lowercase
    ''' column name is looked up on the runtime type and invoked, e.g. mdc_codchia calls
    ''' ChmoBeforeColUpdate_mdc_codchia. A column with no such method is accepted without checks.
    ''' </summary>
    Public Overridable Sub ChmoBeforeColUpdate(ByVal sender As Object, _
                                                ByVal e As System.Data.DataColumnChangeEventArgs)
        '
        Dim methAbtt As System.Reflection.MethodInfo
        Dim strProc As String
        Dim args() As Object
        Try
            '
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, _
                                      e.Row(e.Column.ColumnName).ToString) Then
                ' The marker is assigned, not appended, so it replaces any marker left earlier.
                strPrevCelValue = _
                    e.Column.ColumnName.ToUpper & ";"
                Exit Sub
                'E0903
            End If

            '*****************************************
            ' gestione con REFLECTION
            '*****************************************
            strProc = "ChmoBeforeColUpdate_" & e.Column.ColumnName.ToLower
            '
            methAbtt = Me.GetType().GetMethod(strProc)
            '
            If Not methAbtt Is Nothing Then

                ' The same event args object is passed on, so the per-column method can change or
                ' reset e.ProposedValue.
                args = New Object() {sender, e}
                '
                methAbtt.Invoke(Me, args)
                '
            End If
            '
        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Skips no-op changes flagged by ChmoBeforeColUpdate; otherwise it marks the data dirty, tells
    ''' the client which cell to refresh, and dispatches to "ChmoAfterColUpdate_" plus the column
    ''' name by reflection.
    ''' </summary>
    Public Overridable Sub ChmoAfterColUpdate(ByVal sender As Object, _
                                               ByVal e As System.Data.DataColumnChangeEventArgs)
        '
        Dim methAbtt As System.Reflection.MethodInfo
        Dim strProc As String
        Dim args() As Object

        Try

            ' Example: with marker "MDC_VALCHIA;" and column mdc_valchia, IndexOf is 0 and Remove
            ' drops 11 + 1 = 12 characters, leaving "", so the next real change to that column is
            ' processed.
            If strPrevCelValue.IndexOf( _
                   e.Column.ColumnName.ToUpper & ";") > -1 Then

                ' elimina discriminante per poter effettuare nuovamente 
                '  gli aggiornamenti

                strPrevCelValue = strPrevCelValue.Remove( _
                    strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), _
                    e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub

            End If

            ' The GRIAGG event carries "table§column", e.g. "MOVDICHI§mdc_codchia".
            bChmoHasChanges = True
            '
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & _
                                                        e.Column.ColumnName))
            '
            e.Row.EndEdit()
            ' The row edit is ended before the per-column after-method runs, so that method sees
            ' the committed values.
            e.Row.EndEdit()
            '
            '*****************************************
            ' gestione con REFLECTION
            '*****************************************
            strProc = "ChmoAfterColUpdate_" & e.Column.ColumnName.ToLower
            '
            methAbtt = Me.GetType().GetMethod(strProc)
            '
            If Not methAbtt Is Nothing Then

                args = New Object() {sender, e}
                '
                methAbtt.Invoke(Me, args)
                '
            End If
            '
        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The key code must be non-blank, free of single quotes and found by ValCodiceDb in TABCHIA;
    ''' it is stored uppercased only after that check, e.g. input "abc" is checked as "abc" and
    ''' saved as "ABC".
    ''' </summary>
    Public Overridable Sub ChmoBeforeColUpdate_mdc_codchia(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strNomeChiave As String = ""


        Try


            If Trim(NTSCStr(e.ProposedValue)) = "" Then
                '
                ThrowRemoteEvent(New NTSEventArgs("", _
                            oApp.Tr(Me, _
                                    129133193245228885, _
                                    "Codice chiave non corretto.")))
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                Exit Sub
            End If

            '*********************************************
            'Il codice chiave non può contenere apici semplici 
            '*********************************************
            If InStr(1, NTSCStr(e.ProposedValue), "'") <> 0 Then
                '
                ThrowRemoteEvent(New NTSEventArgs("", _
                            oApp.Tr(Me, _
                                    129133193263823825, _
                                    "Il codice chiave non può contenere apici semplici.")))
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                Exit Sub
                '
            End If

            ' On failure the old code is kept; on success a changed code also clears the key value
            ' and its description, because a value belongs to a specific code.
            If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCHIA", "S", strNomeChiave, Nothing, "", "", "") Then

                ThrowRemoteEvent(New NTSEventArgs("", _
                                          oApp.Tr(Me, _
                                                  129133193280856165, _
                                                  "Codice chiave inesistente.")))
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
            Else
                '
                e.ProposedValue = UCase(NTSCStr(e.ProposedValue))
                '
                If NTSCStr(e.ProposedValue) <> NTSCStr(e.Row(e.Column.ColumnName)) Then
                    '
                    RemoveHandler e.Row.Table.ColumnChanging, AddressOf ChmoBeforeColUpdate
                    ' The before-handler is detached while mdc_valchia is blanked, so
                    ' ChmoBeforeColUpdate_mdc_valchia does not reject the empty value; Finally
                    ' reattaches it even if the assignment throws. ColumnChanged stays attached,
                    ' so the cleared cell still marks the data dirty.
                    Try
                        e.Row.Item("mdc_valchia") = ""
                    Finally
                        AddHandler e.Row.Table.ColumnChanging, AddressOf ChmoBeforeColUpdate
                    End Try
                    ' The description is cleared with the handler back in place.
                    e.Row.Item("xx_valchia") = ""
                End If

            End If
        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The key value must be non-blank and free of single quotes, and it is uppercased before the
    ''' lookup; when the row already has a key code, the code/value pair must exist in CHIPERS, and
    ''' its cp_desvalchia becomes the row's xx_valchia.
    ''' </summary>
    Public Overridable Sub ChmoBeforeColUpdate_mdc_valchia(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dsTmp As DataSet = Nothing
        Dim strTmp As String = ""

        Try


            '*********************************************
            ' Controllo la congruenza dei campi chiave (il valore chiave deve esistere)
            ' Controllo se il valore è vuoto
            '*****************************************
            If Trim(NTSCStr(e.ProposedValue)) = "" Then
                '
                ThrowRemoteEvent(New NTSEventArgs("", _
                             oApp.Tr(Me, _
                                     129133193477587505, _
                                     "Valore chiave non corretto.")))
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                Exit Sub
            End If

            '*********************************************
            'Il valore chiave non può contenere apici semplici 
            '*********************************************
            If InStr(1, NTSCStr(e.ProposedValue), "'") <> 0 Then
                '
                ThrowRemoteEvent(New NTSEventArgs("", _
                            oApp.Tr(Me, _
                                    129133193493213505, _
                                    "Il valore chiave non può contenere apici semplici.")))
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                Exit Sub
                '
            End If
            '
            e.ProposedValue = UCase(NTSCStr(e.ProposedValue))

            '
            If NTSCStr(e.Row("mdc_codchia")) <> "" Then
                ' With a blank mdc_codchia no lookup is done and the value is accepted;
                ' ChmoTestPreSalva still rejects that row for its blank code.
                oCldDiba.GetChipers(strDittaCorrente, NTSCStr(e.Row("mdc_codchia")), NTSCStr(e.ProposedValue), dsTmp)
                '
                If dsTmp.Tables("CHIPERS").Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", _
                              oApp.Tr(Me, _
                                      129133193513996085, _
                                      "Codice chiave e/o valore chiave non corretti.")))
                    ' A pair not found in CHIPERS keeps the previous value, and xx_valchia is left
                    ' unchanged.
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    Exit Sub
                Else
                    e.Row.Item("xx_valchia") = NTSCStr(dsTmp.Tables("CHIPERS").Rows(0).Item("cp_desvalchia"))
                End If
            End If

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    '
    '---------------------------------------------------------
    '   CICLICHI
    '--------------------------------------------------------- 
    ' *******************************************************************************
    ' Funzione WEB
    ' *******************************************************************************
    Public Overridable Function ChciApri(ByVal strDitta As String, ByRef dsChci As DataSet) As Boolean
        ' Mirrors ChmoApri for CICLICHI: it uses strChciCoddb and dChciRiga as the parent key,
        ' ddc_ columns, the ChciBeforeColUpdate/ChciAfterColUpdate handlers and the
        ' bChciHasChanges flag.
        Dim bRet As Boolean = False
        Dim strSQL As String = ""


        Try
            ' The shared strDittaCorrente is overwritten here too, so whichever open ran last sets
            ' the company used by both save paths.
            strDittaCorrente = strDitta

            '*************************************************
            ' Chiamo l'oggetto per leggere i dati a seconda 
            ' della ditta passata in ingresso
            '*************************************************
            bRet = oCldDiba.GetDataChci(strDitta, strChciCoddb, dChciRiga, dsChci)

            If Not bRet Then
                Return False
            End If

            oCldDiba.SetTableDefaultValueFromDB("CICLICHI", dsChci)


            dsChciShared = dsChci

            '
            ' Se su tutto e' su true grazie all'impostazione di log globale,
            ' forzo la modalita' log se l'utente ha i diritti    
            '
            ChcistrActLog = oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")

            ' Same single-space rule as in ChmoApri, stored in ChcistrActLog.
            If ChcistrActLog = " " Then
                If oApp.ScriviActlogD Then
                    ChcistrActLog = "-1"
                End If
            End If

            AddHandler dsChciShared.Tables("CICLICHI").ColumnChanging, _
                AddressOf ChciBeforeColUpdate
            AddHandler dsChciShared.Tables("CICLICHI").ColumnChanged, _
                AddressOf ChciAfterColUpdate

            dsChciShared.Tables("CICLICHI").Columns("ddc_coddb").DefaultValue = strChciCoddb
            dsChciShared.Tables("CICLICHI").Columns("ddc_riga").DefaultValue = dChciRiga

            dsChciShared.Tables("CICLICHI").Columns("ddc_codchia").DefaultValue = ""
            dsChciShared.Tables("CICLICHI").Columns("ddc_valchia").DefaultValue = ""

            ' As in ChmoApri, loaded rows become Unchanged so that only later edits count as
            ' changes.
            dsChciShared.Tables("CICLICHI").AcceptChanges()

            bChciHasChanges = False

            Return True
            '
        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ' *******************************************************************************
    ' Funzione WEB
    ' ******************************************************************************
    Public Overridable Function ChciSalva(ByVal bDelete As Boolean) As Boolean

        ' Validation goes through ChciTestPreSalva unless bDelete is true.
        Dim bRit As Boolean = False

        Try
            If Not bDelete Then
                '
                If Not ChciTestPreSalva() Then
                    Return False
                End If
            End If

            '
            If ChcistrActLog = "-1" Then
                ' When logging is forced, strActLogProg, strActLogNomOggLog and strActLogDesLog
                ' are set and passed below, rather than Chci-prefixed fields.
                strActLogProg = "BSDBDIBA"
                strActLogNomOggLog = "ciclichi"
                strActLogDesLog = oApp.Tr(Me, 129132337889762047, "Chiavi di percorso fasi di lavorazioni")
            End If

            ' The whole CICLICHI table is written for the current company; the flag below is
            ' cleared only on success.
            bRit = oCldDiba.ScriviTabellaSemplice(strDittaCorrente, "CICLICHI", dsChciShared.Tables("CICLICHI"), strActLogProg, strActLogNomOggLog, strActLogDesLog)

            '
            If bRit Then
                bChciHasChanges = False
            End If
            '
            Return bRit
            '
        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reports bChciHasChanges, cleared by ChciApri and by a successful ChciSalva.
    ''' </summary>
    Public ReadOnly Property ChciRecordIsChanged() As Boolean
        Get
            Return bChciHasChanges
        End Get
    End Property

#End Region

End Class
