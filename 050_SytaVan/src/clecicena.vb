' Maintains a table of cost centres and, per centre, a table of allocation rows (RIPCENA), each
' loaded into a DataSet whose column edits are validated live. Init binds the typed data layer.
' Apri loads the centre table for a company, and ApriRice loads the allocation rows of one centre.
' Each attaches ColumnChanging/ColumnChanged handlers that skip unchanged values and dispatch by
' reflection to per-column validators, which look codes up, fill description columns or put the
' old value back. TestPreSalva and RiceTestPreSalva check added or modified rows before saving.
' All lookups use strDittaCorrente, which only Apri assigns, so Apri must run before the other
' calls.
Option Strict Off
Public Class CLECICENA
    Inherits CLE__BASE

    ''' <summary>
    ''' Typed view of ocldBase. It is the same object, assigned in Init after the base class has set
    ''' it up, so both names reach one data layer.
    ''' </summary>
    Public oCldCena As CLDCICENA

    ''' <summary>
    ''' DataSet holding RIPCENA. It is assigned by ApriRice and read by RiceTestPreSalva and
    ''' RiceSalva, so those two fail until ApriRice has succeeded.
    ''' </summary>
    Public dsRiceShared As DataSet
    Public bControllaLinea As Boolean

    Public bModCI As Boolean = False
    ''' <summary>
    ''' Passed unchanged to LeggiTabellaCena in Apri, so it must be set before Apri to affect what
    ''' is loaded.
    ''' </summary>
    Public bsModSupCAE As Boolean = False
    ''' <summary>
    ''' Centre code used by CancellaTabelleAllegate, CodiceCancellabile and as the fallback
    ''' rc_codcena in RiceTestPreSalva. Nothing in this class assigns it beyond the zero default, so
    ''' callers set it before those calls.
    ''' </summary>
    Public nCodcena As Integer = 0

    'Moduli specifici
    Private Moduli_P As Integer = 128
    ''' <summary>
    ''' Apart from Moduli_P and ModuliSup_P at 128, each of these fields starts at zero. Nothing in
    ''' the class writes them, so the properties below always report these fixed values.
    ''' </summary>
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 128
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' Read-only accessors with no setters, so the values can only change by editing the field
    ''' initialisers above.
    ''' </summary>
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
        ' A subclass that already chose another data-layer name keeps it. Only the base default is
        ' replaced, and this happens before MyBase.Init so the base initialisation sees the final
        ' name.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDCICENA"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' The implicit narrowing from the base data-layer type compiles because Option Strict is
        ' Off. If ocldBase is not of the typed class, the assignment throws at run time.
        oCldCena = ocldBase
        oCldCena.Init(oApp)

        Init = True
    End Function

    Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Try
            ' Every later lookup, validator and save uses this company code, which is why Apri has
            ' to come first.
            strDittaCorrente = strDitta
            ' When the read fails the function leaves without touching dsShared or attaching
            ' handlers, so earlier state stays as it was.
            If Not oCldCena.LeggiTabellaCena(strDittaCorrente, bsModSupCAE, ds) Then
                '' Non ho trovato il centro
                Apri = False
                Exit Function
            End If

            ' Database defaults are applied first and the class's own defaults second, so
            ' SetDefaultValue can override them. Both run before the handlers are attached, so
            ' setting defaults never reaches the validators or marks the data changed.
            ocldBase.SetTableDefaultValueFromDB(strNomeTabella, ds)
            SetDefaultValue(ds)

            dsShared = ds
            ' From here on every edit to a column of the main table passes through BeforeColUpdate
            ' and then AfterColUpdate.
            AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf Me.BeforeColUpdate
            AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf Me.AfterColUpdate
            ' bHasChanges is a single flag shared with the RIPCENA handlers and RiceSalva, not one
            ' per table.
            bHasChanges = False

            Apri = True
        Catch ex As System.Exception
            ' Depending on GestErrorCallThrow the error is either thrown or reported as a remote
            ' event. In the second case the function ends without assigning its name and so
            ' returns False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' Pairs with BeforeColUpdate. A column whose value did not really change was recorded
            ' there as "NAME;", and the first such marker is removed here before leaving. That way
            ' no change flag or GRIAGG event is raised. Example: editing tb_codsett to its current
            ' value appends "TB_CODSETT;", then this removes 11 characters (10 letters plus the
            ' semicolon) at the found index.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";"), e.Column.ColumnName.ToUpper().Length + 1)
                Exit Sub
            End If
            bHasChanges = True
            ' Notifies listeners with "table§column", for example "TABCENA§tb_codsett", so the
            ' caller can refresh that cell.
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Try
            ' Values are compared as strings through ValoriUguali. When they count as equal, a
            ' marker is left for AfterColUpdate and no validation runs.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper() & ";"
                Exit Sub
            End If
            ' A CheckCellaShort failure throws here, goes to the catch below and becomes an error
            ' report, so the column-specific validator is not reached.
            If Not CheckCellaShort(e, strErrore) Then Throw New NTSException(oApp.Tr(Me, 128067822802778673, strErrore))

            'Check if exists a function for checking the current column
            Dim strMetodo As String = "BeforeColUpdate_" + e.Column.ColumnName.ToLower
            ' The validator name is "BeforeColUpdate_" plus the lowercased column name, for
            ' example tb_codsett maps to BeforeColUpdate_tb_codsett. GetMethod(name) finds only
            ' public methods, including ones added in subclasses through Me.GetType. Two overloads
            ' with the same name would make it throw AmbiguousMatchException. Columns without a
            ' matching method get only the CheckCellaShort check.
            Dim mi As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMetodo)
            If Not mi Is Nothing Then mi.Invoke(Me, New Object() {sender, e})
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_codsett(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Dim strDesc As String = ""
        Try
            ' On a successful sector lookup the description column is filled. Writing xx_dessett
            ' raises its own ColumnChanging/ColumnChanged events through these same handlers,
            ' nested inside the current edit.
            If LeggiDesc(strDesc, NTSCStr(e.ProposedValue), "TABSETT") Then
                e.Row("xx_dessett") = strDesc
            Else
                ' Rejection works by putting the row's current value back into ProposedValue.
                ' ADO.NET then stores that value, so the edit becomes a no-op while the message is
                ' raised as an event rather than an exception.
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128681167803125000, "Settore inesistente.")))
                Exit Sub
            End If
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_contoripa(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Dim strDesc As String = ""
        Try
            ' Same pattern as the sector check, against ANAGCA, filling xx_desconto.
            If LeggiDesc(strDesc, NTSCStr(e.ProposedValue), "ANAGCA") Then
                e.Row("xx_desconto") = strDesc
            Else
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128681167763750000, "Conto inesistente.")))
                Exit Sub
            End If
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_mastroripa(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Dim strDesc As String = ""
        Try
            ' Same pattern against TABMACA, filling xx_desmastro. TestPreSalva later insists on a
            ' non-zero mastro for types P and W.
            If LeggiDesc(strDesc, NTSCStr(e.ProposedValue), "TABMACA") Then
                e.Row("xx_desmastro") = strDesc
            Else
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128681168872187500, "Mastro inesistente.")))
                Exit Sub
            End If
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_codcena(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Try
            ' The check scans the whole centre table in memory rather than the database, so it
            ' only catches duplicates among the loaded rows. Rows in the Deleted state are skipped
            ' because reading their current values would throw DeletedRowInaccessibleException.
            ' The edited row does not match itself, since an unchanged value already left in
            ' BeforeColUpdate.
            For nrow As Integer = 0 To dsShared.Tables("TABCENA").Rows.Count - 1
                If dsShared.Tables("TABCENA").Rows(nrow).RowState <> DataRowState.Deleted AndAlso NTSCStr(e.ProposedValue) = NTSCStr(dsShared.Tables("TABCENA").Rows(nrow).Item("tb_codcena")) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128681167676250000, "Codice già in uso")))
                    Exit Sub
                End If
            Next
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_coddivi(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Try
            Dim strTmp As String = ""
            ' ValCodiceDb returns the description through strTmp, which is copied to xx_coddivi
            ' only after the code is accepted.
            If Not oCldCena.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABDIVI", "N", strTmp, Nothing, "", "", "") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129182387843572625, "Codice divisione inesistente.")))
                Exit Sub
            End If
            e.Row("xx_coddivi") = strTmp
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_codstab(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Try
            Dim strTmp As String = ""
            ' Same lookup pattern as the division code, against TABSTAB, filling xx_codstab.
            If Not oCldCena.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABSTAB", "N", strTmp, Nothing, "", "", "") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129182388918601475, "Codice stabilimento/filiale/negozio inesistente.")))
                Exit Sub
            End If
            e.Row("xx_codstab") = strTmp
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_coddica(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Dim dti As New DataTable
        Try
            ' Uppercasing ProposedValue changes what gets stored, so codes are saved in capitals
            ' whatever the user typed.
            e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
            ' With Option Strict Off the trimmed length converts to Boolean, so any non-zero
            ' length counts as true. An input of "  " trims to length 0 and takes the blank branch
            ' below.
            If NTSCStr(e.ProposedValue).Trim.Length Then
                ' OrElse short-circuits, so dti.Rows(0) is read only after the lookup succeeded
                ' and filled dti. Codes whose tb_applicaa is not "E" are rejected with the same
                ' "not found" message. Here strErrore receives the description, not an error.
                If Not oCldCena.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABDICA", "S", strErrore, dti, "", "", "") _
                OrElse NTSCStr(dti.Rows(0).Item("tb_applicaa")).ToUpper() <> "E" Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129182403519268535, "Codice aggregazione budget inesistente.")))
                    Exit Sub
                End If
                ' Changing the aggregation code always resets the dependent value tb_coddicv to a
                ' single space and clears its description. BeforeColUpdate_tb_coddicv validates
                ' that value against the tb_coddica of the row.
                If NTSCInt(dti.Rows(0).Item("tb_liv")) <> 1 Then
                    e.Row("xx_coddica") = strErrore
                    e.Row("tb_coddicv") = " "
                    e.Row("xx_coddicv") = ""
                Else
                    '--Non voglio salvare in CENA codici di aggregazione BUDGET di livello 1
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129319654664797022, "Non è possibile usare codici di Aggregazione Budget di primo livello.")))
                End If
            Else
                ' A blank code is stored as a single space, not an empty string, and the dependent
                ' value is reset the same way. TestPreSalva trims before its blank test, so a
                ' single space still counts as missing there.
                e.ProposedValue = " "
                e.Row("xx_coddica") = ""
                e.Row("tb_coddicv") = " "
                e.Row("xx_coddicv") = ""
            End If
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            ' Finally runs even after the Exit Sub above, so the lookup table is always released.
            dti.Clear()
            dti.Dispose()
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_coddicv(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Try
            e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
            If NTSCStr(e.ProposedValue).Trim.Length Then
                'Verifico che il suo parent esista
                Dim strTmp As String = ""
                ' The value is looked up under the aggregation code currently stored in the row.
                ' That is why tb_coddica must be set first, and changing it resets this column.
                If Not oCldCena.GetDicvDescr(strDittaCorrente, NTSCStr(e.Row("tb_coddica")), e.ProposedValue.ToString.Trim.ToUpper, strTmp) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129182409779932280, "Valore dimensione non corretto.")))
                Else
                    e.Row("xx_coddicv") = strTmp
                End If
            Else
                ' A blank input is normalised to a single space, consistent with tb_coddica.
                e.ProposedValue = " "
                e.Row("xx_coddicv") = ""
            End If
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_codtcdc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Try
            Dim strTmp As String = ""
            ' Same lookup pattern against TABTCDC, filling xx_codtcdc.
            If Not oCldCena.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABTCDC", "N", strTmp, Nothing, "", "", "") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129182412781507745, "Codice tipologia centro di costo inesistente.")))
                Exit Sub
            End If
            e.Row("xx_codtcdc") = strTmp
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Function CancellaTabelleAllegate() As Boolean
        Try
            ' Uses the stored company and nCodcena rather than any row in dsShared. If an error is
            ' reported instead of thrown, the function returns its default False.
            Return oCldCena.CancellaTabelleAllegate(strDittaCorrente, nCodcena)
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function CodiceCancellabile(ByRef strTabella As String) As Boolean
        Try
            ' strTabella is passed by reference to the data layer, so whatever that call writes
            ' into it reaches the caller.
            Return oCldCena.CodiceCancellabile(strDittaCorrente, nCodcena, strTabella)
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function LeggiDesc(ByRef strDesc As String, ByVal strCod As String, ByVal strTabella As String) As Boolean
        Try
            ' Generic code lookup with flag "N" used by the sector, account and mastro validators.
            ' strDesc receives the description by reference, and the result is False when the
            ' lookup fails or an error is reported.
            Return oCldCena.ValCodiceDb(strCod, strDittaCorrente, strTabella, "N", strDesc, Nothing, "", "", "")
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overrides Function TestPreSalva() As Boolean
        '' Controllo sulla coerenza delle modifiche
        Dim drRighi() As DataRow = CType(dsShared.Tables("TABCENA"), DataTable).Select(Nothing, _
                                                                                       Nothing, _
                                                                                       DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

        Dim nrow As Integer = 0
        Try
            ''-------------------------------------------------------------
            ''Analogamente a BE__TABGEN, riga modificata/aggiunta
            For nrow = 0 To drRighi.Length - 1        ''Scorro i dati modificati
                ' The allocation type decides which reference is mandatory. Q and V require
                ' tb_contoripa, P and W require tb_mastroripa, and any other value needs neither.
                ' NTSCInt is compared with zero, so a missing code is caught here rather than in
                ' the column validators.
                Select Case NTSCStr(drRighi(nrow)("tb_tipripa"))
                    Case "Q", "V"   '----------Riguardano Primo Conto di contropartita----------
                        If NTSCInt(drRighi(nrow)("tb_contoripa")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128681179842656250, "Se si seleziona 'Quantità conto' o 'Valore conto' è necessario specificare 'Conto ripart.'.")))
                            Return False
                        End If
                    Case "P", "W"   '-------Riguardano Primo Conto Mastro---------
                        If NTSCInt(drRighi(nrow)("tb_mastroripa")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128681181682187500, "Se si seleziona 'Quantità di mastro' o 'Valore di mastro' è necessario specificare 'Mastro rip.'.")))
                            Return False
                        End If
                End Select

                ' Bit &H100 of the company's extra module mask switches on the mandatory analytic
                ' aggregation fields. With the bit clear, both may stay blank.
                If (Me.ModuliSupDittaDitt(strDittaCorrente) And &H100) <> 0 Then
                    '' CODICI AGGREGAZIONI DA INSERIRE OBBLIGATORIAMENTE
                    If NTSCStr(drRighi(nrow)("tb_coddica")).Trim = "" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129306789505035379, "Inserire un codice Aggregazione di contabilità analitica.")))
                        Return False
                    End If
                    If NTSCStr(drRighi(nrow)("tb_coddicv")).Trim = "" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129306789480660379, "Inserire un Valore di aggregazione di contabilità analitica.")))
                        Return False
                    End If
                End If
            Next
            ' The first failing row stops the loop and returns False after its message. True means
            ' every added or modified row passed.
            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    Public Overridable Function ApriRice(ByVal lCodcena As Integer, ByRef ds As DataSet) As Boolean
        Try
            ' Reads only the allocation rows of lCodcena, using the company stored by Apri.
            If Not oCldCena.LeggiTabellaRice(strDittaCorrente, lCodcena, ds) Then
                '' Non ho trovato il centro ( non trova neanche riga vuota )
                ApriRice = False
                Exit Function
            End If

            ocldBase.SetTableDefaultValueFromDB("RIPCENA", ds)
            ' New RIPCENA rows receive the current company automatically. RiceTestPreSalva's
            ' duplicate filter includes codditt, so this default matters for matching.
            ds.Tables("RIPCENA").Columns("codditt").DefaultValue = strDittaCorrente

            dsRiceShared = ds
            ' The allocation table gets its own pair of handlers. They share strPrevCelValue and
            ' bHasChanges with the main table's handlers.
            AddHandler dsRiceShared.Tables("RIPCENA").ColumnChanging, AddressOf Me.RiceBeforeColUpdate
            AddHandler dsRiceShared.Tables("RIPCENA").ColumnChanged, AddressOf Me.RiceAfterColUpdate
            ' Clears the single change flag, which also discards any pending-change state from the
            ' main table.
            bHasChanges = False

            ApriRice = True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Sub RiceAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' Same skip-marker protocol as AfterColUpdate, fed by RiceBeforeColUpdate. The markers
            ' of both tables live in the same string.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";"), e.Column.ColumnName.ToUpper().Length + 1)
                Exit Sub
            End If
            bHasChanges = True
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub RiceBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Try
            ' Same dispatch as BeforeColUpdate, but the method-name prefix is
            ' "RiceBeforeColUpdate_", so validators for the two tables never collide.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper() & ";"
                Exit Sub
            End If
            If Not CheckCellaShort(e, strErrore) Then Throw New NTSException(oApp.Tr(Me, 128794479205617685, strErrore))

            'Check if exists a function for checking the current column
            Dim strMetodo As String = "RiceBeforeColUpdate_" + e.Column.ColumnName.ToLower
            Dim mi As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMetodo)
            If Not mi Is Nothing Then mi.Invoke(Me, New Object() {sender, e})
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub RiceBeforeColUpdate_rc_codcfam(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Dim strDescri As String = ""
        Try
            ' The lookup uses the uppercased code, but the value stored in the row is not
            ' uppercased here. RiceTestPreSalva uppercases rc_codcfam before saving.
            If oCldCena.ValCodiceDb(NTSCStr(e.ProposedValue).ToUpper, strDittaCorrente, "TABCFAM", "S", strDescri, Nothing, "", "", "") Then
                e.Row("xx_descfam") = strDescri
            Else
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128685586578724970, "Linea inesistente.")))
                Exit Sub
            End If
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub RiceBeforeColUpdate_rc_codart(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Dim strDescri As String = ""
        Try
            ' As with the family code, only the lookup is uppercased here. The stored article code
            ' is uppercased later in RiceTestPreSalva.
            If oCldCena.ValCodiceDb(NTSCStr(e.ProposedValue).ToUpper, strDittaCorrente, "ARTICO", "S", strDescri, Nothing, "", "", "") Then
                e.Row("xx_desart") = strDescri
            Else
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128685586618413486, "Articolo inesistente.")))
                Exit Sub
            End If
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub RiceBeforeColUpdate_rc_codcena2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Dim strDescri As String = ""
        Try
            ' The second centre is checked against TABCENA in the database, filling xx_descena2.
            If oCldCena.ValCodiceDb(NTSCStr(e.ProposedValue).ToUpper, strDittaCorrente, "TABCENA", "N", strDescri, Nothing, "", "", "") Then
                e.Row("xx_descena2") = strDescri
            Else
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128689644973873665, "Centro inesistente.")))
                Exit Sub
            End If
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Function RiceTestPreSalva() As Boolean
        ' Like TestPreSalva, only added and modified rows are taken. They are both normalised and
        ' used as the source of duplicate keys.
        Dim rows As DataRow() = CType(dsRiceShared.Tables("RIPCENA"), DataTable).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        Dim nrow As Integer = 0
        Try
            ''-------------------------------------------------------------
            ''Analogamente a BE__TABGEN, riga modificata/aggiunta
            For nrow = 0 To rows.Length - 1
                ' These writes go through the RIPCENA handlers. A code already in capitals is
                ' skipped as unchanged, while a changed one is validated again by its
                ' RiceBeforeColUpdate_ method.
                rows(nrow)("rc_codart") = NTSCStr(rows(nrow)("rc_codart")).ToUpper
                rows(nrow)("rc_codcfam") = NTSCStr(rows(nrow)("rc_codcfam")).ToUpper
                ' Rows left without a centre are tied to nCodcena. Example: with nCodcena = 15, a
                ' new row with rc_codcena 0 becomes 15 before the duplicate check.
                If NTSCInt(rows(nrow)("rc_codcena")) = 0 Then rows(nrow)("rc_codcena") = nCodcena
            Next

            ' The duplicate key is built from each added or modified row in turn. The match
            ' count includes that row itself, so more than one match means another current row has
            ' the same company, centre, second centre, family and article.
            For nrow = 0 To rows.Length - 1
                ' Normalising first matters here. An "abc" and an "ABC" article, or a zero and a
                ' filled centre, would otherwise miss each other. Values are quoted with CStrSQL
                ' for the filter expression, and DataTable.Select with only a filter searches
                ' current rows, so deleted ones are ignored.
                Dim ChkRows As DataRow() = dsRiceShared.Tables("RIPCENA").Select("codditt = " & CStrSQL(rows(nrow)("codditt")) & " AND rc_codcena = " & CStrSQL(rows(nrow)("rc_codcena")) & " AND rc_codcena2 = " & CStrSQL(rows(nrow)("rc_codcena2")) & " AND rc_codcfam = " & CStrSQL(rows(nrow)("rc_codcfam")) & " AND rc_codart = " & CStrSQL(rows(nrow)("rc_codart")))
                If ChkRows.Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128607728992812500, "Esiste gia una riga con le stesse caratteristiche")))
                    Return False
                End If
            Next
            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try

    End Function

    Public Overridable Function RiceSalva(ByVal bDelete As Boolean) As Boolean
        Dim bOk As Boolean = False

        Try
            ' Pre-save checks run only when not deleting, so a save that removes rows is never
            ' blocked by RiceTestPreSalva.
            If Not bDelete AndAlso Not RiceTestPreSalva() Then Return False
            ' When strActLog is "-1", the logging program, object name and description are passed
            ' to the writer. Otherwise empty strings are passed.
            If strActLog <> "-1" Then
                bOk = ocldBase.ScriviTabellaSemplice(strDittaCorrente, "RIPCENA", dsRiceShared.Tables("RIPCENA"), "", "", "")
            Else
                bOk = ocldBase.ScriviTabellaSemplice(strDittaCorrente, "RIPCENA", dsRiceShared.Tables("RIPCENA"), strActLogProg, strActLogNomOggLog, strActLogDesLog)
            End If
            ' The change flag is cleared only after a successful write. If an error is reported
            ' instead of thrown, the function returns its default False.
            If bOk Then bHasChanges = False
            Return bOk
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

End Class
