' Business logic for the SCADEN grid of due items. Init binds the data layer, LeggiDatiDitta fixes
' the current company and Apri loads the rows and hooks the column-change events; they must run in
' that order because every lookup uses strDittaCorrente. Each cell edit passes through
' BeforeColUpdate and AfterColUpdate, which call per-column handlers found by name; the shared
' flags bNonvalidare and strPrevCelValue let internal writes and unchanged values skip that chain.
' TestPreSalva gates saving, while SpezzaRiga, UnisciScadenze, CompensaScadenze and GeneraEffetto
' work on rows marked in xx_selriga. The user interface is reached only through ThrowRemoteEvent,
' whose RetValue carries the user's answers back.
Imports SytaVan.CLN__STD
Imports System
Imports System.Drawing

Public Class CLECGSCAD
    Inherits CLE__BASE
    ''' <summary>
    ''' Fixed module values exposed read-only by the properties below; nothing in this class changes
    ''' them after construction.
    ''' </summary>
    Private Moduli_P As Integer = 37
    Private ModuliExt_P As Integer = 5120
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' Typed reference to ocldBase, set in Init; every lookup, load and save of this class goes
    ''' through it.
    ''' </summary>
    Public oCldScad As CLDCGSCAD
    ''' <summary>
    ''' Filter last passed to Apri; besides being used for the load, it is parsed for an SC_CODVALU
    ''' value.
    ''' </summary>
    Public strWhereOpen As String = ""
    Public bOpen As Boolean = False
    ''' <summary>
    ''' Company table filled by LeggiDatiDitta from TABANAZ.
    ''' </summary>
    Public dttAnaz As New DataTable
    ''' <summary>
    ''' Currency code that Apri parses from the filter, or 0 when the filter names none; OnAddNewRow
    ''' copies it into new rows.
    ''' </summary>
    Public nValuta As Integer = 0
    ''' <summary>
    ''' Written to sc_integr on new rows and passed as the integr argument to GetData,
    ''' CheckScadenzaEsistente and pn_integr of generated journal lines.
    ''' </summary>
    Public strPnint As String = "N"
    ''' <summary>
    ''' When True, BeforeColUpdate and AfterColUpdate return at once; it is raised around internal
    ''' writes (new-row defaults, grid colouring) so those writes do not re-enter validation.
    ''' </summary>
    Public bNonvalidare As Boolean = False
    ''' <summary>
    ''' When True, RecordTestPreCancellaRiga refuses to delete rows linked to a registration; when
    ''' False every deletion passes that check.
    ''' </summary>
    Public bModuliAcquistati As Boolean = True
    ''' <summary>
    ''' Turns on the extra mandatory-field and date checks in TestPreSalva; set through
    ''' IsNuovaTesoreria.
    ''' </summary>
    Private bNuovaTesoreria As Boolean = False
    ''' <summary>
    ''' TestPreSalva treats a date that converts to this value as not filled in.
    ''' </summary>
    Public Const DEFAULT_DATE As String = "01/01/1900"
    ''' <summary>
    ''' Caches of ABI and CAB rows built lazily by ValidaABI and ValidaCAB; they stay Nothing until
    ''' the first successful lookup and then grow by one row per new code.
    ''' </summary>
    Public dttABI As DataTable = Nothing
    Public dttCAB As DataTable = Nothing

    ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    Public Property IsNuovaTesoreria() As Boolean
        Get
            Return bNuovaTesoreria
        End Get
        Set(ByVal Value As Boolean)
            bNuovaTesoreria = Value
        End Set
    End Property

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As SytaVan.INT__SCRIPT, ByRef oCleLbmenu As Object, strTabella As String, _
                                   bRemoting As Boolean, strRemoteServer As String, strRemotePort As String) As Boolean
        ' Only the default name is replaced, so a name already set by a derived class is kept; it
        ' must be set before MyBase.Init, which works with strNomeDal.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDCGSCAD"
        End If
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' The assignment converts ocldBase to CLDCGSCAD; if the base object were of another type
        ' this conversion would raise an exception.
        oCldScad = ocldBase
        oCldScad.Init(oApp)
        Return True
    End Function

    ''' <summary>
    ''' Loads the company row into dttAnaz and records strDittaCorrente, which every later lookup,
    ''' GetData call and save uses, so it must be called before Apri.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(ByVal strDitta As String) As Boolean
        Try
            oCldScad.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", , dttAnaz)
            strDittaCorrente = strDitta
            Return True
        Catch ex As Exception
            ' Error pattern repeated throughout the class: GestErrorCallThrow decides between
            ' rethrowing as NTSException and reporting the error through a remote event.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads SCADEN for the current company, applies column defaults, publishes the dataset as
    ''' dsShared and attaches the column-change handlers. The currency code is extracted from the
    ''' filter first, so rows added later default to it.
    ''' </summary>
    Public Overrides Function Apri(strWhere As String, ByRef ds As System.Data.DataSet) As Boolean
        Dim bRet As Boolean = False
        Dim index As Integer = 0

        Try
            strWhereOpen = strWhere
            ' The search runs on an upper-cased copy so the column name matches in any case; the
            ' offset found is then applied to the original string.
            index = strWhereOpen.ToUpper().IndexOf("SC_CODVALU = ")
            If index > -1 Then
                ' Filters are §-separated. The value runs from just after the 13 characters of
                ' 'SC_CODVALU = ' up to the next § or to the end. Example: 'sc_codvalu =
                ' 3§sc_conto = 5' gives index 0, the value starts at 13, stops at the § at 14, and
                ' yields 3.
                If strWhereOpen.IndexOf("§"c, index) > -1 Then
                    nValuta = NTSCInt(strWhereOpen.Substring(index + 13, strWhereOpen.IndexOf("§"c, index + 13) - (index + 13)))
                Else
                    nValuta = NTSCInt(strWhereOpen.Substring(index + 13))
                End If
            Else
                nValuta = 0
            End If
            ' On False nothing else changes: dsShared is not replaced and the handlers stay on the
            ' previous dataset.
            bRet = oCldScad.GetData(strDittaCorrente, strPnint, strWhereOpen, ds)
            If Not bRet Then Return False

            ' valorizzo i default della tabella
            ocldBase.SetTableDefaultValueFromDB(strNomeTabella, ds)
            SetDefaultValue(ds)

            dsShared = ds

            ' Removing before adding keeps exactly one subscription of each handler when Apri runs
            ' again on the same table; without it, every reopen would add one more call per edit.
            RemoveHandler dsShared.Tables("SCADEN").ColumnChanging, AddressOf BeforeColUpdate
            RemoveHandler dsShared.Tables("SCADEN").ColumnChanged, AddressOf AfterColUpdate
            AddHandler dsShared.Tables("SCADEN").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("SCADEN").ColumnChanged, AddressOf AfterColUpdate

            ' Freshly loaded data counts as unchanged.
            bHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Fills the defaults of a row that BeforeColUpdate recognised as new: company, integr flag,
    ''' payment type 3, current year, currency from the filter, user and update date, with
    ''' registration and settlement references cleared. Each assignment fires ColumnChanging again,
    ''' so bNonvalidare is raised around the writes to keep them out of validation, and it is
    ''' lowered on both exit paths.
    ''' </summary>
    Public Overridable Sub OnAddNewRow(sender As Object, e As DataColumnChangeEventArgs)
        Try
            bNonvalidare = True

            e.Row("codditt") = strDittaCorrente
            e.Row("sc_integr") = strPnint
            e.Row("sc_tippaga") = 3
            ' A non-zero partita year also means the same row no longer matches the new-row test
            ' in BeforeColUpdate, unless sc_annpar is cleared later.
            e.Row("sc_annpar") = Date.Now.Year
            e.Row("sc_codvalu") = nValuta
            e.Row("sc_opnome") = oApp.User.Nome
            e.Row("sc_ultagg") = Date.Now.ToShortDateString
            e.Row("sc_datreg") = DBNull.Value
            e.Row("sc_numreg") = 0
            e.Row("sc_dtsaldato") = DBNull.Value
            e.Row("sc_rgsaldato") = 0

            bNonvalidare = False

        Catch ex As Exception
            bNonvalidare = False
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Central ColumnChanging handler. It skips internal writes, marks unchanged values for
    ''' AfterColUpdate, applies new-row defaults, runs the generic cell check and then the
    ''' column-specific handler. Handlers alter the edit by setting e.ProposedValue; a failed
    ''' CheckCellaShort reaches the catch and is reported like any other error.
    ''' </summary>
    Public Overrides Sub BeforeColUpdate(sender As Object, e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim strNomeMetodo As String
        Dim myMet As System.Reflection.MethodInfo

        Try
            If bNonvalidare Then Exit Sub

            ' An unchanged value is recorded as 'COLUMN;' in strPrevCelValue so that the matching
            ' ColumnChanged call removes the mark and skips its work; no specific handler runs for
            ' it here.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue += e.Column.ColumnName.ToUpper + ";"
                Exit Sub
            End If

            ' A row whose numpar, annpar, numrata and conto all convert to 0 is treated as freshly
            ' added, so the first edit on it fills the defaults before any validation.
            If NTSCInt(e.Row("sc_numpar")) = 0 And NTSCInt(e.Row("sc_annpar")) = 0 And NTSCInt(e.Row("sc_numrata")) = 0 And NTSCInt(e.Row("sc_conto")) = 0 Then
                OnAddNewRow(sender, e)
            End If

            If Not CheckCellaShort(e, strErr) Then
                Throw New NTSException(strErr)
            End If

            ' Example: an edit of SC_CONTO looks for a public method BeforeColUpdate_sc_conto on
            ' the runtime type, so a derived class can add or override handlers; columns without
            ' such a method get no specific check. The name is lower-cased because the default
            ' GetMethod lookup is case-sensitive.
            strNomeMetodo = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            myMet = Me.GetType.GetMethod(strNomeMetodo)
            If Not myMet Is Nothing Then
                myMet.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Validates the account against ANAGRA. A zero clears the description. An unknown code
    ''' restores the current value and shows a message instead of failing the edit. A valid code
    ''' fills the description, account type and bank data from the account master; each of these
    ''' assignments raises its own column events, so the handlers for those columns run within this
    ''' edit.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_conto(sender As Object, e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim strValore As String = ""
        Dim dtbTabella As New DataTable

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_conto") = ""
            Else
                If Not oCldScad.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRA", "N", strValore, dtbTabella) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128253734056740000, "Codice conto non corretto")))
                Else
                    Dim m As DataRow
                    e.Row("xx_conto") = strValore
                    ' metto il tipo conto per far vedere se devo andare sui clienti o sui fornitori
                    m = dtbTabella.Rows(0)
                    e.Row("xx_tipoconto") = m("an_tipo").ToString
                    ' sc_abi and sc_cab are written before sc_banc1 and sc_banc2, so their
                    ' handlers still see the old descriptions and may ask whether to replace them,
                    ' and the next lines then overwrite both descriptions with the account's
                    ' values.
                    e.Row("sc_abi") = m("an_abi")
                    e.Row("sc_cab") = m("an_cab")
                    e.Row("sc_banc1") = m("an_banc1")
                    e.Row("sc_banc2") = m("an_banc2")
                    e.Row("sc_numcc") = m("an_rifriba")
                    e.Row("sc_cin") = m("an_cin")
                    e.Row("sc_prefiban") = m("an_prefiban")
                    e.Row("sc_iban") = m("an_iban")
                    e.Row("sc_swift") = m("an_swift")
                    m = Nothing
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' An empty series becomes a single space before TestSerieMaxLen is applied; when that returns
    ''' a different string, the returned string replaces the proposed value.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_alfpar(sender As Object, e As DataColumnChangeEventArgs)
        Dim strErr As String = ""

        Try
            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = " "
            End If

            strErr = TestSerieMaxLen(NTSCStr(e.ProposedValue))
            If strErr <> NTSCStr(e.ProposedValue) Then
                e.ProposedValue = strErr
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Validates the payment code against TABPAGA and copies its description, payment type and
    ''' payment subtype. When the subtype value really changes, writing sc_codstpg runs
    ''' BeforeColUpdate_sc_codstpg, which for a non-zero subtype sets sc_tippaga again from TABSTPG,
    ''' so the subtype's type replaces the one copied just before.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_codpaga(sender As Object, e As DataColumnChangeEventArgs)
        Dim strValore As String = ""
        Dim dtbTabella As New DataTable

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codpaga") = ""
            Else
                If Not oCldScad.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABPAGA", "N", strValore, dtbTabella) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128010445844153536, "Codice pagamento non corretto")))
                Else
                    e.Row("xx_codpaga") = strValore
                    e.Row("sc_tippaga") = dtbTabella.Rows(0)("tb_tippaga")
                    e.Row("sc_codstpg") = dtbTabella.Rows(0)("tb_codstpg")
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Validates the bank code against TABBANC and shows its description in xx_codbanc; an unknown
    ''' code keeps the previous value.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_codbanc(sender As Object, e As DataColumnChangeEventArgs)
        Dim bResult As Boolean = False
        Dim strValore As String = ""

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codbanc") = ""
            Else
                If Not oCldScad.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABBANC", "N", strValore) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128010448666912464, "Codice banca non corretto")))
                Else
                    e.Row("xx_codbanc") = strValore
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as sc_conto against ANAGRA, but only the description is filled; no bank data
    ''' comes from the counterpart account.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_controp(sender As Object, e As DataColumnChangeEventArgs)
        Dim strValore As String = ""
        Dim strDescrizione As String = ""

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_controp") = ""
            Else
                If Not oCldScad.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRA", "N", strValore) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128015715841722235, "Codice contropartita non corretto")))
                Else
                    e.Row("xx_controp") = strValore
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Agent code checked against TABCAGE: zero clears xx_codcage, and an unknown code restores the
    ''' old one and informs the user.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_codcage(sender As Object, e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim strValore As String = ""

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codcage") = ""
            Else
                If Not oCldScad.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAGE", "N", strValore) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128015715656570725, "Codice agente non corretto")))
                Else
                    e.Row("xx_codcage") = strValore
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Currency code checked against TABVALU. Amounts are not touched here; conversion happens only
    ''' when sc_impvalda or sc_cambio change.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_codvalu(sender As Object, e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim strValore As String = ""

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codvalu") = ""
            Else
                If Not oCldScad.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABVALU", "N", strValore) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128253733948476000, "Codice valuta non corretto")))
                Else
                    e.Row("xx_codvalu") = strValore
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Job code checked against COMMESS, with the description shown in xx_commeca.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_commeca(sender As Object, e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim strValore As String = ""

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_commeca") = ""
            Else
                If Not oCldScad.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "COMMESS", "N", strValore) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128015715467825557, "Codice commessa non corretto")))
                Else
                    e.Row("xx_commeca") = strValore
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' An empty sub-job is stored as a single space rather than an empty string, as sc_alfpar is.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_subcommeca(sender As Object, e As DataColumnChangeEventArgs)
        Try
            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = " "
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Only a non-zero ABI is looked up; zero is accepted and leaves sc_banc1 as it is. A valid
    ''' code proposes the bank description from the ABI table and asks first when sc_banc1 already
    ''' holds text; answering NO keeps the typed description while the new code is still accepted.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_abi(sender As Object, e As DataColumnChangeEventArgs)
        Dim strBanc1 As String = ""

        Try
            If NTSCInt(e.ProposedValue) <> 0 Then
                If Not oCldScad.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ABI", "N", strBanc1) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128033192474713393, "Codice abi non corretto")))
                Else
                    If NTSCStr(e.Row("sc_banc1")).Trim <> "" Then
                        Dim notice As NTSEventArgs = Nothing
                        notice = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128033193531997348, "Correggere la descrizione della Banca?"))
                        ThrowRemoteEvent(notice)
                        ' The answer comes back in notice.RetValue, which the event receiver sets
                        ' before ThrowRemoteEvent returns.
                        If notice.RetValue = "NO" Then Exit Sub
                        e.Row("sc_banc1") = strBanc1
                    Else
                        e.Row("sc_banc1") = strBanc1
                    End If
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the CAB within the row's current ABI, so sc_abi has to be set first, and a code
    ''' unknown for that ABI is rejected. On acceptance the branch description and the SWIFT code of
    ''' the first result row are copied, with the same overwrite question as for the ABI.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_cab(sender As Object, e As DataColumnChangeEventArgs)
        Dim dtbSwift As New DataTable
        Dim strBanc2 As String = ""
        Dim strOldBanc2 As String = ""

        Try
            If NTSCInt(e.ProposedValue) <> 0 Then
                If Not oCldScad.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CAB", "N", strBanc2, dtbSwift, e.Row("sc_abi").ToString) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128033198691658675, "Codice cab non corretto")))
                Else
                    If NTSCStr(e.Row("sc_banc2")).Trim <> "" Then
                        Dim notice As NTSEventArgs = Nothing
                        notice = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128033198729023457, "Correggere la descrizione della Filiale?"))
                        ThrowRemoteEvent(notice)
                        ' On NO, neither the branch description nor sc_swift changes.
                        If notice.RetValue = "NO" Then Exit Sub
                        e.Row("sc_banc2") = strBanc2
                        e.Row("sc_swift") = NTSCStr(dtbSwift.Rows(0)("abcswift"))
                    Else
                        e.Row("sc_banc2") = strBanc2
                        e.Row("sc_swift") = NTSCStr(dtbSwift.Rows(0)("abcswift"))
                    End If
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            dtbSwift.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Accounting reason code checked against TABCAUC, with its description shown in xx_causale.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_causale(sender As Object, e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim strValore As String = ""

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_causale") = ""
            Else
                If Not oCldScad.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAUC", "N", strValore) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128253734267340000, "Codice causale non corretto")))
                Else
                    e.Row("xx_causale") = strValore
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Checks the alternative destination in DESTDIV filtered by the row's sc_conto; without an
    ''' account the lookup fails, which is why the message names both causes.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_coddest(sender As Object, e As DataColumnChangeEventArgs)
        Dim bResult As Boolean
        Dim strErr As String = ""
        Dim dtbTabella As New DataTable
        Dim strValore As String = ""

        Try
            bResult = False

            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_coddest") = ""
            Else
                bResult = oCldScad.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "DESTDIV", "N", strValore, dtbTabella, e.Row("sc_conto").ToString)

                If Not bResult Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222103750000, "Codice destinazione diversa inesistente (oppure codice conto non impostato)")))
                Else
                    e.Row("xx_coddest") = strValore
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' A blank operator name is replaced by the current user, so an edit never leaves the column
    ''' empty.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_opnome(sender As Object, e As DataColumnChangeEventArgs)
        Try
            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = oApp.User.Nome
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Blocking reason code, validated against the same TABCAUC table as sc_causale.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_caubloc(sender As Object, e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim strValore As String = ""
        Dim dtbTabella As New DataTable

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_caubloc") = ""
            Else
                If Not oCldScad.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAUC", "N", strValore, dtbTabella) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129279901860925103, "Codice causale blocco non corretto")))
                Else
                    e.Row("xx_caubloc") = strValore
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Validates the payment subtype in TABSTPG through ocldBase with an empty company argument,
    ''' and sets both its description and sc_tippaga. A zero subtype clears only the description and
    ''' leaves sc_tippaga as it was.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_codstpg(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dtbTabella As New DataTable
        Dim nCodStPg As Integer = 0
        Try
            nCodStPg = NTSCInt(e.ProposedValue)
            If nCodStPg <> 0 Then
                ' Unlike the other handlers, the value is trimmed before the lookup.
                If Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString.Trim, "", "TABSTPG", "N", "", dtbTabella) Then
                    e.Row("xx_codstpg") = dtbTabella.Rows(0)("tb_desstpg")
                    e.Row("sc_tippaga") = dtbTabella.Rows(0)("tb_tippaga")
                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788508238913, "Codice sottotipo pagamento non è corretto.")))
                End If
            Else
                e.Row("xx_codstpg") = ""
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Authorisation note code looked up in TABNAUT; the description comes straight from tb_desnaut
    ''' of the first result row.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_codnaut(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dtbTabella As New DataTable
        Dim nCodNAuto As Integer = 0
        Try
            nCodNAuto = NTSCInt(e.ProposedValue)
            If nCodNAuto <> 0 Then
                If Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString.Trim, "", "TABNAUT", "N", "", dtbTabella) Then
                    e.Row("xx_codnaut") = dtbTabella.Rows(0)("tb_desnaut")
                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129490830048864438, "Codice nota autorizzativa non è corretto.")))
                End If
            Else
                e.Row("xx_codnaut") = ""
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' The document series passes through TestSerieMaxLen; unlike sc_alfpar, an empty value stays
    ''' empty.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_alfdoc(sender As Object, e As DataColumnChangeEventArgs)
        Dim strErr As String = ""

        Try
            strErr = TestSerieMaxLen(NTSCStr(e.ProposedValue))
            If strErr <> NTSCStr(e.ProposedValue) Then e.ProposedValue = strErr

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as sc_alfdoc, applied to this series column.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_alfpro(sender As Object, e As DataColumnChangeEventArgs)
        Dim strErr As String = ""

        Try
            strErr = TestSerieMaxLen(NTSCStr(e.ProposedValue))
            If strErr <> NTSCStr(e.ProposedValue) Then e.ProposedValue = strErr

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Central ColumnChanged handler. It consumes the unchanged-value mark left by BeforeColUpdate;
    ''' otherwise it flags the data as changed, tells the UI which cell changed, recolours the row
    ''' and calls AfterColUpdate_&lt;column&gt;. Derived values such as the signed amounts are
    ''' computed here because the new value is already stored in the row.
    ''' </summary>
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strNomeMetodo As String
        Dim myMet As System.Reflection.MethodInfo

        Try
            If bNonvalidare Then Exit Sub

            ' Example: with strPrevCelValue 'SC_CONTO;SC_ABI;' and column sc_abi, 'SC_ABI;' is
            ' removed (the name length plus one for the semicolon), leaving 'SC_CONTO;', and
            ' nothing else runs.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bHasChanges = True
            ' The GRIAGG event carries the table name and the column name joined by §.
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName + "§" + e.Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()
            ' Colours are recomputed after every real change; ColoraGriglia_Riga raises
            ' bNonvalidare so its own writes do not come back here.
            ColoraGriglia_Riga(e.Row)

            strNomeMetodo = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            myMet = Me.GetType.GetMethod(strNomeMetodo)
            If Not myMet Is Nothing Then
                myMet.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes both signed amounts when the sign changes: 'A' makes them negative and any other
    ''' value positive. Example: sc_importoda 150 with sc_darave 'A' gives sc_importo -150;
    ''' switching to 'D' gives 150.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_darave(sender As Object, e As DataColumnChangeEventArgs)
        Try
            If e.Row("sc_darave").ToString = "A" Then
                e.Row("sc_importo") = -(NTSCDec(e.Row("sc_importoda")))
            Else
                e.Row("sc_importo") = NTSCDec(e.Row("sc_importoda"))
            End If

            If e.Row("sc_darave").ToString = "A" Then
                e.Row("sc_impval") = -(NTSCDec(e.Row("sc_impvalda")))
            Else
                e.Row("sc_impval") = NTSCDec(e.Row("sc_impvalda"))
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Keeps sc_importo as the signed copy of sc_importoda; the currency amount is not touched.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_importoda(sender As Object, e As DataColumnChangeEventArgs)
        Try
            If e.Row("sc_darave").ToString = "A" Then
                e.Row("sc_importo") = -(NTSCDec(e.Row("sc_importoda")))
            Else
                e.Row("sc_importo") = NTSCDec(e.Row("sc_importoda"))
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Signs the currency amount the same way as sc_importo. When both the currency amount and the
    ''' exchange rate are non-zero, it converts the amount with ConvImpValuta using the row's
    ''' currency and due date. Writing sc_importoda then runs AfterColUpdate_sc_importoda, which
    ''' refreshes the signed sc_importo, so one edit updates all four amounts.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_impvalda(sender As Object, e As DataColumnChangeEventArgs)
        Dim decImpres As Decimal = 0

        Try
            If e.Row("sc_darave").ToString = "A" Then
                e.Row("sc_impval") = -(NTSCDec(e.Row("sc_impvalda")))
            Else
                e.Row("sc_impval") = NTSCDec(e.Row("sc_impvalda"))
            End If


            ' With a zero amount or a zero rate the local amount keeps its previous value.
            If NTSCDec(e.Row("sc_impvalda")) <> 0 And NTSCDec(e.Row("sc_cambio")) <> 0 Then
                Dim ImpInValuta As Decimal
                ' faccio un giro funzione per vedere se mi passa l'importo in valuta
                ImpInValuta = oCldScad.ConvImpValuta(strDittaCorrente, False, NTSCDec(e.Row("sc_impvalda")), _
                                                     NTSCInt(e.Row("sc_codvalu")), NTSCDate(e.Row("sc_datsca")), _
                                                     NTSCDec(e.Row("sc_cambio")))
                e.Row("sc_importoda") = ImpInValuta
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' A new exchange rate repeats the steps for a new currency amount, converting sc_importoda
    ''' again from sc_impvalda.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_cambio(sender As Object, e As DataColumnChangeEventArgs)
        Dim decImpres As Decimal = 0

        Try
            If e.Row("sc_darave").ToString = "A" Then
                e.Row("sc_impval") = -(NTSCDec(e.Row("sc_impvalda")))
            Else
                e.Row("sc_impval") = NTSCDec(e.Row("sc_impvalda"))
            End If

            If NTSCDec(e.Row("sc_impvalda")) <> 0 And NTSCDec(e.Row("sc_cambio")) <> 0 Then
                Dim ImpInValuta As Decimal
                ' faccio un giro funzione per vedere se mi passa l'importo in valuta
                ImpInValuta = oCldScad.ConvImpValuta(strDittaCorrente, False, NTSCDec(e.Row("sc_impvalda")), _
                                                     NTSCInt(e.Row("sc_codvalu")), NTSCDate(e.Row("sc_datsca")), _
                                                     NTSCDec(e.Row("sc_cambio")))
                e.Row("sc_importoda") = ImpInValuta
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Every new non-blank due date also becomes the expected payment date and overwrites any value
    ''' typed there; with the treasury checks on, TestPreSalva requires sc_dtprevip not to be
    ''' earlier than sc_datsca.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_datsca(sender As Object, e As DataColumnChangeEventArgs)
        Try
            If e.ProposedValue.ToString.Trim <> "" Then
                e.Row("sc_dtprevip") = e.ProposedValue
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Resets the ABI and bank colours, then marks both salmon when a non-zero code is missing from
    ''' the ABI table or has abiabichk 1. It queries the database directly instead of going through
    ''' the ValidaABI cache.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_abi(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            e.Row("backcolor_sc_abi") = -1
            e.Row("backcolor_sc_banc1") = -1
            If NTSCInt(e.Row("sc_abi")) <> 0 Then
                Dim dtbAbi As New DataTable
                oCldScad.ValCodiceDb(NTSCStr(e.Row("sc_abi")), strDittaCorrente, "ABI", "N", "", dtbAbi)
                ' The condition reads not (found and abiabichk <> 1): the code is either missing
                ' or has abiabichk equal to 1.
                If Not (dtbAbi.Rows.Count <> 0 AndAlso NTSCInt(dtbAbi.Rows(0)("abiabichk")) <> 1) Then
                    e.Row("backcolor_sc_abi") = Color.Salmon.ToArgb
                    e.Row("backcolor_sc_banc1") = e.Row("backcolor_sc_abi")
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Same colouring rule for the CAB and branch description, looked up within the row's ABI and
    ''' tested on abcabichk.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_cab(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            e.Row("backcolor_sc_cab") = -1
            e.Row("backcolor_sc_banc2") = -1
            If NTSCInt(e.Row("sc_cab")) <> 0 Then
                Dim dtbCab As New DataTable
                oCldScad.ValCodiceDb(NTSCStr(e.Row("sc_cab")), strDittaCorrente, "CAB", "N", "", dtbCab, NTSCStr(e.Row("sc_abi")))
                If Not (dtbCab.Rows.Count <> 0 AndAlso NTSCInt(dtbCab.Rows(0)("abcabichk")) <> 1) Then
                    e.Row("backcolor_sc_cab") = Color.Salmon.ToArgb
                    e.Row("backcolor_sc_banc2") = Color.Salmon.ToArgb
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Runs before saving on each added or modified SCADEN row and stops at the first failing rule
    ''' with a message. The rules cover mandatory fields, the insoluto pair, a database duplicate
    ''' check for new rows and, with the treasury flag on, further dates and the subtype; rows that
    ''' pass are stamped with today and the user. It then forbids changing the payment type of rows
    ''' already in a distinta, and sets the activity-log parameters for the save.
    ''' </summary>
    Public Overrides Function TestPreSalva() As Boolean
        Dim dtrScadenze() As DataRow
        Dim i As Integer = 0
        Dim info As NTSEventArgs = Nothing

        Try
            dtrScadenze = dsShared.Tables("SCADEN").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            '1)	Controllare che non manchi nessun dato obbligatorio: DATA SCADENZA - CONTO - NR.RATA - NUMERO-ANNO PARTITA. 
            For i = 0 To dtrScadenze.Length - 1
                ' A missing due date converts to DEFAULT_DATE and is rejected.
                If NTSCDate(dtrScadenze(i)("sc_datsca")).Equals(NTSCDate(DEFAULT_DATE)) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129554591500363784, "La data di scadenza è obbligatoria.")))
                    Return False
                End If

                If NTSCInt(dtrScadenze(i)("sc_conto")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128242328610332294, "Il codice conto è obbligatorio. Inserirlo prima di salvare")))
                    Return False
                End If

                If NTSCInt(dtrScadenze(i)("sc_annpar")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128252813331267453, "L'anno partita è obbligatorio. Inserirlo prima di salvare")))
                    Return False
                End If

                ' A zero partita number is only a warning: any answer other than NO lets the
                ' checks continue.
                If NTSCInt(dtrScadenze(i)("sc_numpar")) = 0 Then
                    info = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128620499323593750, "Confermi scadenza con numero partita uguale a 0?"))
                    ThrowRemoteEvent(info)
                    If info.RetValue = "NO" Then
                        Return False
                    End If
                End If

                If NTSCInt(dtrScadenze(i)("sc_numrata")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128252813677899453, "Il numero di rata è obbligatorio. Inserirlo prima di salvare")))
                    Return False
                End If

                ' Together these two rules make sc_numratarif non-zero exactly when sc_insolu is
                ' 'S'. Example: insolu 'S' with numratarif 0 fails, and insolu 'N' with numratarif
                ' 2 fails.
                If NTSCStr(dtrScadenze(i)("sc_insolu")) = "S" And NTSCInt(dtrScadenze(i)("sc_numratarif")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129475952848298907, "Sulle scadenze 'insolute' è obbligatorio indicare il numero della rata originaria alla quale l'insoluto si riferisce")))
                    Return False
                End If
                If NTSCStr(dtrScadenze(i)("sc_insolu")) <> "S" And NTSCInt(dtrScadenze(i)("sc_numratarif")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129475953515007891, "Sulle scadenze 'non insolute' il campo 'Insoluto rata originaria' deve essere impostato a zero")))
                    Return False
                End If

                ' Only new rows are checked against the database for the same account, year,
                ' series, number, instalment and integr flag; edits of existing rows are not.
                If dtrScadenze(i).RowState = DataRowState.Added Then
                    If oCldScad.CheckScadenzaEsistente(strDittaCorrente, NTSCInt(dtrScadenze(i)("sc_conto")), NTSCInt(dtrScadenze(i)("sc_annpar")), dtrScadenze(i)("sc_alfpar").ToString, NTSCInt(dtrScadenze(i)("sc_numpar")), NTSCInt(dtrScadenze(i)("sc_numrata")), strPnint) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128252818585971453, "Esiste già una scadenza con stesso conto, anno/serie/numero partita e numero di rata. Cambiare uno dei campi prima di salvare")))
                        Return False
                    End If
                End If

                If bNuovaTesoreria Then
                    'Se modulo di nuova tesoreria è attivo allora:
                    '1)	Controllare che non manchi nessun dato obbligatorio: 
                    'data documento - codice sottotipo pagamento - data prevista incasso/pagamento
                    If NTSCDate(dtrScadenze(i)("sc_datdoc")).Equals(NTSCDate(DEFAULT_DATE)) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129497764738970353, "Il modulo di nuova tesoreria e attivato. " & vbCrLf & "La data di documento è obbligatoria. Inserirla prima di salvare")))
                        Return False
                    End If
                    If NTSCInt(dtrScadenze(i)("sc_codstpg")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129497767486036765, "Il modulo di nuova tesoreria e attivato. " & vbCrLf & "Il codice sottotipo pagamento è obbligatorio. Inserirlo prima di salvare")))
                        Return False
                    End If
                    If NTSCDate(dtrScadenze(i)("sc_dtprevip")).Equals(NTSCDate(DEFAULT_DATE)) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129497767441192441, "Il modulo di nuova tesoreria e attivato. " & vbCrLf & "La data prevista incasso/pagamento è obbligatoria. Inserirla prima di salvare")))
                        Return False
                    End If

                    ' The original due date is fixed once, when a new row is saved, so later
                    ' changes to sc_datsca do not move it through this path.
                    If dtrScadenze(i).RowState = DataRowState.Added Then
                        dtrScadenze(i)("sc_datscadorig") = NTSCDate(dtrScadenze(i)("sc_datsca"))
                    End If

                    'Controllare che: 
                    ' data prevista incasso/pagamento > o = data scadenza
                    If NTSCDate(dtrScadenze(i)("sc_dtprevip")).Date < NTSCDate(dtrScadenze(i)("sc_datsca")).Date Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129497767441192666, "La data prevista incasso/pagamento non può essere inferiore alla data scadenza.")))
                        Return False
                    End If
                End If

                ' Stamping happens inside the loop, so rows before a failing one may already carry
                ' the new user and date when False is returned.
                dtrScadenze(i)("sc_ultagg") = Date.Now.ToShortDateString
                dtrScadenze(i)("sc_opnome") = oApp.User.Nome
            Next

            ' Second pass over modified rows in a distinta (sc_fldis 'S'): the current sc_tippaga
            ' is compared with the version loaded from the database.
            dtrScadenze = dsShared.Tables("SCADEN").Select("sc_fldis = 'S'", Nothing, DataViewRowState.ModifiedCurrent)
            For i = 0 To dtrScadenze.Length - 1
                With dtrScadenze(i)
                    If NTSCStr(dtrScadenze(i)("sc_tippaga")) <> NTSCStr(dtrScadenze(i)("sc_tippaga", DataRowVersion.Original)) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130486070608406171, "Non è possibile cambiare il 'tipo pagamento' su una scadenza contenuta in una distinta di presentazione per incasso/pagamento")))
                        Return False
                    End If
                End With
            Next

            ' When the setting lookup yields a single space, the application flag ScriviActlogD
            ' decides and sets '-1' when it is on.
            strActLog = oCldScad.GetSettingBus("BSCGSCAD", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
            If strActLog = " " Then
                If oApp.ScriviActlogD Then strActLog = "-1"
            End If

            ' Program, object and description recorded in the activity log for this save.
            strActLogProg = "BSCGSCAD"
            strActLogNomOggLog = "SCADEN"
            strActLogDesLog = oApp.Tr(Me, 128252074904300000, "Gestione scadenziario")

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Blocks deletion of the row at position nRow of the SCADEN table (an index into Rows, not
    ''' into a sorted view) when it points to an originating or settling registration; with
    ''' bModuliAcquistati False the check always passes.
    ''' </summary>
    Public Overridable Function RecordTestPreCancellaRiga(ByVal nRow As Integer) As Boolean
        Try

            If bModuliAcquistati Then
                'se è collegata ad una registrazione
                If NTSCInt(dsShared.Tables("SCADEN").Rows(nRow)("sc_numreg")) <> 0 Or NTSCInt(dsShared.Tables("SCADEN").Rows(nRow)("sc_rgsaldato")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222089531250, "Impossibile eliminare la riga: è collegata ad una registrazione contabile")))
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Converts an amount with the currency, due date and exchange rate of the given row, as
    ''' AfterColUpdate_sc_impvalda does for the row being edited.
    ''' </summary>
    Public Overridable Function ConvImpValuta(ByVal dImporto As Decimal, ByVal dtrT As DataRow) As Decimal

        Try
            Return oCldScad.ConvImpValuta(strDittaCorrente, False, dImporto, NTSCInt(dtrT("sc_codvalu")), _
                                          NTSCDate(dtrT("sc_datsca")), NTSCDec(dtrT("sc_cambio")))

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Number of decimals of a currency, delegated to the data layer.
    ''' </summary>
    Public Overridable Function TrovaNdec(ByVal nCodValuta As Integer) As Integer
        Try
            Return oCldScad.TrovaNdec(nCodValuta)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Splits a scadenza in two: a new instalment receives dImportoda/dImpvalda and the source row
    ''' keeps dDiffDa/dDiffvalDa. Amounts arrive unsigned and are signed here with strDarave. The
    ''' new row and the reduced original are saved separately, each failure rejecting unsaved
    ''' changes. Example: a 'D' row of 1000 with dDiffDa 400 and dImportoda 600 gives a new 600 row
    ''' and leaves 400 on the original.
    ''' </summary>
    Public Overridable Function SpezzaRiga(ByVal dDiffDa As Decimal, ByVal dDiffvalDa As Decimal, ByVal dImportoda As Decimal, ByVal dImpvalda As Decimal, _
                                           ByVal strDarave As String, ByVal dtrT As DataRow) As Boolean

        Dim bRet As Boolean


        Dim dDiff As Decimal = 0
        Dim dDiffval As Decimal = 0
        Dim dImporto As Decimal = 0
        Dim dImpval As Decimal = 0
        Dim dtbAnadic As New DataTable
        Dim lResult As String = ""
        Dim dtrScadenze() As DataRow = Nothing
        Dim nUltimaRata As Integer = 0
        Dim nNumRata As Integer = 0
        Dim bGestoreFatturazione As Boolean = False

        Try
            ' Saving pending edits first means the RejectChanges calls below can only discard
            ' changes made by this split.
            If Not Salva(False) Then Return False

            ' Signing follows the same rule as AfterColUpdate_sc_darave.
            If strDarave = "A" Then
                dDiff = -dDiffDa
                dDiffval = -dDiffvalDa
                dImporto = -dImportoda
                dImpval = -dImpvalda
            Else
                dDiff = dDiffDa
                dDiffval = dDiffvalDa
                dImporto = dImportoda
                dImpval = dImpvalda
            End If

            'controllo se è attivo il modulo di Fatturazione e se Autorizzato fattura = S, allora Gestore Fatturazione = N
            If (Me.ModuliSupDittaDitt(strDittaCorrente) And 2048) <> 0 Then
                ' The split is refused only for an authorised, unsettled 'D' row of payment type 1
                ' or 2 with no distinta number, and only when the company's ac_gestefcc is not
                ' 'S'.
                If NTSCStr(dtrT("sc_fldis")) = "S" And NTSCInt(dtrT("sc_numdist")) = 0 And NTSCStr(dtrT("sc_flsaldato")) = "N" And _
                   strDarave = "D" And (NTSCInt(dtrT("sc_tippaga")) = 1 Or NTSCInt(dtrT("sc_tippaga")) = 2) Then

                    oCldScad.ValCodiceDb(strDittaCorrente, strDittaCorrente, "ANADITAC", "S", , dtbAnadic)
                    ' ac_gestefcc 'S' gives False; any other value, blank included, blocks the
                    ' split.
                    bGestoreFatturazione = IIf(dtbAnadic.Rows(0)("ac_gestefcc").ToString = "S", False, True)
                    dtbAnadic.Clear()

                    If bGestoreFatturazione Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129434738957724609, "ATTENZIONE: la scadenza che si vuole spezzare è di tipo ATTIVO," & vbCrLf & _
                                                "è una RB o TRATTA, non è saldata ed ha il flag 'Autorizzato' selezionato." & vbCrLf & _
                                                "In anagrafica ditta è impostato di voler gestire l'emissione degli effetti attivi senza chiudere il cliente" & vbCrLf & _
                                                "Probabilmente sulla scadenza in analisi sono stati emessi degli effetti. Operazione annullata.")))
                        Return False
                    End If
                End If
            End If

            ' The new instalment number is one above the larger of the highest number in the
            ' database and the highest in memory for the same partita. Example: database 3 and
            ' grid 4 give 5.
            nUltimaRata = oCldScad.GetScadenNumMaxRata(strDittaCorrente, NTSCInt(dtrT("sc_conto")), NTSCInt(dtrT("sc_annpar")), dtrT("sc_alfpar").ToString, NTSCInt(dtrT("sc_numpar")), dtrT("sc_integr").ToString)
            If nUltimaRata <> 0 Then nNumRata = nUltimaRata

            ' The source row matches this filter, so the result holds at least that row and
            ' element 0 exists.
            dtrScadenze = dsShared.Tables("SCADEN").Select("sc_conto = " & dtrT("sc_conto").ToString & " AND sc_annpar = " & dtrT("sc_annpar").ToString & " AND sc_alfpar = " & CStrSQL(dtrT("sc_alfpar").ToString) & " AND sc_numpar = " & dtrT("sc_numpar").ToString & " AND sc_integr = " & CStrSQL(dtrT("sc_integr").ToString), "sc_numrata DESC")
            If nNumRata < NTSCInt(dtrScadenze(0)("sc_numrata")) Then nNumRata = NTSCInt(dtrScadenze(0)("sc_numrata"))
            nNumRata += 1

            dtbAnadic.Clear()
            ' A one-row clone serves as scratch space. After the amounts and numbers are set,
            ' AcceptChanges then SetAdded make the row Added, so ImportRow copies it into SCADEN
            ' as a row to insert; the other columns, xx_selriga included, are copied from the
            ' source.
            dtbAnadic = dsShared.Tables("SCADEN").Clone
            dtbAnadic.ImportRow(dtrT)
            dtbAnadic.Rows(0)("sc_importo") = dImporto
            dtbAnadic.Rows(0)("sc_importoda") = dImportoda
            dtbAnadic.Rows(0)("sc_impval") = dImpval
            dtbAnadic.Rows(0)("sc_impvalda") = dImpvalda
            dtbAnadic.Rows(0)("sc_numrata") = nNumRata
            dtbAnadic.Rows(0)("sc_ultagg") = Date.Now.ToShortDateString
            dtbAnadic.Rows(0)("sc_opnome") = oApp.User.Nome
            dtbAnadic.Rows(0).AcceptChanges()
            dtbAnadic.Rows(0).SetAdded()
            dsShared.Tables("SCADEN").ImportRow(dtbAnadic.Rows(0))
            dtbAnadic.Clear()

            ' This save stores the new instalment before the original is reduced.
            If Not Salva(False) Then
                dsShared.Tables("SCADEN").RejectChanges()
                Return False
            End If

            ' The source row is reduced to the remainder and saved by the next Salva.
            dtrT("sc_importo") = dDiff
            dtrT("sc_importoda") = dDiffDa
            dtrT("sc_impval") = dDiffval
            dtrT("sc_impvalda") = dDiffvalDa
            dtrT("sc_ultagg") = Date.Now.ToShortDateString
            dtrT("sc_opnome") = oApp.User.Nome

            If Not Salva(False) Then
                dsShared.Tables("SCADEN").RejectChanges()
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Validates an ABI typed outside the grid and returns the bank description through strBanc1;
    ''' zero is valid with an empty description.
    ''' </summary>
    Public Overridable Function edAbi_Validated(ByVal nAbi As Integer, ByRef strBanc1 As String) As Boolean
        Dim bRes As Boolean = False

        Try
            If nAbi = 0 Then
                strBanc1 = ""
                Return True
            End If

            bRes = oCldScad.ValCodiceDb(nAbi.ToString, strDittaCorrente, "ABI", "N", strBanc1)
            If Not bRes Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128254317974030697, "Codice ABI |'" + nAbi.ToString + "'| inesistente")))
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' CAB check within an ABI: if either code is zero it succeeds with an empty description;
    ''' otherwise the CAB must exist for that ABI.
    ''' </summary>
    Public Overridable Function edCab_Validated(ByVal nAbi As Integer, ByVal nCab As Integer, ByRef strBanc2 As String) As Boolean
        Dim bRes As Boolean = False

        Try
            If nAbi = 0 Then
                strBanc2 = ""
                Return True
            End If

            If nCab = 0 Then
                strBanc2 = ""
                Return True
            End If

            bRes = oCldScad.ValCodiceDb(nCab.ToString, strDittaCorrente, "CAB", "N", strBanc2, , nAbi.ToString)
            If Not bRes Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128254318943258697, "Codice CAB |'" + nCab.ToString + "'| inesistente")))
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Offsets the selected scadenze of one customer or supplier against each other. Each pass
    ''' validates the selection, totals Dare and Avere, and works out whether the offsetting side is
    ''' one acconto or credit notes. It then either records the offset or, when a single split can
    ''' resolve the difference, splits a row with SpezzaRiga, deselects the remainder and starts a
    ''' new pass; any other difference aborts with a message.
    ''' </summary>
    Public Overridable Function CompensaScadenze() As Boolean
        Dim i, nCodCau As Integer
        Dim dImportoDare, dImportoAvere As Decimal
        Dim dtrScadenze(), dtrScadenze2() As DataRow
        Dim sMsg As String = ""
        Dim dtbCaucg As New DataTable
        Dim strTipoReg As String = ""
        Dim strDatregAcc As String = ""
        Dim lNumregAcc As Integer = 0
        Dim nUltimaRata As Integer = -1
        Dim nRecAcc As Integer = -2
        Dim notice As NTSEventArgs = Nothing

        Try
            ' Every variable is reset at the start of each pass because Continue Do reads the
            ' selection again after a split.
            Do
                dImportoDare = 0
                dImportoAvere = 0
                sMsg = ""
                strTipoReg = ""
                nUltimaRata = -1
                strDatregAcc = ""
                lNumregAcc = 0
                nRecAcc = -2

                'seleziono solo le scadenze con xx_selriga = 'S'
                dtrScadenze = dsShared.Tables("SCADEN").Select("xx_selriga = 'S'", "sc_numrata ASC")
                ' Rows are ordered by instalment, so index 0 is the reference for the same-account
                ' and same-integr checks below.
                If dtrScadenze.Length = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046337863930229, "Selezionare le scadenze da Collegare/compensare")))
                    Return False
                End If
                'controlli
                For i = 0 To dtrScadenze.Length - 1
                    'controllo se sono tutte non saldate
                    If NTSCStr(dtrScadenze(i)("sc_flsaldato")) = "S" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046378771961642, "Per utilizzare questa funzione non devono essere selezionate scadenze già saldate. Operazione annullata.")))
                        Return False
                    End If

                    'differiti
                    If NTSCInt(dtrScadenze(i)("sc_codincdiff")) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046378742989407, "Per utilizzare questa funzione non devono essere selezionate scadenze collegate ad incassi differiti. Operazione annullata.")))
                        Return False
                    End If

                    If NTSCInt(dtrScadenze(i)("sc_numreg")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046378714034696, "Per utilizzare questa funzione devono essere selezionate solo scadenze collegate a registrazioni di Prima nota. Operazione annullata.")))
                        Return False
                    End If

                    If NTSCStr(dtrScadenze(i)("sc_fldis")) = "S" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046386548963233, "Per utilizzare questa funzione devono essere selezionate solo scadenze NON autorizzate. Operazione annullata.")))
                        Return False
                    End If

                    If NTSCStr(dtrScadenze(i)("xx_tipoconto")) = "S" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046386520501201, "Per utilizzare questa funzione devono essere selezionate solo scadenze intestate a clienti o fornitori. Operazione annullata.")))
                        Return False
                    End If

                    If NTSCInt(dtrScadenze(i)("sc_conto")) <> NTSCInt(dtrScadenze(0)("sc_conto")) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046386507860879, "Per utilizzare questa funzione le scadenze selezionate devono avere tutte lo stesso conto cliente/fornitore. Operazione annullata.")))
                        Return False
                    End If

                    If NTSCStr(dtrScadenze(i)("sc_integr")) <> NTSCStr(dtrScadenze(0)("sc_integr")) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046423500054233, "Per utilizzare questa funzione le scadenze selezionate devono essere o tutte normali o tutte integrative. Operazione annullata.")))
                        Return False
                    End If

                    If NTSCInt(dtrScadenze(i)("sc_codvalu")) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046386493757900, "Per utilizzare questa funzione le scadenze selezionate devono avere tutte valuta uguale a 0. Operazione annullata.")))
                        Return False
                    End If

                    If NTSCStr(dtrScadenze(i)("xx_tipmov")) = "O" Or NTSCStr(dtrScadenze(i)("xx_tipmov")) = "C" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046386474884801, "Per utilizzare questa funzione devono essere selezionate solo scadenze con causale di CG che non attiva l'IVA ad esegibilità differita /IVA per cassa. Operazione annullata.")))
                        Return False
                    End If

                    If NTSCInt(dtrScadenze(i)("sc_causale")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046394708673023, "Per utilizzare questa funzione devono essere selezionate solo scadenze con causale di CG diversa da 0. Operazione annullata.")))
                        Return False
                    End If
                    'totale DARE e totale AVERE: le scadenze sono tutte in valuta 0, 
                    'quindi l'importo in valuta di conto coincide con quello della scadenza
                    If NTSCDec(dtrScadenze(i)("sc_importo")) > 0 Then
                        ' Positive amounts add to Dare; negative ones add their absolute value to
                        ' Avere; zero counts on neither side. Example: 500, 300 and -800 give Dare
                        ' 800 and Avere 800.
                        dImportoDare = dImportoDare + NTSCDec(dtrScadenze(i)("sc_importo"))
                    End If
                    If NTSCDec(dtrScadenze(i)("sc_importo")) < 0 Then
                        dImportoAvere = dImportoAvere + NTSCDec(dtrScadenze(i)("sc_importo")) * -1
                    End If
                Next

                'controllo se sono collegate ad una reg di ACCONTO e che sia presente un solo acconto
                For i = 0 To dtrScadenze.Length - 1
                    ' An offsetting row is a customer row in Avere with a negative amount, or a
                    ' supplier row in Dare with a positive one; tb_tipreg of its reason code, a
                    ' single space for an acconto, decides the kind.
                    If ((NTSCStr(dtrScadenze(i)("xx_tipoconto")) = "C" And NTSCDec(dtrScadenze(i)("sc_importo")) < 0 And NTSCStr(dtrScadenze(i)("sc_darave")) = "A")) _
                    Or ((NTSCDec(dtrScadenze(i)("sc_importo")) > 0 And NTSCStr(dtrScadenze(i)("xx_tipoconto")) = "F" And NTSCStr(dtrScadenze(i)("sc_darave")) = "D")) Then
                        nCodCau = NTSCInt(dtrScadenze(i)("sc_causale"))
                        oCldScad.ValCodiceDb(nCodCau.ToString, strDittaCorrente, "TABCAUC", "N", "", dtbCaucg)
                        If dtbCaucg.Rows.Count > 0 Then
                            'strTipoReg: acconto o nota di credito
                            strTipoReg = NTSCStr(dtbCaucg.Rows(0)("tb_tipreg"))
                        Else
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046399381629749, "Causale di contabilità presente su una delle righe selezionate inesistente nella tabella delle causali. Operazione annullata.")))
                            Return False
                        End If

                        dtbCaucg.Clear()
                        ' nRecAcc tracks offsetting rows: -2 means none seen, a row index means
                        ' exactly one, and -1 means a second one or an acconto (whose index is
                        ' kept in nUltimaRata instead). A non-negative value after the loop
                        ' therefore means a single credit-note row.
                        If nRecAcc > -1 Then nRecAcc = -1 Else If nRecAcc = -2 Then nRecAcc = i
                        ' The first offsetting row fixes the kind, 'A' for acconto or 'N' for
                        ' credit note; later rows must be credit notes when the kind is 'N', so a
                        ' second acconto or a mix of kinds is rejected.
                        If sMsg = "" Then
                            If strTipoReg = " " Then
                                'acconto
                                sMsg = "A"
                                ' For an acconto, its registration date and number are kept to
                                ' look up and later update that registration.
                                strDatregAcc = NTSCDate(dtrScadenze(i)("sc_datreg")).ToShortDateString
                                lNumregAcc = NTSCInt(dtrScadenze(i)("sc_numreg"))
                                nUltimaRata = i
                                nRecAcc = -1
                            Else
                                sMsg = "N"
                            End If
                            sMsg = IIf(strTipoReg = " ", "A", "N").ToString
                        Else
                            If strTipoReg = " " And sMsg = "A" Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046420094896323, "Attenzione: non è possibile compensare in una unica elaborazione più righe di acconto. Operazione annullata.")))
                                Return False
                            End If
                            If (strTipoReg = " " And sMsg = "N") Or (strTipoReg <> " " And sMsg = "A") Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046403463298720, "Attenzione: tra le righe selezionate sono presenti sia ACCONTI che NOTE DI ACCREDITO." & vbCrLf & _
                                                                                    "E' possibile eseguire la compensazione sono tra fatture e acconti oppure tra fatture e note di accredito." & vbCrLf & _
                                                                                    "Operazione annullata.")))
                                Return False
                            End If
                        End If
                    End If
                Next


                ' An acconto registration already printed in the journal (pn_fllg 'S') cannot be
                ' changed; with the user's consent the offset falls back to a new registration by
                ' switching sMsg to 'N'.
                If sMsg = "A" Then
                    If Not oCldScad.GetRegPrinot(strDittaCorrente, strDatregAcc, lNumregAcc, NTSCStr(dtrScadenze(0)("sc_integr")), True, dtbCaucg) Then Return False
                    If dtbCaucg.Rows.Count = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046426411265331, "Attenzione: registrazione di acconto non trovata in prima nota. Operazione annullata.")))
                        Return False
                    End If
                    If NTSCStr(dtbCaucg.Rows(0)("pn_fllg")) = "S" Then
                        notice = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130046427860061006, "Attenzione: la registrazione di acconto risulta essere già stampata sul Libro giornale, per cui non può essere modificata." & vbCrLf & "Compensare l'acconto con le fatture creando una nuova registrazione contabile (SI) oppure annullare l'elaborazione (NO)?"))
                        ThrowRemoteEvent(notice)
                        If notice.RetValue = "NO" Then Return False
                        sMsg = "N"
                    End If
                    dtbCaucg.Clear()
                End If

                'controllo che l'importo delle fatture sia uguale all'importo della nota di accredito o degli acconti
                If dImportoDare - dImportoAvere <> 0 Then
                    ' First strategy: a single offsetting row that makes up its whole side and
                    ' exceeds the other side is split so one part matches the other total.
                    ' Example, supplier: acconto Dare 1000 against invoices Avere 600;
                    ' SpezzaRiga(400, 0, 600, 0, 'D') adds a 600 instalment that stays selected
                    ' and leaves 400 on the acconto, which is deselected; the next pass balances
                    ' 600 against 600.
                    If nUltimaRata > -1 Or nRecAcc > -1 Then
                        i = NTSCInt(IIf(nUltimaRata > -1, nUltimaRata, nRecAcc))
                        If (dImportoDare > dImportoAvere And NTSCDec(dtrScadenze(i)("sc_importo")) = dImportoDare) Or (dImportoAvere > dImportoDare And NTSCDec(dtrScadenze(i)("sc_importo")) * -1 = dImportoAvere) Then
                            notice = New NTSEventArgs("MSG_CANCOK", oApp.Tr(Me, 130050523332048120, "L'importo dell'acconto/nota di accredito supera il totale delle fatture da compensare. Spezzo la scadenza?"))
                            ThrowRemoteEvent(notice)
                            If notice.RetValue = "CANCEL" Then Return False
                            If dImportoDare > dImportoAvere And NTSCDec(dtrScadenze(i)("sc_importo")) = dImportoDare Then
                                If Not SpezzaRiga(dImportoDare - dImportoAvere, 0, dImportoAvere, 0, "D", dtrScadenze(i)) Then Return False
                                dImportoDare = dImportoAvere
                            Else
                                If Not SpezzaRiga(dImportoAvere - dImportoDare, 0, dImportoDare, 0, "A", dtrScadenze(i)) Then Return False
                                dImportoDare = dImportoAvere
                            End If

                            ' Deselecting the reduced original keeps the remainder out of the next
                            ' pass; the new instalment inherited xx_selriga 'S'.
                            dtrScadenze(i)("xx_selriga") = "N"
                            Continue Do
                        End If
                    End If

                    ' Second strategy: the invoices exceed the offsetting side (a customer with
                    ' more Dare, or a supplier with more Avere), so a selected row on the larger
                    ' side that exceeds the difference is split. Example, customer: invoices 500
                    ' and 300 against a -600 credit note, difference 200; the 500 row yields a new
                    ' 300 instalment and a deselected 200 remainder, and the next pass balances
                    ' 600 against 600.
                    If (dImportoDare > dImportoAvere And NTSCStr(dtrScadenze(0)("xx_tipoconto")) = "C") Or _
                            dImportoAvere > dImportoDare And NTSCStr(dtrScadenze(0)("xx_tipoconto")) = "F" Then
                        'l'importo supera il totale degli acconti, della nota di accredito oppure delle fatture.
                        If dImportoDare > dImportoAvere Then
                            dtrScadenze2 = dsShared.Tables("SCADEN").Select("xx_selriga = 'S' AND sc_darave = 'D' AND sc_importo > " & CDblSQL(NTSCDec(dImportoDare - dImportoAvere)), "sc_importo DESC, sc_numrata ASC")
                        Else
                            ' On the Avere side the amounts are negative, so sorting sc_importo
                            ' descending puts the candidate closest to zero first.
                            dtrScadenze2 = dsShared.Tables("SCADEN").Select("xx_selriga = 'S' AND sc_darave = 'A' AND sc_importo < " & CDblSQL((NTSCDec(dImportoAvere - dImportoDare) * -1)), "sc_importo DESC, sc_numrata ASC")
                        End If
                        If dtrScadenze2.Length > 0 Then
                            notice = New NTSEventArgs("MSG_CANCOK", oApp.Tr(Me, 130050618195892703, "L'importo delle fatture supera il totale degli acconti/note di accredito da compensare. Spezzo la scadenza di importo più alto?"))
                            ThrowRemoteEvent(notice)
                            If notice.RetValue = "CANCEL" Then Return False
                            If dImportoDare > dImportoAvere Then
                                If Not SpezzaRiga(dImportoDare - dImportoAvere, 0, NTSCDec(dtrScadenze2(0)("sc_importo")) - (dImportoDare - dImportoAvere), 0, "D", dtrScadenze2(0)) Then Return False
                            Else
                                If Not SpezzaRiga(dImportoAvere - dImportoDare, 0, (NTSCDec(dtrScadenze2(0)("sc_importo")) * -1) - (dImportoAvere - dImportoDare), 0, "A", dtrScadenze2(0)) Then Return False
                            End If
                            dImportoDare = dImportoAvere
                            dtrScadenze2(0)("xx_selriga") = "N"
                            Continue Do
                        End If
                    End If

                    ' No split applies: the message shows both totals and their difference in the
                    ' application's amount format.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046386792827996, "Attenzione: la somma delle scadenze selezionate attive |" & dImportoDare.ToString(oApp.FormatImporti) & _
                                                      "|" & vbCrLf & "è diversa dalla somma delle scadenze passive |" & dImportoAvere.ToString(oApp.FormatImporti) & _
                                                      vbCrLf & "|Differenza |" & (dImportoDare - dImportoAvere).ToString(oApp.FormatImporti) & "|.Operazione annullata.")))
                    Return False
                Else
                    ' Balanced totals: an acconto selection changes the existing acconto
                    ' registration; any other selection generates a new one.
                    If sMsg = "A" Then
                        'modifica in prima nota
                        If Not CompensaScadenze_AggiornaRegAcconto(dtrScadenze, strDatregAcc, lNumregAcc, nUltimaRata) Then Return False
                    Else
                        'generazione in prima nota
                        If Not CompensaScadenze_GeneraReg(dtrScadenze) Then Return False
                    End If
                    Return True
                End If
            Loop

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            dtbCaucg.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Records the offset as a new registration dated today, using the compensation reason from
    ''' TABPECG, which must exist and have tb_tipmov 'X'. Each selected scadenza gets one journal
    ''' line on the opposite side and a copy marked saldato by the new registration. Both tables go
    ''' to the data layer in one call, and only if the lines balance to zero.
    ''' </summary>
    Public Overridable Function CompensaScadenze_GeneraReg(ByRef dtrT() As DataRow) As Boolean
        '***** sc_flsaldato = "S",
        ' sc_dtsaldato = pn_datreg,
        ' sc_rgsaldato = pn_numreg, 
        'chiamo la funzione LegAggRegcDitt per il numero della reg. C.G. PN_PRINOT 
        Dim dtbScraeno As New DataTable
        Dim dtbPrinot As New DataTable
        Dim dtbScadenOut As New DataTable
        Dim dsTabPeCG As New DataSet
        Dim strDataReg As String = Date.Now.ToShortDateString
        Dim i, nmNumReg As Integer
        Dim dImportoDare As Decimal = 0
        Dim lCausale As Integer = 0
        Dim strDescauca As String = ""
        Dim dtrTemp As DataRow
        Dim nProgRiga As Integer

        Try
            'Prendo da Personalizzazione Contabile la causale contabile CG per la compensazione partite
            oCldScad.LeggiTabellaSemplice(strDittaCorrente, "TABPECG", dsTabPeCG)
            ' Only the first row of TABPECG is read.
            lCausale = NTSCInt(dsTabPeCG.Tables("TABPECG").Rows(0)("tb_caustriscse"))
            dsTabPeCG.Clear()
            If lCausale = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046435527474881, "Attenzione: in 'Personalizzazione CG non è stata impostata la causale 'Compensazione partite tra clienti o fornitori'. Operazione annullata.")))
                Return False
            End If
            oCldScad.ValCodiceDb(lCausale.ToString, strDittaCorrente, "TABCAUC", "N", strDescauca, dtbScraeno)
            If dtbScraeno.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046436480095422, "Attenzione: in 'Personalizzazione CG è stata impostata la causale 'Compensazione partite tra clienti o fornitori' non presente nella tabella delle causali di CG. Operazione annullata.")))
                Return False
            End If
            If NTSCStr(dtbScraeno.Rows(0)("tb_tipmov")) <> "X" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046436870572189, "Attenzione: in 'Personalizzazione CG è stata impostata la causale 'Compensazione partite tra clienti o fornitori' non di tipo 'Saldo scadenze'. Operazione annullata.")))
                Return False
            End If
            dtbScraeno.Clear()
            ' An empty PRINOT table carrying the database defaults holds the new lines.
            If Not oCldScad.GetTableStructure("PRINOT", False, dtbPrinot) Then Return False
            oCldScad.SetTableDefaultValueFromDB("PRINOT", dtbPrinot.DataSet)

            'Creo lo schema della tabella che memorizzerà le scadenze aggiornate.
            dtbScadenOut = dtrT(0).Table.Clone


            'come data di registrazione metto la data del giorno
            oCldScad.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "S", "", dtbScraeno)
            ' tb_escomp of the company row is copied to pn_escomp on every line.
            Dim nEscomp As Integer = NTSCInt(dtbScraeno.Rows(0)("tb_escomp"))
            dtbScraeno.Clear()

            ' One registration number, obtained once for today's date, is shared by all lines and
            ' written to sc_rgsaldato of every scadenza.
            nmNumReg = oCldScad.LegAggRegcDitt(strDittaCorrente, strDataReg)
            nProgRiga = 0
            For i = 0 To dtrT.Length - 1
                ' AcceptChanges followed by SetModified makes each copy an update of an existing
                ' scadenza, whatever its state in the grid.
                dtbScadenOut.ImportRow(dtrT(i))
                With dtbScadenOut.Rows(dtbScadenOut.Rows.Count - 1)
                    .Item("sc_flsaldato") = "S"
                    .Item("sc_dtsaldato") = NTSCDate(strDataReg)
                    .Item("sc_rgsaldato") = nmNumReg
                    .AcceptChanges()
                    .SetModified()
                End With

                'Move di tutti i dati che mi servono dalla tabella scadenze alla tabella prinot.
                dtbPrinot.Rows.Add(dtbPrinot.NewRow)
                ' Line numbers start at 1 and follow the selection order, lowest instalment first.
                nProgRiga = nProgRiga + 1
                dtrTemp = dtbPrinot.Rows(dtbPrinot.Rows.Count - 1)
                dtrTemp.Item("codditt") = strDittaCorrente
                dtrTemp.Item("pn_datreg") = NTSCDate(strDataReg)
                dtrTemp.Item("pn_numreg") = nmNumReg
                dtrTemp.Item("pn_riga") = nProgRiga
                dtrTemp.Item("pn_escomp") = nEscomp
                dtrTemp.Item("pn_causale") = lCausale
                dtrTemp.Item("pn_descauc") = strDescauca
                'il conto e' lo stesso per tutte le scadenze
                dtrTemp.Item("pn_conto") = NTSCInt(dtrT(i)("sc_conto"))
                dtrTemp.Item("pn_partite") = "S"
                dtrTemp.Item("pn_scadenz") = "S"
                dtrTemp.Item("pn_csriga") = 0
                dtrTemp.Item("pn_importo") = -(NTSCDec(dtrT(i)("sc_importo")))
                dtrTemp.Item("pn_impval") = 0
                'questo è l'importo della scadenza
                If dtrT(i)("sc_darave").ToString = "A" Then
                    dtrTemp.Item("pn_darave") = "D"
                    dtrTemp.Item("pn_dare") = NTSCDec(dtrT(i)("sc_importoda"))
                    dtrTemp.Item("pn_avere") = 0
                    dtrTemp.Item("pn_dareval") = 0
                    dtrTemp.Item("pn_avereval") = 0
                Else
                    dtrTemp.Item("pn_darave") = "A"
                    dtrTemp.Item("pn_dare") = 0
                    dtrTemp.Item("pn_avere") = NTSCDec(dtrT(i)("sc_importoda"))
                    dtrTemp.Item("pn_dareval") = 0
                    dtrTemp.Item("pn_avereval") = 0
                End If

                dtrTemp.Item("pn_annpar") = NTSCInt(dtrT(i)("sc_annpar"))
                dtrTemp.Item("pn_alfpar") = dtrT(i)("sc_alfpar").ToString
                dtrTemp.Item("pn_numpar") = NTSCInt(dtrT(i)("sc_numpar"))
                dtrTemp.Item("pn_descr") = oApp.Tr(Me, 130047013543920645, "Compensazione partite")

                'questa e' la contropartita
                dtrTemp.Item("pn_controp") = NTSCInt(dtrT(i)("sc_conto"))
                'nessuna valuta
                dtrTemp.Item("pn_codvalu") = 0
                dtrTemp.Item("pn_cambio") = 0
                dtrTemp.Item("pn_integr") = strPnint
                dtrTemp.Item("pn_dtcomplaf") = NTSCDate(strDataReg)
                dtrTemp.Item("pn_dtcomiva") = NTSCDate(strDataReg)
                dtrTemp.Item("pn_dtvaluta") = NTSCDate(strDataReg)
                dtrTemp.Item("pn_datini") = NTSCDate(strDataReg)
                dtrTemp.Item("pn_datfin") = NTSCDate(strDataReg)
                dtrTemp.Item("pn_ultagg") = NTSCDate(Date.Now.ToShortDateString)
                dtrTemp.Item("pn_opnome") = oApp.User.Nome

                ' Running balance of Dare minus Avere over all lines; for the example above, 800 -
                ' 800 = 0.
                dImportoDare = dImportoDare + (NTSCDec(dtrTemp("pn_dare")) - NTSCDec(dtrTemp("pn_avere")))
            Next


            'Vedo se c'e' differenza tra totale dare e avere:
            'devono essere uguali, altrimenti annullo tutto
            If dImportoDare <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130047014470063908, "Attenzione: registrazione non eseguita: Totale DARE diverso da Totale AVERE (differenza |" & dImportoDare.ToString(oApp.FormatImporti) & "|)")))
                Return False
            End If

            ' Journal lines and updated scadenze are handed over together in one call.
            If Not oCldScad.CompensaScadenze_GeneraReg(strDittaCorrente, dtbPrinot, dtbScadenOut) Then Return False

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            dtbScraeno.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Uses an existing acconto registration for the offset. Lines for the other selected scadenze
    ''' are added to it, the acconto's own partita lines are reduced by the acconto amount, the
    ''' other scadenze are marked saldato by that registration, and the acconto scadenza is passed
    ''' on deleted. nRecAcc is the index of the acconto row in dtrT, and the changed registration
    ''' must still balance.
    ''' </summary>
    Public Overridable Function CompensaScadenze_AggiornaRegAcconto(ByRef dtrT() As DataRow, ByVal strDatregAcc As String, ByVal lNumregAcc As Integer, ByVal nRecAcc As Integer) As Boolean
        Dim dtbPrinotTemp, dtbPrinot, dtbScadenOut As New DataTable
        Dim dtbPrinotTempRows() As DataRow = Nothing
        Dim i, j, nProgRiga As Integer
        Dim dImportoDare, dImportoApplicato As Decimal
        nProgRiga = 0
        dImportoDare = 0
        Dim dtrTemp As DataRow

        Try
            ' The acconto's unsigned amount is what must be taken off its own partita lines.
            dImportoApplicato = NTSCDec(dtrT(nRecAcc)("sc_importoda"))
            'in input una tabella di scadenze: quella dell'acconto permette di riconoscere la registrazione di acconto;
            'l'importo dell'acconto deve essere ripartito sulle scadenze da saldare
            If Not oCldScad.GetRegPrinot(strDittaCorrente, strDatregAcc, lNumregAcc, NTSCStr(dtrT(0)("sc_integr")), False, dtbPrinotTemp) Then Return False
            dtbPrinot = dtbPrinotTemp.Clone
            ' New lines continue after the highest existing pn_riga.
            nProgRiga = NTSCInt(dtbPrinotTemp.Select("", "pn_riga DESC")(0)("pn_riga"))
            'Select sulla stessa scadenza dell'acconto
            dtbPrinotTempRows = dtbPrinotTemp.Select("pn_conto = " & dtrT(nRecAcc)("sc_conto").ToString & " AND pn_annpar = " & dtrT(nRecAcc)("sc_annpar").ToString & " AND pn_alfpar = " & CStrSQL(dtrT(nRecAcc)("sc_alfpar").ToString) & " AND pn_numpar = " & dtrT(nRecAcc)("sc_numpar").ToString, "pn_importo " & IIf(dtrT(nRecAcc)("sc_darave").ToString = "A", "ASC", "DESC").ToString)
            For i = 0 To dtrT.Length - 1
                'Crea la  riga da inserire in prima nota
                If i <> nRecAcc Then
                    nProgRiga = nProgRiga + 1
                    ' dtbPrinot is emptied after each import, so Rows(0) is always the row just
                    ' copied from the template.
                    dtbPrinot.ImportRow(dtbPrinotTempRows(0))
                    With dtbPrinot.Rows(0)
                        .Item("pn_riga") = nProgRiga
                        .Item("pn_annpar") = dtrT(i)("sc_annpar")
                        .Item("pn_alfpar") = dtrT(i)("sc_alfpar")
                        .Item("pn_numpar") = dtrT(i)("sc_numpar")
                        ' For an Avere acconto the new line goes to Avere with the scadenza's
                        ' amount; for a Dare acconto it goes to Dare with the amount negated,
                        ' which turns the negative supplier invoice amounts positive.
                        If dtrT(nRecAcc)("sc_darave").ToString = "A" Then
                            .Item("pn_importo") = -(NTSCDec(dtrT(i)("sc_importo")))
                            .Item("pn_avere") = NTSCDec(dtrT(i)("sc_importo"))
                            .Item("pn_dare") = 0
                        Else
                            .Item("pn_importo") = -(NTSCDec(dtrT(i)("sc_importo")))
                            .Item("pn_avere") = 0
                            .Item("pn_dare") = -(NTSCDec(dtrT(i)("sc_importo")))
                        End If
                        .AcceptChanges()
                        ' SetAdded after AcceptChanges makes the copied line an insert when
                        ' dtbPrinotTemp is saved.
                        .SetAdded()
                    End With
                    dtbPrinotTemp.ImportRow(dtbPrinot.Rows(0))
                    dtbPrinot.Clear()
                    dtbPrinot.AcceptChanges()
                End If
            Next

            ' The acconto amount is consumed from the partita lines in order: lines no larger than
            ' what remains are deleted, the first larger one is reduced by the remainder, and the
            ' loop stops at zero. Example: acconto 1000 against lines of 700 and 600 deletes the
            ' 700 line and cuts the 600 line to 300.
            For i = 0 To dtbPrinotTempRows.Length - 1
                If dtrT(nRecAcc)("sc_darave").ToString = "A" Then
                    If NTSCDec(dtbPrinotTempRows(i)("pn_avere")) <= dImportoApplicato Then
                        dImportoApplicato = dImportoApplicato - NTSCDec(NTSCDec(dtbPrinotTempRows(i)("pn_avere")))
                        dtbPrinotTempRows(i).Delete()
                    Else
                        ' pn_importo is raised by the remainder while pn_avere is lowered by it.
                        dtbPrinotTempRows(i)("pn_importo") = NTSCDec(dtbPrinotTempRows(i)("pn_importo")) - (dImportoApplicato * -1)
                        dtbPrinotTempRows(i)("pn_avere") = NTSCDec(dtbPrinotTempRows(i)("pn_avere")) - dImportoApplicato
                        dImportoApplicato = 0
                    End If
                Else
                    If NTSCDec(dtbPrinotTempRows(i)("pn_dare")) <= dImportoApplicato Then
                        dImportoApplicato = dImportoApplicato - NTSCDec(NTSCDec(dtbPrinotTempRows(i)("pn_dare")))
                        dtbPrinotTempRows(i).Delete()
                    Else
                        dtbPrinotTempRows(i)("pn_importo") = NTSCDec(dtbPrinotTempRows(i)("pn_importo")) - dImportoApplicato
                        dtbPrinotTempRows(i)("pn_dare") = NTSCDec(dtbPrinotTempRows(i)("pn_dare")) - dImportoApplicato
                        dImportoApplicato = 0
                    End If
                End If
                If dImportoApplicato = 0 Then Exit For
            Next

            ' Updated scadenze travel in a clone of the grid table.
            dtbScadenOut = dtrT(0).Table.Clone


            'segno le scadenze come saldate dalla registrazione di acconto
            For i = 0 To dtrT.Length - 1
                If i <> nRecAcc Then
                    dtbScadenOut.ImportRow(dtrT(i))
                    With dtbScadenOut.Rows(dtbScadenOut.Rows.Count - 1)
                        .Item("sc_flsaldato") = "S"
                        ' The other scadenze are settled by the acconto registration itself, with
                        ' its date and number.
                        .Item("sc_dtsaldato") = NTSCDate(strDatregAcc)
                        .Item("sc_rgsaldato") = lNumregAcc
                        .AcceptChanges()
                        .SetModified()
                    End With
                End If
            Next
            ' Delete is called on the imported copy of the acconto scadenza, which goes to the
            ' data layer together with the settled ones.
            dtbScadenOut.ImportRow(dtrT(nRecAcc))
            dtbScadenOut.Rows(dtbScadenOut.Rows.Count - 1).Delete()

            ' Only current rows are counted, so deleted acconto lines are excluded; Dare minus
            ' Avere must come to zero.
            For Each dtrTemp In dtbPrinotTemp.Select("", "", DataViewRowState.CurrentRows)
                dImportoDare = dImportoDare + (NTSCDec(dtrTemp("pn_dare")) - NTSCDec(dtrTemp("pn_avere")))
            Next

            If dImportoDare <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130047073996126383, "Attenzione: registrazione non modificata: Totale DARE diverso da Totale AVERE (differenza |" & dImportoDare.ToString(oApp.FormatImporti) & "|)")))
                Return False
            End If

            If Not oCldScad.CompensaScadenze_GeneraReg(strDittaCorrente, dtbPrinotTemp, dtbScadenOut) Then Return False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Merges exactly two selected instalments of the same partita into the lower-numbered one by
    ''' adding their four amounts. Every listed field must match and the rows must not be
    ''' authorised; the data layer's UnisciScadenze then stores the result. On failure, the pending
    ''' changes of the first row are rejected.
    ''' </summary>
    Public Overridable Function UnisciScadenze() As Boolean
        Dim dtrScadenze() As DataRow = Nothing

        Try
            'prendo le scadenze selezionate
            dtrScadenze = dsShared.Tables("SCADEN").Select("xx_selriga = 'S'", "sc_numrata ASC")
            'controlli
            If dtrScadenze.Length <> 2 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046189259878428, "Selezionare prima le DUE scadenze da unire")))
                Return False
            End If

            ' xx_tipoconto is tested on the first row only; sc_fldis must be equal on both rows
            ' and not 'S', so neither row may be authorised.
            If NTSCInt(dtrScadenze(0)("sc_conto")) <> NTSCInt(dtrScadenze(1)("sc_conto")) _
            Or NTSCInt(dtrScadenze(0)("sc_annpar")) <> NTSCInt(dtrScadenze(1)("sc_annpar")) _
            Or NTSCStr(dtrScadenze(0)("sc_alfpar")) <> NTSCStr(dtrScadenze(1)("sc_alfpar")) _
            Or NTSCInt(dtrScadenze(0)("sc_numpar")) <> NTSCInt(dtrScadenze(1)("sc_numpar")) _
            Or NTSCStr(dtrScadenze(0)("sc_integr")) <> NTSCStr(dtrScadenze(1)("sc_integr")) _
            Or NTSCStr(dtrScadenze(0)("sc_darave")) <> NTSCStr(dtrScadenze(1)("sc_darave")) _
            Or NTSCDate(dtrScadenze(0)("sc_datreg")) <> NTSCDate(dtrScadenze(1)("sc_datreg")) _
            Or NTSCInt(dtrScadenze(0)("sc_numreg")) <> NTSCInt(dtrScadenze(1)("sc_numreg")) _
            Or NTSCDate(dtrScadenze(0)("sc_dtsaldato")) <> NTSCDate(dtrScadenze(1)("sc_dtsaldato")) _
            Or NTSCInt(dtrScadenze(0)("sc_rgsaldato")) <> NTSCInt(dtrScadenze(1)("sc_rgsaldato")) _
            Or NTSCStr(dtrScadenze(0)("sc_fldis")) <> NTSCStr(dtrScadenze(1)("sc_fldis")) _
            Or NTSCStr(dtrScadenze(0)("sc_insolu")) <> NTSCStr(dtrScadenze(1)("sc_insolu")) _
            Or NTSCStr(dtrScadenze(0)("sc_flsaldato")) <> NTSCStr(dtrScadenze(1)("sc_flsaldato")) _
            Or NTSCStr(dtrScadenze(0)("xx_tipoconto")) = "S" _
            Or NTSCStr(dtrScadenze(0)("sc_fldis")) = "S" _
            Or NTSCInt(dtrScadenze(0)("sc_codincdiff")) <> NTSCInt(dtrScadenze(1)("sc_codincdiff")) Then

                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046191568165887, "ATTENZIONE: scadenze non unificabili. Per poter essere unificate devono avere:" & vbCrLf & _
                                                    "- Stesso conto (di tipo cliente o fornitore)" & vbCrLf & _
                                                    "- Stesso anno/serie/numero partita " & vbCrLf & _
                                                    "- Stesso Segno Dare/avere " & vbCrLf & _
                                                    "- Stesso flag 'integrativa' " & vbCrLf & _
                                                    "- Stessa data e numero registrazione " & vbCrLf & _
                                                    "- Stesso flag 'incassato' " & vbCrLf & _
                                                    "- Stesso flag 'autorizzato' (e non spuntato)" & vbCrLf & _
                                                    "- Stesso flag 'insoluto' " & vbCrLf & _
                                                    "- Stesso numero 'ABPD' " & vbCrLf & _
                                                    "- Stesso data e numero registrazione di incasso ")))
                Return False
            End If


            'importo = somma degli importi delle 2 scadenze
            dtrScadenze(0)("sc_importo") = NTSCDec(dtrScadenze(0)("sc_importo")) + NTSCDec(dtrScadenze(1)("sc_importo"))
            ' Example: instalments of 300 and 200 leave 500 in the first row's sc_importo, and the
            ' other three amounts are added the same way.
            dtrScadenze(0)("sc_importoda") = NTSCDec(dtrScadenze(0)("sc_importoda")) + NTSCDec(dtrScadenze(1)("sc_importoda"))
            dtrScadenze(0)("sc_impval") = NTSCDec(dtrScadenze(0)("sc_impval")) + NTSCDec(dtrScadenze(1)("sc_impval"))
            dtrScadenze(0)("sc_impvalda") = NTSCDec(dtrScadenze(0)("sc_impvalda")) + NTSCDec(dtrScadenze(1)("sc_impvalda"))

            If Not oCldScad.UnisciScadenze(strDittaCorrente, dtrScadenze) Then
                ' RejectChanges restores every pending value of the first row, not only the summed
                ' amounts.
                dtrScadenze(0).RejectChanges()
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Creates an effect from the selected customer scadenze through a separately loaded entity.
    ''' The rows must be unsettled, registered, of payment type 1 or 2, not already in an effect, of
    ''' one customer, with the same integr flag and CUP/CIG/PA reference, and normally not overdue;
    ''' their sum must be positive. The rows are copied to the entity, which runs Elabora with the
    ''' company's effect reason and active-effects account.
    ''' </summary>
    Public Overridable Function GeneraEffetto() As Boolean
        Dim dtrScadenze() As DataRow = Nothing
        Dim i As Integer = 0
        Dim dImporto As Decimal = 0
        Dim nCauEffR, lCpAttivo As Integer
        Dim objObj As CLECGGNEF = Nothing
        Dim lResult As String = ""

        Try
            dtrScadenze = dsShared.Tables("SCADEN").Select("xx_selriga = 'S'")
            If dtrScadenze.Length = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044577292139893, "Selezionare prima le scadenze su cui emettere l'effetto")))
                Return False
            End If

            For i = 0 To dtrScadenze.Length - 1
                'controllo se sono tutte non saldate
                If NTSCStr(dtrScadenze(i)("sc_flsaldato")) = "S" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044589119110934, "Per generare l'effetto non devono essere presenti scadenze già saldate. Operazione annullata.")))
                    Return False
                End If
                'differiti
                If NTSCInt(dtrScadenze(i)("sc_codincdiff")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044589756189584, "Per generare l'effetto non devono essere presenti scadenze collegate ad incassi differiti. Operazione annullata.")))
                    Return False
                End If
                If NTSCInt(dtrScadenze(i)("sc_numreg")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044590647848907, "Per generare l'effetto devono essere selezionate solo scadenze collegate collegate ad una registrazione di Prima nota. Operazione annullata.")))
                    Return False
                End If
                If NTSCInt(dtrScadenze(i)("sc_tippaga")) <> 1 And NTSCInt(dtrScadenze(i)("sc_tippaga")) <> 2 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044591337143027, "Per generare l'effetto devono essere selezionate solo scadenze di tipo RB o Tratta. Operazione annullata.")))
                    Return False
                End If
                ' Authorised with no distinta number means the row is already linked to another
                ' effect.
                If NTSCStr(dtrScadenze(i)("sc_fldis")) = "S" And NTSCInt(dtrScadenze(i)("sc_numdist")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044598015651765, "sono state selezionate scadenze già collegate ad altri effetti (ovvero flag DISTINTA/AUTORIZZATO spuntato e Numero distinta uguale a 0). Operazione annullata.")))
                    Return False
                End If
                If NTSCStr(dtrScadenze(i)("xx_tipoconto")) <> "C" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044593737500182, "Per generare l'effetto devono essere selezionate solo scadenze intestate a clienti. Operazione annullata.")))
                    Return False
                End If
                If NTSCStr(dtrScadenze(i)("sc_integr")) <> NTSCStr(dtrScadenze(0)("sc_integr")) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130046425306894795, "Per generare l'effetto le scadenze selezionate devono essere o tutte normali o tutte integrative. Operazione annullata.")))
                    Return False
                End If
                ' Unless the BSCGGNEF option ElaboraScadenzeAnteDatreg converts to True, due dates
                ' before today are refused; both sides are cut to the day through their short-date
                ' strings.
                If Not CBool(oCldScad.GetSettingBus("BSCGGNEF", "OPZIONI", ".", "ElaboraScadenzeAnteDatreg", "0", " ", "0")) Then
                    'controllo se tutte le date di scadenza sono successive o uguali alla data odierna
                    If NTSCDate(NTSCDate(dtrScadenze(i)("sc_datsca")).ToShortDateString) < NTSCDate(Date.Now.ToShortDateString) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044611196135954, "Per generare l'effetto tutte le date di scadenza devono essere successive o uguali alla data odierna. Operazione annullata.")))
                        Return False
                    End If
                End If
                If NTSCInt(dtrScadenze(i)("sc_conto")) <> NTSCInt(dtrScadenze(0)("sc_conto")) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044594217963094, "Per generare l'effetto le scadenze devono essere intestate tutte ad un unico cliente. Operazione annullata.")))
                    Return False
                End If
                If NTSCStr(dtrScadenze(i)("xx_tipmov")) = "O" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044643637609313, "Per generare l'effetto devono essere selezionate solo scadenze con causale di CG che non attiva l'IVA ad esegibilità differita. Operazione annullata.")))
                    Return False
                End If
                If NTSCStr(dtrScadenze(i)("sc_cup")).Trim <> NTSCStr(dtrScadenze(0)("sc_cup")).Trim Or _
                   NTSCStr(dtrScadenze(i)("sc_cig")).Trim <> NTSCStr(dtrScadenze(0)("sc_cig")).Trim Or _
                   NTSCStr(dtrScadenze(i)("sc_riferimpa")).Trim <> NTSCStr(dtrScadenze(0)("sc_riferimpa")).Trim Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130473937703605157, "Per generare l'effetto le scadenze selezionate devono avere tutte lo stesso codice CUP, CIG, Riferimento ordine PA. Operazione annullata.")))
                    Return False
                End If

                ' Signed amounts are summed, so negative rows reduce the effect total; a sum of 0
                ' or less is refused below.
                dImporto += NTSCDec(dtrScadenze(i)("sc_importo"))
            Next

            'tutto ok faccio i controlli sull'importo
            'se l'importo è minore o uguale a 0 non emetto l'effetto
            If dImporto <= 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044596646888138, "La somma delle scadenze su cui generare l'effetto è minore o uguale a 0. Operazione annullata.")))
                Return False
            End If

            'istanzio la Entity
            Dim sMsg As String = ""
            Dim objReturn As Object = Nothing
            ' The entity is created by name from the server and network directories; failure to
            ' create it is raised as an NTSException and handled by the catch below.
            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECGSCAD", "BECGGNEF", objReturn, sMsg) Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sMsg & "|"))
            End If
            objObj = objReturn
            ' Forwarding the entity's events lets its messages and questions reach this object's
            ' user interface; the handler is detached only on the error path.
            AddHandler objObj.RemoteEvent, AddressOf GestisciEventiEntityGnef
            If Not objObj.Init(oApp, oScript, oCleComm) Then Return False

            objObj.bScadEffUnica = True

            ' passo le scadenze selezionate
            objObj.dttBecgscad = dsShared.Tables("SCADEN").Clone

            ' The entity receives a copy of the SCADEN structure that holds only the selected
            ' rows.
            For i = 0 To dtrScadenze.Length - 1
                objObj.dttBecgscad.ImportRow(dtrScadenze(i))
            Next

            ' In the copy, the four descriptive columns are renamed to an_descr1, an_tipo,
            ' tb_tipmov and an_destpag; the grid table keeps its own names.
            objObj.dttBecgscad.Columns("xx_conto").ColumnName = "an_descr1"
            objObj.dttBecgscad.Columns("xx_tipoconto").ColumnName = "an_tipo"
            objObj.dttBecgscad.Columns("xx_tipmov").ColumnName = "tb_tipmov"
            objObj.dttBecgscad.Columns("xx_destpag").ColumnName = "an_destpag"

            ' LeggiDatiDitta fills nCauEffR and lCpAttivo by reference; both must be non-zero to
            ' continue.
            If Not objObj.LeggiDatiDitta(strDittaCorrente, nCauEffR, lCpAttivo) Then Return False

            objObj.nEscompCorr = NTSCInt(objObj.dttAnaz.Rows(0)("tb_escomp"))

            If nCauEffR = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044616874842324, "In 'personalizzazione CG non è stata indicata la causale da utilizzare per generare gli effetti. Operazione annullata")))
                Return False
            End If
            ' The reason's description comes back in lResult and is passed on to Elabora.
            oCldScad.ValCodiceDb(NTSCStr(nCauEffR), strDittaCorrente, "TABCAUC", "N", lResult)

            If lCpAttivo = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130044617302966070, "In 'personalizzazione CG non è stato indicato il conto 'Effetti attivi' da utilizzare per generare gli effetti. Operazione annullata")))
                Return False
            End If

            objObj.strProgrammaChiamante = "BSCGSCAD"
            ' The filter passed to Elabora selects the payment type of the first row, which the
            ' checks above limit to 1 or 2.
            If Not objObj.Elabora(nCauEffR, lCpAttivo, Date.Now.ToShortDateString, False, 0, lResult, 0, 9999, "SC_TIPPAGA = " & dtrScadenze(0)("sc_tippaga").ToString & "§;BECGSCAD", 0, "T") Then Return False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            If Not objObj Is Nothing Then
                RemoveHandler objObj.RemoteEvent, AddressOf GestisciEventiEntityGnef
                objObj = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Relays entity events unchanged; e is ByRef, so answers set by the receiver, such as
    ''' RetValue, return to the entity.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityGnef(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ThrowRemoteEvent(e)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Computes per-cell colours for one row in backcolor_* columns, adding them to the table on
    ''' first use; -1 means no colour. Amounts turn coral when their sign contradicts sc_darave and
    ''' green otherwise. Unsettled due dates turn coral when past and orange within seven days, and
    ''' payment types 1 to 5 get their own colour. The row state and bHasChanges are restored so
    ''' colouring never looks like a user edit, and errors are only logged.
    ''' </summary>
    Public Overridable Sub ColoraGriglia_Riga(ByVal dtrT As DataRow)
        Dim b_HasChanges As Boolean
        Dim oState As DataRowState
        Dim strErr As String


        Dim dtrRes As DataRow
        Try
            ' Raised so that writes to the colour columns skip BeforeColUpdate and AfterColUpdate;
            ' lowered in Finally on every exit.
            bNonvalidare = True
            oState = dtrT.RowState
            b_HasChanges = bHasChanges

            'colonne aggiunte per colorare la griglia
            If Not dtrT.Table.Columns.Contains("backcolor_sc_importoda") Then
                dtrT.Table.Columns.Add("backcolor_sc_importoda", GetType(Integer))
                dtrT.Table.Columns.Add("backcolor_sc_impvalda", GetType(Integer))
                dtrT.Table.Columns.Add("backcolor_sc_datsca", GetType(Integer))
                dtrT.Table.Columns.Add("backcolor_xx_codpaga", GetType(Integer))
                dtrT.Table.Columns.Add("backcolor_sc_insolu", GetType(Integer))
                dtrT.Table.Columns.Add("backcolor_sc_numratarif", GetType(Integer))

                dtrT.Table.Columns.Add("backcolor_sc_abi", GetType(Integer))
                dtrT.Table.Columns.Add("backcolor_sc_cab", GetType(Integer))
                dtrT.Table.Columns.Add("backcolor_sc_banc1", GetType(Integer))
                dtrT.Table.Columns.Add("backcolor_sc_banc2", GetType(Integer))
            End If

            dtrT("backcolor_sc_importoda") = -1
            dtrT("backcolor_sc_impvalda") = -1
            dtrT("backcolor_sc_datsca") = -1
            dtrT("backcolor_xx_codpaga") = -1
            dtrT("backcolor_sc_insolu") = -1
            dtrT("backcolor_sc_numratarif") = -1

            dtrT("backcolor_sc_abi") = -1
            dtrT("backcolor_sc_cab") = -1
            dtrT("backcolor_sc_banc1") = -1
            dtrT("backcolor_sc_banc2") = -1

            ' Rows without a sign keep every colour at -1.
            If NTSCStr(dtrT("sc_darave")) = "" Then Exit Sub

            ' Example: sc_darave 'A' with sc_importo 120 is coral, while 'A' with -120 is green.
            If (NTSCStr(dtrT("sc_darave")) = "A" AndAlso NTSCDec(dtrT("sc_importo")) > 0) OrElse (NTSCStr(dtrT("sc_darave")) = "D" AndAlso NTSCDec(dtrT("sc_importo")) < 0) Then
                dtrT("backcolor_sc_importoda") = Color.LightCoral.ToArgb
                dtrT("backcolor_sc_impvalda") = dtrT("backcolor_sc_importoda")
            Else
                dtrT("backcolor_sc_importoda") = Color.MediumSeaGreen.ToArgb
                dtrT("backcolor_sc_impvalda") = dtrT("backcolor_sc_importoda")
            End If

            If NTSCStr(dtrT("sc_flsaldato")) = "N" Then
                ' Example: a due date five days ahead, minus seven days, falls before today, so it
                ' is orange; one ten days ahead gets no colour; one yesterday is coral.
                If NTSCDate(dtrT("sc_datsca")) < NTSCDate(Date.Now.ToShortDateString) Then
                    dtrT("backcolor_sc_datsca") = Color.LightCoral.ToArgb
                ElseIf NTSCDate(dtrT("sc_datsca")).AddDays(-7) <= NTSCDate(Date.Now.ToShortDateString) Then
                    dtrT("backcolor_sc_datsca") = Color.Orange.ToArgb
                Else

                End If
            End If

            Select Case NTSCInt(dtrT("sc_tippaga"))
                Case 1
                    dtrT("backcolor_xx_codpaga") = Color.MediumTurquoise.ToArgb
                Case 2
                    dtrT("backcolor_xx_codpaga") = Color.MediumAquamarine.ToArgb
                Case 3
                    dtrT("backcolor_xx_codpaga") = Color.Thistle.ToArgb
                Case 4
                    dtrT("backcolor_xx_codpaga") = Color.Tan.ToArgb
                Case 5
                    dtrT("backcolor_xx_codpaga") = Color.RosyBrown.ToArgb
            End Select

            ' Uses the cached lookups ValidaABI and ValidaCAB; a code that is not found, or has
            ' abiabichk/abcabichk 1, turns the code and its description salmon.
            If NTSCInt(dtrT("sc_abi")) <> 0 Then
                dtrRes = ValidaABI(NTSCStr(dtrT("sc_abi")))
                If Not (Not dtrRes Is Nothing AndAlso NTSCInt(dtrRes("abiabichk")) <> 1) Then
                    dtrT("backcolor_sc_abi") = Color.Salmon.ToArgb
                    dtrT("backcolor_sc_banc1") = dtrT("backcolor_sc_abi")
                End If
            End If

            If NTSCInt(dtrT("sc_cab")) <> 0 Then
                dtrRes = ValidaCAB(NTSCStr(dtrT("sc_cab")), NTSCStr(dtrT("sc_abi")))
                If Not (Not dtrRes Is Nothing AndAlso NTSCInt(dtrRes("abcabichk")) <> 1) Then
                    dtrT("backcolor_sc_cab") = Color.Salmon.ToArgb
                    dtrT("backcolor_sc_banc2") = dtrT("backcolor_sc_cab")
                End If
            End If

            ' Any sc_insolu other than 'N', blank included, colours the insoluto cells.
            If NTSCStr(dtrT("sc_insolu")) <> "N" Then
                dtrT("backcolor_sc_insolu") = Color.Orange.ToArgb
                dtrT("backcolor_sc_numratarif") = dtrT("backcolor_sc_insolu")
            End If

            ' se la riga non era modificata, le colonne colore non devono segnarla come modificata
            If oState = DataRowState.Unchanged Then
                dtrT.AcceptChanges()
            End If
            ' bHasChanges goes back to its value on entry, undoing any change made while
            ' colouring.
            bHasChanges = b_HasChanges

        Catch ex As Exception
            ' Colouring errors are written to the error log only, never shown or rethrown, so a
            ' failed lookup cannot stop an edit.
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bNonvalidare = False
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ABI row for a code, first from dttABI and otherwise from the database, adding a
    ''' found row to the cache; it returns Nothing when the code is unknown or on error. Unknown
    ''' codes are not cached, so every check of such a code queries again.
    ''' </summary>
    Public Overridable Function ValidaABI(ByVal strAbi As String) As DataRow
        Try
            Dim dtrRows() As DataRow
            If Not dttABI Is Nothing Then
                dtrRows = dttABI.Select("AbiAbi = " & CStrSQL(strAbi))
                If dtrRows.Length > 0 Then
                    Return dtrRows(0)
                End If
            End If

            Dim dtbAbi As New DataTable
            Dim strDescr As String = ""
            oCldScad.ValCodiceDb(strAbi, strDittaCorrente, "ABI", "N", strDescr, dtbAbi)
            If dtbAbi.Rows.Count > 0 Then
                If dttABI Is Nothing Then
                    ' The first hit copies the whole result table, which gives the cache its
                    ' column structure; later hits append only the first row's values.
                    dttABI = dtbAbi.Copy
                Else
                    dttABI.Rows.Add(dtbAbi.Rows(0).ItemArray)
                End If
                Return dtbAbi.Rows(0)
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same cache scheme for CAB rows, keyed on ABI and CAB together because a CAB is looked up
    ''' within its ABI.
    ''' </summary>
    Public Overridable Function ValidaCAB(ByVal strCAB As String, ByVal strABI As String) As DataRow
        Try
            Dim dtrRows() As DataRow
            If Not dttCAB Is Nothing Then
                dtrRows = dttCAB.Select("AbcAbi = " & CStrSQL(strABI) & " AND AbcCab = " & CStrSQL(strCAB))
                If dtrRows.Length > 0 Then
                    Return dtrRows(0)
                End If
            End If

            Dim dtbCab As New DataTable
            Dim strDescr As String = ""
            oCldScad.ValCodiceDb(strCAB, strDittaCorrente, "CAB", "N", strDescr, dtbCab, strABI)
            If dtbCab.Rows.Count > 0 Then
                If dttCAB Is Nothing Then
                    dttCAB = dtbCab.Copy
                Else
                    dttCAB.Rows.Add(dtbCab.Rows(0).ItemArray)
                End If
                Return dtbCab.Rows(0)
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return Nothing
    End Function
End Class
