' Builds editable copies of the shared "TABDIME" dimension table for two grids and enforces
' per-cell rules while they are edited. CaricaGriPer and CaricaGriCliFor each clone the schema,
' import the rows of one group that are flagged for detail view, rename columns, store the copy in
' a shared field and attach ColumnChanging/ColumnChanged handlers. The generic Per handlers filter
' out writes that do not change the value, run a cell check, and then call by reflection a public
' method named after the handler plus the lowercase column name. That is how rules such as "a row
' cannot be both selected and hidden" are attached to single columns. Each grid keeps its own
' change flag, which loading and restoring reset. Errors either go to GestError and are rethrown
' as NTSException or are raised to the UI as a remote event, depending on GestErrorCallThrow.
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLNserver__STD
Imports SytaVan.CLS__LOG
Imports NTS.DataLayer

Partial Public Class CLEDWQVDA
    Inherits CLE__BASE


#Region "Gestione colonna dati"
    ''' <summary>
    ''' Rejects "S" while xx_datnascondi is already "S". Assigning the current value back to
    ''' ProposedValue inside a ColumnChanging handler makes the row keep its old value, so the edit
    ''' is cancelled without an exception and the user only gets the message.
    ''' </summary>
    Public Overridable Sub DatiBeforeColUpdate_xx_datselez(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim dsTemp As DataSet = Nothing
        Try
            If NTSCStr(e.ProposedValue) = "S" And NTSCStr(e.Row("xx_datnascondi")) = "S" Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129204545430885195, "Impossibile selezionare una riga etichettata come nascondi")))
                Exit Sub
            End If

            ' Only the last character is tested, so any value ending in "N" counts as a
            ' deselection. The layout is cleared only if RicercaTabdime finds the dimension, and
            ' row 0 of its TABDIME table supplies the alias.
            If Right(e.ProposedValue.ToString, 1) = "N" Then
                If RicercaTabdime(NTSCInt(e.Row("dat_coddimd")), dsTemp) Then
                    Dim strAlias As String = NTSCStr(dsTemp.Tables("TABDIME").Rows(0).Item("tb_alias"))
                    LayouteProprietaDeleteAll(strAlias, True)
                End If
            End If

        Catch ex As Exception
            If (GestErrorCallThrow) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of the selection rule. Together the two methods keep xx_datselez and
    ''' xx_datnascondi from both being "S" on the same row.
    ''' </summary>
    Public Overridable Sub DatiBeforeColUpdate_xx_datnascondi(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue) = "S" And NTSCStr(e.Row("xx_datselez")) = "S" Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129204548784695800, "Impossibile nascondere una riga selezionata")))
                Exit Sub
            End If
        Catch ex As Exception
            If (GestErrorCallThrow) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
#End Region

#Region "Gestione quadratura dimensioni rilevazione/conto economico"

    ''' <summary>
    ''' Clone copies only the structure, so the result holds just the imported rows. The handlers
    ''' are attached after the import and the rename, so loading does not run the Per rules and the
    ''' change flag starts at False.
    ''' </summary>
    Public Overridable Function CaricaGriPer(ByRef dsPer As DataSet) As Boolean
        Dim rows As DataRow() = Nothing
        Dim i As Integer = 0

        Try
            dsPer = dsTabDimeShared.Clone
            ' For example, a row with tb_gruppo 3 and xx_visdet 'S' is kept, while a group 1 row
            ' or one with xx_visdet 'N' is left out. The kept rows come out ordered by tb_coddimd.
            rows = dsTabDimeShared.Tables("TABDIME").Select("tb_gruppo = 3 AND xx_visdet = 'S'", "tb_coddimd")
            For i = 0 To rows.Length - 1
                dsPer.Tables("TABDIME").ImportRow(rows(i))
            Next

            'rinominare colonne
            RinominaColonnePer(dsPer)

            ' The table stored in dsPerShared is the one returned through the ByRef parameter, so
            ' the caller's grid and these handlers work on the same rows.
            dsPerShared = dsPer
            AddHandler dsPerShared.Tables("TABDIME").ColumnChanging, AddressOf PerBeforeColUpdate
            AddHandler dsPerShared.Tables("TABDIME").ColumnChanged, AddressOf PerAfterColUpdate

            bPerHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' nRow is a zero-based index into the rows that match strFilter, not into the whole table.
    ''' RejectChanges puts that row back to the values committed by the last AcceptChanges.
    ''' </summary>
    Public Overridable Function PerRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsPerShared.Tables("TABDIME").Select(strFilter)(nRow).RejectChanges()
            bPerHasChanges = False
            Return True
        Catch ex As Exception
        End Try
    End Function

    Public Overridable Function PerTestPreSalva() As Boolean
        ' Collects the rows that were added or whose current values differ from the committed ones
        ' since the last AcceptChanges.
        Dim aRows() As DataRow = dsPerShared.Tables("TABDIME").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        Dim i As Integer = 0

        Try
            For i = 0 To aRows.Length - 1
            Next

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' When bDelete is True the pre-save test is skipped. Otherwise a False result from
    ''' PerTestPreSalva stops the save and is passed back to the caller.
    ''' </summary>
    Public Overridable Function PerSalva(ByVal bDelete As Boolean) As Boolean
        Try
            If bDelete = False Then
                If PerTestPreSalva() = False Then Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' bSalva False (the load direction) turns xx_selez into xx_perselez, and likewise for the
    ''' other three xx_ columns, and changes the tb_ prefix to per_. bSalva True reverses both
    ''' steps. The two branches must stay symmetric, because the Per column methods rely on the per_
    ''' and xx_per names, such as per_coddimd and xx_perselez, existing only after the forward
    ''' rename.
    ''' </summary>
    Public Overridable Function RinominaColonnePer(ByRef dsPer As DataSet, Optional ByVal bSalva As Boolean = False) As Boolean
        Dim dt As DataTable
        Dim dtTemp As DataTable

        Try
            dt = dsPer.Tables("TABDIME")

            If bSalva = False Then
                'rinominare presenti
                dt.Columns("xx_selez").ColumnName = "xx_perselez"
                dt.Columns("xx_valcombo").ColumnName = "xx_pervalcombo"
                dt.Columns("xx_order").ColumnName = "xx_perorder"
                dt.Columns("xx_nascondi").ColumnName = "xx_pernascondi"
                ' Commits every row's current values as original ones, so freshly loaded rows
                ' count as unchanged and a later RejectChanges returns to these values.
                dt.AcceptChanges()

                'rinominare TABDIME
                dtTemp = dsPer.Tables("TABDIME")
                ' If the prefix change fails the method returns False at once, skipping the second
                ' AcceptChanges.
                If CambiaPrefissoCampiDatatable(dtTemp, "TABDIME", "TABDIME", "tb_", "per_") = False Then Return False
                dt.AcceptChanges()
            Else
                'ripristinare presenti
                dt.Columns("xx_perselez").ColumnName = "xx_selez"
                dt.Columns("xx_pervalcombo").ColumnName = "xx_valcombo"
                dt.Columns("xx_perorder").ColumnName = "xx_order"
                dt.Columns("xx_pernascondi").ColumnName = "xx_nascondi"
                dt.AcceptChanges()

                'per_ a tb_
                dtTemp = dsPer.Tables("TABDIME")
                ' Reverse prefix change, from per_ back to tb_, so the table again matches the
                ' shared TABDIME column names.
                If CambiaPrefissoCampiDatatable(dtTemp, "TABDIME", "TABDIME", "per_", "tb_") = False Then Return False
                dt.AcceptChanges()
            End If

            dt = Nothing
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public ReadOnly Property PerRecordIsChanged As Boolean
        Get
            Return bPerHasChanges
        End Get
    End Property

    ''' <summary>
    ''' When the new value equals the current one, the uppercase column name plus ";" is added to
    ''' strPrevCelValue and all checks are skipped. PerAfterColUpdate then finds that marker and
    ''' returns early. For example, writing "S" over "S" in xx_perselez appends "XX_PERSELEZ;".
    ''' </summary>
    Public Overridable Sub PerBeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErrMess As String = ""
        Dim m As MethodInfo
        Dim strNMethodName As String

        Try
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) = True Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Try
            End If

            ' A failed cell check becomes an NTSException that the Catch below sends through
            ' GestError, like any other error here.
            If CheckCellaShort(e, strErrMess) = False Then Throw New NTSException(strErrMess) 'le check vengono eseguite casomai qui

            ' GetMethod looks on the runtime type and only finds public members. With its default
            ' rules the name match is case-sensitive, so a column "xx_perselez" needs a method
            ' declared exactly as PerBeforeColUpdate_xx_perselez. Columns without such a method
            ' just pass the generic check.
            strNMethodName = "PerBeforeColUpdate_" & e.Column.ColumnName.ToLower
            m = Me.GetType().GetMethod(strNMethodName)

            If m Is Nothing = False Then
                m.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub PerAfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim m As MethodInfo
        Dim strNMethodName As String

        Try
            ' Removes one marker left by PerBeforeColUpdate by deleting the name length plus one
            ' character at its first occurrence. For example, "XX_PERSELEZ;" removes 12
            ' characters. Unchanged writes therefore neither set the change flag nor run the After
            ' method.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then 'edit by menu
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Try
            End If

            bPerHasChanges = True

            ' Tells the UI which cell changed, as the table name and the column name joined by
            ' "§", for example "TABDIME§xx_perselez".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()

            ' Same reflection lookup as the Before handler, with the "PerAfterColUpdate_" prefix.
            strNMethodName = "PerAfterColUpdate_" & e.Column.ColumnName.ToLower
            m = Me.GetType().GetMethod(strNMethodName)

            If m Is Nothing = False Then
                m.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies three rules when selection changes: a hidden row cannot be selected; a dimension
    ''' used by filters in the special codes cannot be deselected; and deselecting clears the order,
    ''' the combo and the layout, while selecting assigns the next order.
    ''' </summary>
    Public Overridable Sub PerBeforeColUpdate_xx_perselez(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim dsTemp As DataSet = Nothing
        Try
            If NTSCStr(e.ProposedValue) = "S" And NTSCStr(e.Row("xx_pernascondi")) = "S" Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129204624156119857, "Impossibile selezionare una riga etichettata come nascondi")))
                Exit Sub
            End If

            'per controllo deselezione immediatamente dopo aver caricato
            If NTSCStr(e.ProposedValue) = "N" And ControlloPresenzaCodiciTabdime() = True Then
                If ControlloPresenzaCodiciDwfilt(NTSCInt(e.Row("per_coddimd"))) = True Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129290181357232954, "Prima di deselezionare la dimensione presente nei codici speciali rimuovere i filtri su tale dimensione")))
                    Exit Sub
                End If
            End If

            'imposta order e elimina layout su deselezione
            If Right(e.ProposedValue.ToString, 1) = "N" Then
                ' These writes raise the table's column events again for xx_perorder and
                ' xx_pervalcombo. At that point xx_perselez still holds its old value, so
                ' PerBeforeColUpdate_xx_pervalcombo sees the row as selected.
                e.Row("xx_perorder") = 0
                e.Row("xx_pervalcombo") = " "
                If RicercaTabdime(NTSCInt(e.Row("per_coddimd")), dsTemp) Then
                    Dim strAlias As String = NTSCStr(dsTemp.Tables("TABDIME").Rows(0).Item("tb_alias"))
                    LayouteProprietaDeleteAll(strAlias, True)
                End If
            Else
                'order in caso di selezione
                lOrder = lOrder + 1
                e.Row("xx_perorder") = lOrder
            End If
        Catch ex As Exception
            If (GestErrorCallThrow) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mirror rule for the hide flag. It keeps xx_perselez and xx_pernascondi from both being "S".
    ''' </summary>
    Public Overridable Sub PerBeforeColUpdate_xx_pernascondi(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue) = "S" And NTSCStr(e.Row("xx_perselez")) = "S" Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129204624622563803, "Impossibile nascondere una riga selezionata")))
                Exit Sub
            End If
        Catch ex As Exception
            If (GestErrorCallThrow) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the combo value really changes on a selected row. If the dimension's alias
    ''' has "Filter" layout properties under "DimFact", the user is asked to confirm. Any answer
    ''' other than "YES" keeps the old value, and "YES" deletes those settings. With a count of 0 or
    ''' a failed lookup, the change goes through without a prompt.
    ''' </summary>
    Public Overridable Sub PerBeforeColUpdate_xx_pervalcombo(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim lrigheComp As NTSEventArgs = Nothing
        Dim dsTemp As DataSet = Nothing
        Dim lRows As Integer
        Dim strAlias As String

        Try
            'per combo value
            If NTSCStr(e.ProposedValue) <> NTSCStr(e.Row(e.Column.ColumnName)) And _
                NTSCStr(e.Row("xx_perselez")) = "S" Then
                If RicercaTabdime(NTSCInt(e.Row("per_coddimd")), dsTemp) Then
                    strAlias = NTSCStr(dsTemp.Tables("TABDIME").Rows(0).Item("tb_alias"))
                    If GetLayouteProprietaCount("DimFact", strAlias, "Filter", lRows) Then
                        If lRows > 0 Then
                            lrigheComp = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129915063408100832, "Attenzione verranno perse le impostazioni pivot filtri per la dimensione |" & strAlias & "| continuare?"))
                            ThrowRemoteEvent(lrigheComp)
                            ' RetValue is filled in by whoever handles the MSG_YESNO remote event.
                            ' The event object is read back after ThrowRemoteEvent returns.
                            If lrigheComp.RetValue <> "YES" Then
                                e.ProposedValue = e.Row(e.Column.ColumnName)
                                Exit Sub
                            Else
                                LayouteProprietaDeleteAll(strAlias, False)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            If (GestErrorCallThrow) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same loading steps as CaricaGriPer, but for rows with tb_gruppo 1. It uses
    ''' RinominaColonneCliFor, stores the copy in dsCliForShared and attaches the CliFor handlers.
    ''' </summary>
    Public Overridable Function CaricaGriCliFor(ByRef dsCliFor As DataSet) As Boolean
        Dim rows As DataRow() = Nothing
        Dim i As Integer = 0
        Try
            dsCliFor = dsTabDimeShared.Clone
            rows = dsTabDimeShared.Tables("TABDIME").Select("tb_gruppo = 1 AND xx_visdet = 'S'", "tb_coddimd")
            For i = 0 To rows.Length - 1
                dsCliFor.Tables("TABDIME").ImportRow(rows(i))
            Next

            'rinominare colonne
            RinominaColonneCliFor(dsCliFor, False)

            dsCliForShared = dsCliFor
            AddHandler dsCliForShared.Tables("TABDIME").ColumnChanging, AddressOf CliForBeforeColUpdate
            AddHandler dsCliForShared.Tables("TABDIME").ColumnChanged, AddressOf CliForAfterColUpdate

            bCliForHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Restores one row of the second grid, picked by its position among the rows matching
    ''' strFilter, and clears that grid's change flag.
    ''' </summary>
    Public Overridable Function CliForRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsCliForShared.Tables("TABDIME").Select(strFilter)(nRow).RejectChanges()
            bCliForHasChanges = False
            Return True
        Catch ex As Exception
        End Try
    End Function

    Public Overridable Function CliForTestPreSalva() As Boolean
        ' Rows of the second grid that were added or modified since the last AcceptChanges.
        Dim aRows() As DataRow = dsCliForShared.Tables("TABDIME").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        Dim i As Integer = 0

        Try
            For i = 0 To aRows.Length - 1
            Next

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' As in PerSalva, a delete skips the pre-save test, and a False test result stops the save.
    ''' </summary>
    Public Overridable Function CliForSalva(ByVal bDelete As Boolean) As Boolean
        Try
            If bDelete = False Then
                If CliForTestPreSalva() = False Then Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
#End Region

End Class
