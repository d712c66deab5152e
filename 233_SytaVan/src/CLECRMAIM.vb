' Business-entity logic for the TABMAIM table: it creates its data-access objects, loads the table
' into a shared DataSet, adds new rows with the next free code, and checks edits as they happen.
' Init must run before Apri, which stores the company and DataSet used by Nuovo and by every
' column check. Apri attaches BeforeColUpdate to the table's ColumnChanging event. That handler
' skips unchanged values, runs the generic cell check, then calls by reflection any public method
' named BeforeColUpdate_ plus the lowercase column name. Each such method looks the code up and
' writes its description into the matching xx_ column. Every method sends errors through the same
' GestErrorCallThrow choice: throw an NTSException or raise a remote event carrying the message.
Imports SytaVan.CLN__STD
Partial Public Class CLECRMAIM
    Inherits CLE__WORD

#Region "Dichiarazione Variabili"
    ''' <summary>
    ''' Data-access object built by Init; Apri, SetDefaultValue and every code check go through it,
    ''' so it must be set before any of them run.
    ''' </summary>
    Public oCldMaim As CLDCRMAIM
    ''' <summary>
    ''' Built by Init from BDLBMENU, always in-process, since Init passes False and empty server and
    ''' port values for it.
    ''' </summary>
    Public oCldComm As CLDLBMENU
    Public oCleComm As CLELBMENU
    ''' <summary>
    ''' dsShared is the DataSet given to Apri, and its TABMAIM table gets the column handlers.
    ''' bHasChanges is cleared by Apri and set by Nuovo.
    ''' </summary>
    Public dsShared As DataSet, bHasChanges As Boolean = False
    ''' <summary>
    ''' Set by Apri. It becomes the default for codditt and is passed to every ValCodiceDb lookup.
    ''' </summary>
    Public strDittaCorrente As String
    ''' <summary>
    ''' BeforeColUpdate appends "COLUMNNAME;" here each time an edit proposes the value the cell
    ''' already holds, e.g. "TB_OPCODART;".
    ''' </summary>
    Public strPrevCelValue As String = ""
    ''' <summary>
    ''' strActLog comes from the ScriviActlog setting read in SetDefaultValue, and the other three
    ''' are fixed values set there.
    ''' </summary>
    Public strActLog As String = "", strActLogProg As String = "", strActLogNomOggLog As String = "", strActLogDesLog As String = ""


    Public lCodorgaOperat As Integer

    Public strNomesottocartella As String
    Public strNomesottocartellaIn As String
    Public strCartella_per_documenti As String

    'stampe whiz
    Public bStawGeneraOpportunMaim As Boolean
    Public bStawGeneraCractMaim As Boolean
    Public lModuliDittaDittMaim As Integer
    Public lModuliExtDittaDittMaim As Integer
    Public lModuliSupDittaDittMaim As Integer
    Public bStawckRuolodestMaim As Boolean
    Public bStawckDestconruoloMaim As Boolean
    Public bStawScriviCractMaim As Boolean

    'invio skebby molteplici
    Public strSendTipoMaim As String = ""
    Public strDtElabMaim As String
    Public dtStswDataElab As DateTime
    Public strCodLSel As String

    'Ricerca rapida
    Public strQuery As String = ""
    Public strSelectEx As String = ""

    Public strElseTipocl As String
    Public bGestAnaExtAnagra As Boolean
    Public bGestAnaExtLeads As Boolean
    Public lElseCodorgaOperat As Integer

    'Gestione accessi semplificata
    Public bIsCRMUser As Boolean = False
    Public bAmm As Boolean = False
    Public strAccvis As String = ""
    Public strAccmod As String = ""
    Public strRegvis As String = ""
    Public strRegmod As String = ""
    Public bAccvis As Boolean = True
    Public bAccmod As Boolean = True
    Public bModuloCRM As Boolean
    Public bAccessiamministr As Boolean
    Public strPath As String = ""

    ''' <summary>
    ''' Returned unchanged by the read-only properties below.
    ''' </summary>
    Private Moduli_P As Integer = 4
    Private ModuliExt_P As Integer = 32
    Private ModuliSup_P As Integer = 8
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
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

    ''' <summary>
    ''' GestisciEventiEntity reads dsWmai from this object when an APRIWMAI_: event arrives, so it
    ''' must be assigned before such an event.
    ''' </summary>
    Public oSend As CLE__SEND

    ''' <summary>
    ''' Holds the EMAILS table of oSend.dsWmai after an APRIWMAI_: event.
    ''' </summary>
    Public dttWmai As DataTable

    Public bMai2HasChanges As Boolean
    Public dsMai2Shared As DataSet
    Public lCodMaim As Integer = 0
    Private strMai2PrevCelValue As String = ""

    ''' <summary>
    ''' TipoEvento may join several events with "|", and each segment is matched on its first 10
    ''' characters. For example, "APRIWMAI_:x|OTHER" matches in its first segment. Whatever matches,
    ''' the event is then forwarded unchanged through ThrowRemoteEvent.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Dim ArrTpevent() As String = e.TipoEvento.Split("|"c)
            Dim J As Integer
            Dim objStr As String
            ' The length test is on the whole string, so a TipoEvento shorter than 10 characters
            ' skips matching but is still forwarded.
            If e.TipoEvento.Length >= 10 Then
                For J = 0 To ArrTpevent.Length - 1
                    objStr = ArrTpevent(J).Substring(0, 10)
                    Select Case objStr
                        Case "APRIWMAI_:"
                            dttWmai = oSend.dsWmai.Tables("EMAILS")
                    End Select
                Next
            End If
            ThrowRemoteEvent(e)
        Catch ex As Exception
            ' GestErrorCallThrow picks the error route: rethrow as NTSException, or report the
            ' message as a remote event and carry on. The same pattern recurs in every method
            ' here.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Base initialisation runs first because the data objects are created from oApp paths. On
    ''' either failure a translated message is raised and False is returned, leaving later objects
    ''' unset, so callers must check the result.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScript As INT__SCRIPT, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        MyBase.Init(App, oScript, bRemoting, strRemoteServer, strRemotePort)
        Dim strErr As String = ""
        Dim o As Object = Nothing
        ' The main data object honours the remoting settings passed in, unlike the second one
        ' below.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECRMAIM", "BDCRMAIM", o, strErr, bRemoting, strRemoteServer, strRemotePort) Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128256806042956000, "ERRORE in fase di creazione Dal:") & vbNewLine & strErr))
            Return False
        End If
        oCldMaim = CType(o, CLDCRMAIM)

        ' The data object needs oApp before it can run any query.
        oCldMaim.Init(oApp)

        Dim oComm As Object = Nothing
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECRMAIM", "BDLBMENU", oComm, strErr, False, "", "") Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791221379062500, "ERRORE in fase di creazione BDLBMENU:") & vbNewLine & strErr))
            Return False
        End If
        oCldComm = CType(oComm, CLDLBMENU)
        oCldComm.Init(oApp)
        Return True
    End Function

    ''' <summary>
    ''' Depends on Apri having set dsShared. Besides the code, the new row gets today's date, a
    ''' 01/01/1900 planned date and the text "00,00" as its planned time.
    ''' </summary>
    Public Overridable Sub Nuovo()
        Try
            ' The row is added before its code is set, so it is the last row when read back.
            dsShared.Tables("TABMAIM").Rows.Add(dsShared.Tables("TABMAIM").NewRow)
            bHasChanges = True
            Dim row As DataRow = dsShared.Tables("TABMAIM").Rows(dsShared.Tables("TABMAIM").Rows.Count - 1)
            ' When the new row is the only one, it gets code 1. Otherwise the rows are sorted by
            ' tb_codmaim descending. The new row has no code yet, so a coded row comes first.
            If dsShared.Tables("TABMAIM").Rows.Count > 1 Then
                Dim dtrOrd() As DataRow = dsShared.Tables("TABMAIM").Select(Nothing, "tb_codmaim DESC")
                ' The new code is one more than the highest code among the rows. For example, with
                ' rows coded 7 and 3, the new row gets 8.
                row("tb_codmaim") = CLN__STD.NTSCInt(dtrOrd(0).Item("tb_codmaim").ToString) + 1
            Else
                row("tb_codmaim") = 1
            End If
            ' Stored as a short date string in the current culture.
            row("tb_dataaz") = Now.ToShortDateString
            row("tb_cadataprev") = CLN__STD.IntSetDate("01/01/1900")
            row("tb_caoraprev") = "00,00"
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns False without touching dsShared when GetTabmaim fails. If an error is reported
    ''' instead of rethrown, the function also ends with False, its default value.
    ''' </summary>
    Public Overridable Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim blnRet As Boolean = False
        Try
            strDittaCorrente = strDitta
            blnRet = oCldMaim.GetTabmaim(strDitta, ds)
            If Not blnRet Then
                Return False
            End If
            ' Database defaults are applied first so that SetDefaultValue below can override
            ' codditt, tb_opnomitt and tb_cadataprev.
            oCldMaim.SetTableDefaultValueFromDB("TABMAIM", ds)
            SetDefaultValue(ds)
            dsShared = ds
            ' Handlers are attached only after the defaults are in place and the data is loaded,
            ' so loading itself triggers no column checks.
            AddHandler dsShared.Tables("TABMAIM").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("TABMAIM").ColumnChanged, AddressOf AfterColUpdate
            ' Cleared last, so a freshly opened table counts as unchanged.
            bHasChanges = False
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
    ''' Uses strDittaCorrente, so it must run after Apri stores the company.
    ''' </summary>
    Public Overridable Sub SetDefaultValue(ByRef ds As DataSet)
        Dim strErr As String = ""
        Try
            ' The setting defaults to "0". A value of " " means no explicit choice, and then the
            ' application flag decides: "-1" when ScriviActlogD is on, otherwise " " stays.
            strActLog = oCldMaim.GetSettingBus("BSCRMAIM", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
            If strActLog = " " Then
                If oApp.ScriviActlogD Then strActLog = "-1"
            End If
            strActLogProg = "BSCRMAIM"
            strActLogNomOggLog = "tabmaim"
            strActLogDesLog = oApp.Tr(Me, 128058229647869287, "dati relativi alla forma di pagamento")
            ds.Tables("TABMAIM").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("TABMAIM").Columns("tb_opnomitt").DefaultValue = oApp.User.Nome
            ds.Tables("TABMAIM").Columns("tb_cadataprev").DefaultValue = CLN__STD.IntSetDate("01/01/1900")
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
#End Region

#Region "Gestione eventi colonna"
    ''' <summary>
    ''' A matching method must be public and named in lowercase, because GetMethod matches the exact
    ''' name. Column TB_OPCODART therefore reaches BeforeColUpdate_tb_opcodart, while columns with
    ''' no such method get only the generic check.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Try
            ' Compares as strings, so an edit that leaves the text unchanged stops here, after
            ' recording the column name, and runs no checks.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= (e.Column.ColumnName.ToUpper & ";")
                Exit Sub
            End If
            ' A failed generic check becomes an NTSException, which the Catch below handles, so
            ' the column-specific method is not reached.
            If Not CLN__STD.CheckCellaShort(e, strErr) Then Throw New NTSException(strErr)
            Dim strEvento As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower

            Dim mi As System.Reflection.MethodInfo = Me.GetType().GetMethod(strEvento)
            If Not mi Is Nothing Then mi.Invoke(Me, New Object() {sender, e})
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Lookup pattern shared by the methods below. An empty value clears the description column.
    ''' Otherwise ValCodiceDb searches the code in its table, and on success strErr carries the
    ''' description text written to the xx_ column. On failure ProposedValue is reset to the current
    ''' value, so the edit has no effect, and a message is raised.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_opcodart(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Try
            If NTSCStr(e.ProposedValue) = "" Then
                ' Writing the xx_ column raises ColumnChanging again for that column. With no
                ' BeforeColUpdate_xx_ method, it gets only the generic checks.
                e.Row("xx_opcodart") = ""
            Else
                ' "S" is passed here, and for TABRUAZ, where the column is tested as a string; the
                ' numeric columns below pass "N".
                If oCldMaim.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ARTICO", "S", strErr, Nothing, "", "", "") = False Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222113906250, "Codice articolo inesistente.")))
                Else
                    e.Row("xx_opcodart") = strErr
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
    Public Overridable Sub BeforeColUpdate_tb_opcodtopp(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Try
            ' Numeric code: 0, or any value NTSCInt turns into 0, counts as empty.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_opcodtopp") = ""
            Else
                If oCldMaim.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABTOPP", "N", strErr, Nothing, "", "", "") = False Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128904819533173081, "Codice tipo opportunità inesistente.")))
                Else
                    e.Row("xx_opcodtopp") = strErr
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
    ''' <summary>
    ''' Same lookup pattern against TABPERV.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_opcodperv(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_opcodperv") = ""
            Else
                If oCldMaim.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABPERV", "N", strErr, Nothing, "", "", "") = False Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128904820979061145, "Codice modalità di acquisizione inesistente.")))
                Else
                    e.Row("xx_opcodperv") = strErr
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
    ''' <summary>
    ''' Same lookup pattern against TABCAMP.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_opcodcamp(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_opcodcamp") = ""
            Else
                If oCldMaim.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAMP", "N", strErr, Nothing, "", "", "") = False Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128904821405616853, "Codice campagna commerciale inesistente.")))
                Else
                    e.Row("xx_opcodcamp") = strErr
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
    ''' <summary>
    ''' Same lookup pattern against TABTACO.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_cacodtaco(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_cacodtaco") = ""
            Else
                If oCldMaim.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABTACO", "N", strErr, Nothing, "", "", "") = False Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128904963199106811, "Codice tipo attività/contatto inesistente.")))
                Else
                    e.Row("xx_cacodtaco") = strErr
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
    ''' <summary>
    ''' Only a single space counts as empty here. "*" is accepted without lookup and gets fixed
    ''' description text, and any other value is looked up in TABRUAZ.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_codruaz(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Try
            If NTSCStr(e.ProposedValue) = " " Then
                e.Row("xx_codruaz") = ""
            Else
                If NTSCStr(e.ProposedValue) = "*" Then
                    e.Row("xx_codruaz") = "Tutti i ruoli presenti"
                Else
                    If oCldMaim.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABRUAZ", "S", strErr, Nothing, "", "", "") = False Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128904822224079397, "Codice ruolo aziendale inesistente.")))
                    Else
                        e.Row("xx_codruaz") = strErr
                    End If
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
    ''' <summary>
    ''' After a successful lookup, access is checked as well: a CERCAACCE: event is raised and
    ''' bAccvis is read straight after. If that leaves it False, the edit is reverted and a warning
    ''' raised. Otherwise the description is stored.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_codlsel(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codlsel") = ""
            Else
                If oCldMaim.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABLSEL", "N", strErr, Nothing, "", "", "") = False Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128904963300901077, "Codice lista selezionata inesistente.")))
                Else
                    ThrowRemoteEvent(New NTSEventArgs("CERCAACCE:", ""))
                    ' bAccvis starts True and is not reset here, so the result reflects whatever
                    ' the CERCAACCE: handling last left in it.
                    If bAccvis = False Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128970734163589386, "Attenzione! L'operatore non può accedere alla lista selezionata")))
                    Else
                        e.Row("xx_codlsel") = strErr
                    End If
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

#End Region

End Class
