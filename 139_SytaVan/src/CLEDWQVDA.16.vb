' Edits and validates two in-memory tables for the current company and the code held in lCoddwim:
' the dashboard rows in table DWCRUS of dsDwcrusShared and the operator exclusion rows in table
' DWESCL of dsEsclShared. CrusTestPreSalva checks the added and modified DWCRUS rows before
' saving, and CrusOnAddNew numbers new rows from the highest existing dd_progr. The column-change
' handlers share strPrevCelValue so that a value set to what it already was skips the after-update
' work. The data itself is read through oCldQvda. Problems are reported either by throwing or by
' raising a remote event, as GestErrorCallThrow decides.
Imports System.Data.SqlClient
Imports System.Reflection

Imports SytaVan.CLN__STD
Imports SytaVan.CLDUTIDOC
Imports SytaVan.CLE__LOGIN
Imports SytaVan.CLENTE
Imports SytaVan.CLDDWQVDA
Imports SytaVan.CLN_STR

Partial Public Class CLEDWQVDA
    Inherits CLE__BASE

#Region "Partial (riferimento al dominio)"

#End Region

#Region "Cruscotto"


#End Region

#Region "Metodi pubblici"

#Region "Cruscotto"

    ''' <summary>
    ''' Returns True when every added or modified DWCRUS row passes its field checks and its three
    ''' uniqueness checks, and False at the first failure after raising an event with its message.
    ''' Rows that were loaded and left untouched are not checked at all.
    ''' </summary>
    Overridable Function CrusTestPreSalva() As Boolean
        Dim Rows() As DataRow
        Dim rowsdoppio() As DataRow

        Dim strMessage As String = ""
        Dim lCount As Integer = 0

        Try

            ' Controllo che i campi key siano stati correttamente valorizzati ----------------
            Rows = dsDwcrusShared.Tables("DWCRUS").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            ' With no pending rows there is nothing to validate, so saving may go ahead.
            If Rows.Length = 0 Then Return True

            ' For each row the order is alias, then bounds, then description, control and layout,
            ' so the user sees one message at a time. For example minimo 10, massimo 100,
            ' range1fin 50 and range2fin 80 passes, and with both band ends at 0 every band check
            ' is skipped.
            For lCount = 0 To Rows.Length - 1
                ' ALIAS OBBLIGATORIO
                If Trim(NTSCStr(Rows(lCount)!dd_alias)) = "" Then
                    ' As in every check below, the event carries the translated message with an
                    ' empty first argument and the method stops at the first problem.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129234029200492603, "Alias obbligatorio.")))
                    Return False
                End If
                ' Il valore minimo non può essere superiore o uguale a quello massimo
                If NTSCDec(Rows(lCount)!dd_minimo) >= NTSCDec(Rows(lCount)!dd_massimo) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129890744793438973, "Il valore minimo non può essere superiore o uguale del valore massimo.")))
                    Return False
                End If
                ' Il valore minimo non può essere superiore o uguale a quello del primo scaglione se quest'ultimo è diverso da 0.
                If NTSCDec(Rows(lCount)!dd_minimo) >= NTSCDec(Rows(lCount)!dd_range1fin) And NTSCDec(Rows(lCount)!dd_range1fin) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129890744778346944, "Il valore minimo non può essere superiore o uguale a quello del primo scaglione quanto quest'ultimo è diverso da 0.")))
                    Return False
                End If
                ' Il valore minimo non può essere superiore o uguale a quello del secondo scaglione se quest'ultimo è diverso da 0.
                If NTSCDec(Rows(lCount)!dd_minimo) >= NTSCDec(Rows(lCount)!dd_range2fin) And NTSCDec(Rows(lCount)!dd_range2fin) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129890744753582899, "Il valore minimo non può essere superiore o uguale a quello del secondo scaglione quanto quest'ultimo è diverso da 0.")))
                    Return False
                End If
                ' Il valore massimo non può essere inferione o uguale a quello del primo scaglione se quest'ultimo è diverso da 0.
                If NTSCDec(Rows(lCount)!dd_massimo) <= NTSCDec(Rows(lCount)!dd_range1fin) And NTSCDec(Rows(lCount)!dd_range1fin) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129890744732318860, "Il valore massimo non può essere inferione o uguale a quello del primo scaglione quanto quest'ultimo è diverso da 0.")))
                    Return False
                End If
                ' Il valore massimo non può essere inferione o uguale a quello del secondo scaglione se quest'ultimo è diverso da 0.
                If NTSCDec(Rows(lCount)!dd_massimo) <= NTSCDec(Rows(lCount)!dd_range2fin) And NTSCDec(Rows(lCount)!dd_range2fin) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129890744701722802, "Il valore massimo non può essere inferione o uguale a quello del secondo scaglione quanto quest'ultimo è diverso da 0.")))
                    Return False
                End If
                ' Se il range1 è uguale a 0 il range2 non può essere diverso da 0
                If NTSCDec(Rows(lCount)!dd_range1fin) = 0 And NTSCDec(Rows(lCount)!dd_range2fin) <> 0 Then
                    ' A second band end cannot be given without a first one: range1fin 0 with
                    ' range2fin 30 stops here.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129890744686898774, "Se 'Fine primo scaglione' è uguale a 0 'Fine secondo scaglione' non può essere diverso da 0")))
                    Return False
                End If
                ' Il range1 deve essere minore del range 2
                If NTSCDec(Rows(lCount)!dd_range1fin) >= NTSCDec(Rows(lCount)!dd_range2fin) And NTSCDec(Rows(lCount)!dd_range1fin) <> 0 Then
                    ' Because the check only needs range1fin to be non-zero, a row with range1fin
                    ' 50 and range2fin 0 also fails here, since 50 >= 0. Setting the first band
                    ' end therefore also requires a larger second one.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129890746340397704, "'Fine primo scaglione' deve essere minore di 'Fine secondo scaglione'")))
                    Return False
                End If

                ' DESCRIZIONE OBBLIGATORIO
                If Trim(NTSCStr(Rows(lCount)!dd_descr)) = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129230452165513755, "Descrizione obbligatoria.")))
                    Return False
                End If
                ' NOME CONTROLLO OBBLIGATORIO
                If Trim(NTSCStr(Rows(lCount)!dd_control)) = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129234149016294277, "Nome controllo obbligatorio.")))
                    Return False
                End If
                ' The placeholder that CrusOnAddNew writes into dd_control does not count as a
                ' chosen control, so a new row cannot be saved until the user replaces it.
                If Trim(NTSCStr(Rows(lCount)!dd_control)) = "(Nessuno)" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129363797145946053, "Nome controllo obbligatorio.")))
                    Return False
                End If
                ' LAYOUT CRUSCOTTO OBBLIGATORIO
                If NTSCStr(Rows(lCount)!dd_layout) = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129235113453148315, "Layout cruscotto obbligatorio.")))
                    Return False
                End If

            Next

            '---------------------------------------------------------------------------------
            ' Controlli sulla CHIAVE primaria o univocità ------------------------------------


            For lCount = 0 To Rows.Length - 1
                ' controllo duplicità progressivo
                rowsdoppio = dsDwcrusShared.Tables("DWCRUS").Select("codditt = " & CStrSQL(NTSCStr(Rows(lCount).Item("codditt"))) & _
                                                                       " AND dd_coddwim = " & NTSCStr(Rows(lCount).Item("dd_coddwim")) & _
                                                                       " AND dd_progr = " & NTSCStr(Rows(lCount).Item("dd_progr")))

                ' The filter runs over all current rows of the table, and the row itself always
                ' matches. Only a count above 1 means another row shares the company, the
                ' dd_coddwim and the dd_progr. dd_coddwim and dd_progr are put into the filter
                ' unquoted, so they must be numeric.
                If rowsdoppio.Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128868666616370451, "Esiste gia una riga con le stesse caratteristiche")))
                    Return False
                End If

                ' controllo duplicità Alias (nella stessa statistica)
                rowsdoppio = dsDwcrusShared.Tables("DWCRUS").Select("codditt = " & CStrSQL(NTSCStr(Rows(lCount).Item("codditt"))) & _
                                                                       " AND dd_coddwim = " & NTSCStr(Rows(lCount).Item("dd_coddwim")) & _
                                                                       " AND dd_alias = " & CStrSQL(NTSCStr(Rows(lCount).Item("dd_alias"))))

                ' Same rule for aliases: two rows with the same dd_coddwim may not share an alias.
                If rowsdoppio.Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129363810512526868, "Esiste già un Alias già configurato nella stessa statistica.")))
                    Return False
                End If

                ' controllo duplicità nome controllo (nella stessa statistica)
                rowsdoppio = dsDwcrusShared.Tables("DWCRUS").Select("codditt = " & CStrSQL(NTSCStr(Rows(lCount).Item("codditt"))) & _
                                                                       " AND dd_coddwim = " & NTSCStr(Rows(lCount).Item("dd_coddwim")) & _
                                                                       " AND dd_control = " & CStrSQL(NTSCStr(Rows(lCount).Item("dd_control"))))

                ' Same rule for control names within one dd_coddwim. Rows still holding the
                ' "(Nessuno)" placeholder have already been rejected by the first loop.
                If rowsdoppio.Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129241770222513426, "Esiste già un nome controllo già configurato nella stessa statistica.")))
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            ' GestErrorCallThrow picks the reporting style: wrap and rethrow as NTSException, or
            ' raise the error text as an event and return False. Every catch block here follows
            ' this pattern.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Appends a blank row and marks the dashboard as changed. Its dd_progr and control placeholder
    ''' are filled later by CrusBeforeColUpdate on the first edit.
    ''' </summary>
    Overridable Sub CrusNuovo()
        Try
            dsDwcrusShared.Tables("DWCRUS").Rows.Add(dsDwcrusShared.Tables("DWCRUS").NewRow)
            bCrusHasChanges = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try

    End Sub
    ''' <summary>
    ''' nRow indexes the rows matching strFilter, not the whole table. RejectChanges restores the
    ''' row's original values, or removes it if it was added and never accepted. The change flag is
    ''' cleared whatever state the other rows are in. Any exception, such as nRow beyond the
    ''' filtered rows, is swallowed and the function returns the default False without an event.
    ''' </summary>
    Overridable Function CrusRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            dsDwcrusShared.Tables("DWCRUS").Select(strFilter)(nRow).RejectChanges()
            bCrusHasChanges = False
            Return True
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Stores in lProgrDwcrus the highest dd_progr among the current rows for this company and
    ''' lCoddwim, or 0 when there are none. Rows sorted by dd_progr descending with values 1, 3 and
    ''' 2 give 3.
    ''' </summary>
    Overridable Function SetMaxProgrDwcrus() As Boolean
        Dim Rows() As DataRow

        Try
            Rows = dsDwcrusShared.Tables("DWCRUS").Select("codditt = " & CStrSQL(strDittaCorrente) & " AND dd_coddwim = " & lCoddwim, "dd_progr DESC")
            If Rows.Length > 0 Then
                lProgrDwcrus = NTSCInt(Rows(0)!dd_progr)
            Else
                lProgrDwcrus = 0
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try

    End Function
    ''' <summary>
    ''' Gives the row the next progressive after the current maximum, so with a maximum of 3 it gets
    ''' 4, and places "(Nessuno)" as the control placeholder. Writing dd_progr raises ColumnChanging
    ''' again for that column.
    ''' </summary>
    Overridable Sub CrusOnAddNew(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            SetMaxProgrDwcrus()
            e.Row.Item("dd_progr") = lProgrDwcrus + 1
            e.Row.Item("dd_control") = "(Nessuno)"
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try

    End Sub
    ''' <summary>
    ''' Runs before a DWCRUS cell changes. It first numbers a row that still has dd_progr 0, then
    ''' skips values that are not really changing, and finally calls an optional per-column hook
    ''' found by reflection.
    ''' </summary>
    Overridable Sub CrusBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim mi As MethodInfo
        Dim nomemetodo As String

        Try
            ' Excluding dd_progr keeps the dd_progr assignment made by CrusOnAddNew from entering
            ' this branch again when it raises its own ColumnChanging.
            If e.Column.ColumnName <> "dd_progr" Then
                If NTSCInt(e.Row.Item("dd_progr")) = 0 Then
                    CrusOnAddNew(sender, e)
                End If
            End If

            ' For an unchanged value the upper-cased column name plus ";" is stored, for example
            ' "DD_ALIAS;". CrusAfterColUpdate looks for this marker to skip its own work. The
            ' assignment replaces any earlier marker instead of appending to it.
            If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' The hook name uses the lower-cased column, for example CrusBeforeColUpdate_dd_alias.
            ' GetMethod with no binding flags only finds public methods and matches
            ' case-sensitively, so a hook with any other name or visibility is silently not
            ' called.
            nomemetodo = "CrusBeforeColUpdate_" & e.Column.ColumnName.ToLower
            mi = [GetType]().GetMethod(nomemetodo)
            If Not (mi Is Nothing) Then
                mi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try

    End Sub
    ''' <summary>
    ''' Runs after a DWCRUS cell changes and completes the marker handshake started in
    ''' CrusBeforeColUpdate.
    ''' </summary>
    Overridable Sub CrusAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim mi As MethodInfo
        Dim nomemetodo As String

        Try
            ' When the marker is found it is cut out, for example 9 characters for "DD_ALIAS;" (8
            ' plus the semicolon), and the method returns. An unchanged value therefore neither
            ' sets bCrusHasChanges nor raises the GRIAGG event.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ' The GRIAGG event below carries the table and column joined by "§", so the receiver
            ' can tell which grid cell changed.
            bCrusHasChanges = True

            '' Aggiornamento Griglia Aggiornamento
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            ' Se non fà questo, il messaggio di proprietà viene fuso per le colonne di RootTable, mentre per le colonne delle Child, iniziano i casini!
            e.Row.EndEdit()
            e.Row.EndEdit()

            ' Per-column after-update hook, looked up with the same naming and public-only rule as
            ' in CrusBeforeColUpdate.
            nomemetodo = "CrusAfterColUpdate_" & e.Column.ColumnName.ToLower
            mi = [GetType]().GetMethod(nomemetodo)
            If Not (mi Is Nothing) Then
                mi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try

    End Sub
    ''' <summary>
    ''' Passes the current company and lCoddwim, together with ds, to oCldQvda. It returns True
    ''' unless the call throws, and the result of the call itself is not checked.
    ''' </summary>
    Overridable Function GetDwimsto(ByRef ds As DataSet) As Boolean

        Try
            oCldQvda.GetDwimsto(strDittaCorrente, lCoddwim, ds)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try

    End Function
    ''' <summary>
    ''' Same pattern as GetDwimsto, also passing strDataoraStoricoCarica to the data layer.
    ''' </summary>
    Overridable Function CheckDwimsto(ByRef ds As DataSet) As Boolean

        Try
            oCldQvda.CheckDwimsto(strDittaCorrente, lCoddwim, strDataoraStoricoCarica, ds)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try

    End Function
    ''' <summary>
    ''' The lCoddwim parameter shadows the field of the same name, so here the caller's code is
    ''' used. The data layer's own result is returned.
    ''' </summary>
    Overridable Function GetLimitazioni(ByVal lCoddwim As Integer, ByRef dsOut As DataSet) As Boolean

        Try
            Return oCldQvda.GetLimitazioni(strDittaCorrente, lCoddwim, dsOut)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try

    End Function
#End Region

#Region "ESCLUSIONI OPERATORE"

    ''' <summary>
    ''' Loads the exclusion rows and makes dsEscl the shared DWESCL source. The steps run in order:
    ''' load, database defaults, this class's defaults, handler wiring, then AcceptChanges.
    ''' </summary>
    Public Overridable Function EsclApri(ByRef dsEscl As DataSet) As Boolean

        Dim bRes As Boolean = False

        Try
            bRes = GetLimitazioni(lCoddwim, dsEscl)
            ' If loading fails, the shared dataset and its handlers are left as they were.
            If Not bRes Then
                Return False
            End If

            oCldQvda.SetTableDefaultValueFromDB("DWESCL", dsEscl)
            ' Runs after the database defaults, so the four defaults set here are the last ones
            ' applied to the columns.
            EsclSetDefaultValue(dsEscl)

            dsEsclShared = dsEscl
            AddHandler dsEsclShared.Tables("DWESCL").ColumnChanging, AddressOf EsclBeforeColUpdate
            AddHandler dsEsclShared.Tables("DWESCL").ColumnChanged, AddressOf EsclAfterColUpdate
            ' Loaded rows become Unchanged, so from now on only user edits show as added or
            ' modified.
            dsEsclShared.Tables("DWESCL").AcceptChanges()

            bEsclHasChanges = False
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try

    End Function
    ''' <summary>
    ''' New exclusion rows get the current lCoddwim and company, with "*" in the operator-name and
    ''' role columns.
    ''' </summary>
    Overridable Sub EsclSetDefaultValue(ByRef ds As DataSet)
        Try
            ds.Tables("DWESCL").Columns("dw_coddwim").DefaultValue = lCoddwim
            ds.Tables("DWESCL").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("DWESCL").Columns("dw_opnome").DefaultValue = "*"
            ds.Tables("DWESCL").Columns("dw_ruolo").DefaultValue = "*"
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Sub
    ''' <summary>
    ''' Appends a row filled from the column defaults set in EsclSetDefaultValue and marks the
    ''' exclusions as changed. It requires EsclApri to have set dsEsclShared first.
    ''' </summary>
    Overridable Sub EsclNuovo()
        Try
            dsEsclShared.Tables("DWESCL").Rows.Add(dsEsclShared.Tables("DWESCL").NewRow)
            bEsclHasChanges = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Sub
    ''' <summary>
    ''' Works like CrusRipristina on DWESCL: nRow indexes the rows matching strFilter, the change
    ''' flag is cleared, and any exception is swallowed so the function returns the default False.
    ''' </summary>
    Overridable Function EsclRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsEsclShared.Tables("DWESCL").Select(strFilter)(nRow).RejectChanges()
            bEsclHasChanges = False
            Return True
        Catch ex As Exception
        End Try
    End Function

#End Region

#End Region


End Class
