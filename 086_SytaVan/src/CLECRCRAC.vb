
''' <summary>
''' Business logic for an activity card: a header row (table named by strNomeTabella, renamed to
''' CRACT for saving) and a grid of involved operators in CRACTOPP, both held in dsShared. ApriCract
''' must run first, because it fills dsShared and attaches the ColumnChanging/ColumnChanged
''' handlers. Those handlers dispatch by reflection to per-column methods that validate codes, fill
''' description columns and keep header and grid status, dates and times in step. Times are edited
''' in xx_/xxo_ columns, as hours with minutes in the two decimals, and converted to and from the
''' stored ca_/cap_ columns on load and save. Salva runs TestPreSalva, lets VerificaModifiche build
''' notification rows in dttEmail by comparing the grid with the dttOppClone snapshot, then hands
''' dsShared to oCldCrac.SaveData.
''' </summary>
Public Class CLECRCRAC
    Inherits CLE__BASE

    ''' <summary>
    ''' The six Moduli values are fixed at field initialisation and exposed read-only; no method in
    ''' this class changes them.
    ''' </summary>
    Private Moduli_P As Integer = &H3FFFFFFF
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Private ModuliExt_P As Integer = &H3FFFFFFF
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Private ModuliSup_P As Integer = &H3FFFFFFF
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Private ModuliSupExt_P As Integer = &H0
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Private ModuliPtn_P As Integer = &H0
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Private ModuliPtnExt_P As Integer = &H0
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        ' The data-layer name is swapped before MyBase.Init runs, so that ocldBase, read right
        ' after, can be cast to CLDCRCRAC; a name already set to something other than BD__BASE is
        ' kept.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDCRCRAC"
        End If

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' CType throws InvalidCastException if ocldBase is not a CLDCRCRAC; the typed reference
        ' kept in oCldCrac serves every data call in this class.
        oCldCrac = CType(MyBase.ocldBase, CLDCRCRAC)

        oCldCrac.Init(oApp)

        Return True
    End Function

    ''' <summary>
    ''' Restricts which activity types BeforeColUpdate_ca_codtaco accepts: "T" allows any, "E"
    ''' refuses types whose tb_prevcons is "S", and "D" requires that value.
    ''' </summary>
    Public strSoloTipoAttivita As String = "T"
    ''' <summary>
    ''' Preset start date, time and duration, used by the codtaco and status handlers in place of
    ''' the current clock; the IntSetDate("01/01/1900") value means no preset.
    ''' </summary>
    Public strDataStart As String = CLN__STD.IntSetDate("01/01/1900")
    Public dtOraStart As Decimal = 0
    Public dDurata As Decimal = 0
    Public oCldCrac As CLDCRCRAC

    ''' <summary>
    ''' Rebuilt by VerificaModifiche on each save, with one row per notification (Titolo, Messaggio,
    ''' Destinatari, Notifica); strLog collects a line for each operator whose address was not
    ''' found.
    ''' </summary>
    Public dttEmail As New DataTable
    Public strLog As String

    ''' <summary>
    ''' Copy of the operator grid taken at load and after each successful save; VerificaModifiche
    ''' compares the current grid with it to find operators added, removed or already done.
    ''' </summary>
    Public dttOppClone As New DataTable
    ''' <summary>
    ''' When non-zero, Nuovo uses this as the activity code instead of drawing a new number; Salva
    ''' resets it to 0 after saving.
    ''' </summary>
    Public lCodCract As Integer
    Public bUsaLeadApertura As Boolean = False
    ''' <summary>
    ''' When True, TestPreSalva lets an activity be saved without a lead code.
    ''' </summary>
    Public bNoCrm As Boolean = False

    Public Overridable Function ApriCract(ByVal strDitta As String, ByVal lCodcract As Integer, ByRef ds As DataSet) As Boolean

        ' Loads the activity into ds, fills defaults and the edit-only columns, then adopts ds as
        ' dsShared and attaches the column handlers. Returns False if GetData or the table rename
        ' fails, or when an error is reported as an event rather than thrown.
        Dim bRitorno As Boolean = False
        Dim PrevOraTmp As New DataTable

        Try

            strDittaCorrente = strDitta

            If Not oCldCrac.GetData(strDittaCorrente, lCodcract, ds) Then
                Return False
            End If

            ' Column defaults are first taken from the database, and SetDefaultValue then
            ' overrides some of them, so these calls must stay in this order.
            ocldBase.SetTableDefaultValueFromDB("CRACT", ds)
            ocldBase.SetTableDefaultValueFromDB("CRACTOPP", ds)

            Me.SetDefaultValue(ds)

            '*** Assume che il DB e' sporco per tabelle a nome dinamico
            If strNomeTabella <> "CRACT" Then
                ' GetData returns the header as CRACT; when the card works under another table
                ' name it is renamed so that every handler can reach it as strNomeTabella. Salva
                ' renames it back around the save.
                If Not CLN__STD.CambiaPrefissoCampiDatatable(ds.Tables("CRACT"), "CRACT", strNomeTabella, "ca_", "ca_") Then
                    Return False
                End If
            End If

            ' The xx_ columns hold the editable form of the stored times, hours with minutes in
            ' the two decimals as CheckOreMinuti reads them; TestPreSalva converts them back with
            ' ConvOra60Ora100.
            For Each dr As DataRow In ds.Tables(strNomeTabella).Rows
                dr("xx_oraprev") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dr("ca_oraprev")))
                dr("xx_temppr") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dr("ca_temppr")))
                dr("xx_oraes") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dr("ca_oraes")))
            Next


            ' The grid gets the same treatment for its execution time and duration, plus a display
            ' name for each operator.
            For Each dr As DataRow In ds.Tables("CRACTOPP").Rows
                dr("xxo_oraes") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dr("cap_oraes")))
                dr("xxo_tempes") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dr("cap_tempes")))

                ' The same PrevOraTmp table is reused for every row; xxo_nomeoperatore is filled
                ' only when the lookup leaves rows in it.
                Me.oCldCrac.ValCodiceDb(CLN__STD.NTSCStr(dr("cap_opcrmincpr")), strDittaCorrente, "OPERAT", "S", "", PrevOraTmp, "", "", "")

                If PrevOraTmp.Rows.Count > 0 Then
                    dr("xxo_nomeoperatore") = (CLN__STD.NTSCStr(PrevOraTmp.Rows(0).Item("opDescont")) & " " & CLN__STD.NTSCStr(PrevOraTmp.Rows(0).Item("opDescont2"))).Trim
                End If



            Next

            ' AcceptChanges marks the computed columns as unchanged, so opening a card leaves no
            ' pending edits; the handlers are attached afterwards, so none of the loading writes
            ' above fire them.
            ds.AcceptChanges()
            dsShared = ds

            ' Snapshot of the operators as loaded, the baseline that VerificaModifiche compares
            ' against.
            dttOppClone = dsShared.Tables("CRACTOPP").Copy

            AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf AfterColUpdate
            AddHandler dsShared.Tables("CRACTOPP").ColumnChanging, AddressOf BeforeColUpdateOpp
            AddHandler dsShared.Tables("CRACTOPP").ColumnChanged, AddressOf AfterColUpdateOpp

            ' A freshly opened card counts as unchanged until a handler sets the flag.
            bHasChanges = False

            bRitorno = True

        Catch ex As Exception
            ' GestErrorCallThrow chooses between rethrowing to the caller and reporting through a
            ' remote event; in the second case bRitorno stays False and is returned.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try

        Return bRitorno

    End Function

    Public Overrides Sub Nuovo()

        ' Adds a blank header row and one operator row to the dsShared loaded by ApriCract, whose
        ' handlers then see every write below. The code is written to Rows(0), so the header table
        ' is expected to be empty beforehand.
        Dim lTmp As Integer = 0

        Try

            dsShared.Tables(strNomeTabella).Rows.Add(dsShared.Tables(strNomeTabella).NewRow)

            If lCodCract = 0 Then
                ' With no preset code, the number read with LegNuma under series "C7" is passed to
                ' AggNuma, and the value AggNuma returns becomes the activity code.
                lTmp = MyBase.ocldBase.LegNuma(strDittaCorrente, "C7", " ", 0, True)

                lTmp = MyBase.ocldBase.AggNuma(strDittaCorrente, "C7", " ", 0, lTmp, True, False, "", Nothing)
            Else
                lTmp = lCodCract
            End If

            dsShared.Tables(strNomeTabella).Rows(0)("ca_codcrac") = lTmp

            ' After Clear and Add the grid holds one row, which takes the header owner;
            ' SetDefaultValue makes the owner default to the user name in upper case.
            dsShared.Tables("CRACTOPP").Clear()
            dsShared.Tables("CRACTOPP").Rows.Add(dsShared.Tables("CRACTOPP").NewRow)
            If dsShared.Tables("CRACTOPP").Rows.Count = 1 Then
                dsShared.Tables("CRACTOPP").Rows(0)("cap_opcrmincpr") = dsShared.Tables(strNomeTabella).Rows(0)("ca_opnomeinc")
            End If


            ' A new card counts as changed even before the user types anything.
            bHasChanges = True

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    Public Overrides Sub SetDefaultValue(ByRef ds As System.Data.DataSet)

        Try

            ' The single-space result is treated as "option not set", and in that case
            ' oApp.ScriviActlogD switches logging on with "-1". The four strActLog values are
            ' handed to SaveData on every save.
            strActLog = ocldBase.GetSettingBus("BSCRCRAC", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
            If strActLog = " " Then
                If oApp.ScriviActlogD Then
                    strActLog = "-1"
                End If
            End If
            strActLogProg = "BSCRCRAC"
            strActLogNomOggLog = "CRACT"
            strActLogDesLog = oApp.Tr(Me, 128908414616302340, "Gestione attività")


            ' Defaults for new rows: the current company, the user name in upper case as author
            ' and owner, the timestamp, the 1900 sentinel dates, zero times and status "D".
            ds.Tables("CRACT").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("CRACT").Columns("ca_opnome").DefaultValue = oApp.User.Nome.ToUpper
            ds.Tables("CRACT").Columns("ca_opnomeinc").DefaultValue = oApp.User.Nome.ToUpper
            ds.Tables("CRACT").Columns("ca_ultagg").DefaultValue = Date.Now

            ds.Tables("CRACT").Columns("ca_servdtua").DefaultValue = CLN__STD.IntSetDate("01/01/1900")
            ds.Tables("CRACT").Columns("ca_clirdtua").DefaultValue = CLN__STD.IntSetDate("01/01/1900")
            ds.Tables("CRACT").Columns("xx_oraprev").DefaultValue = 0
            ds.Tables("CRACT").Columns("xx_temppr").DefaultValue = 0
            ds.Tables("CRACT").Columns("xx_oraes").DefaultValue = 0
            ds.Tables("CRACT").Columns("ca_status").DefaultValue = "D"
            ds.Tables("CRACTOPP").Columns("xxo_tempes").DefaultValue = 0
            ds.Tables("CRACTOPP").Columns("xxo_oraes").DefaultValue = 0

            ds.Tables("CRACTOPP").Columns("codditt").DefaultValue = strDittaCorrente
            ' A single-space operator counts as blank after Trim, so TestPreSalva refuses a grid
            ' row left with it.
            ds.Tables("CRACTOPP").Columns("cap_opcrmincpr").DefaultValue = " "

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try

    End Sub

    '********************************************************************************
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        ' Header ColumnChanging handler. A proposed value equal to the current one only records
        ' the column in strPrevCelValue, which tells AfterColUpdate to skip it. Otherwise the cell
        ' is checked with CheckCellaShort, and BeforeColUpdate_ followed by the lower-case column
        ' name is called by reflection if such a method exists.
        Dim strErrore As String = ""
        Dim mi As System.Reflection.MethodInfo
        Dim cmp As String
        Dim MethodParams(1) As Object


        Try

            ' Example: retyping ca_oggetto unchanged appends "CA_OGGETTO;" and nothing else runs;
            ' AfterColUpdate then removes that entry.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Try
            End If


            ' A failed CheckCellaShort is thrown into the Catch below, which either rethrows it or
            ' reports it as an event.
            If Not CLN__STD.CheckCellaShort(e, strErrore) Then
                Throw New NTSException(oApp.Tr(Me, 128911022230514140, strErrore))
            End If

            cmp = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            ' GetMethod finds public methods only and matches the name case-sensitively, so
            ' per-column handlers must be Public with the column part in lower case. An overloaded
            ' name makes GetMethod throw AmbiguousMatchException. GetType returns the runtime
            ' type, so derived classes can add or override handlers.
            mi = Me.GetType.GetMethod(cmp)
            If Not mi Is Nothing Then
                MethodParams(0) = sender
                MethodParams(1) = e
                ' Inside ColumnChanging a handler may rewrite e.ProposedValue, and that value is
                ' what the row then stores; the handlers below reject input this way.
                mi.Invoke(Me, MethodParams)
            End If

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    '*** Sotto routine del pre-update specifiche per ogni campo
    '********************************************************************************
    Public Overridable Sub BeforeColUpdate_ca_codlead(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        ' Clearing the lead (0) blanks its description and resets the opportunity, which must
        ' belong to the activity's lead. Writing ca_codoppo re-enters the handlers, so
        ' BeforeColUpdate_ca_codoppo clears xx_codoppo as well.
        Dim strErrore As String = ""
        Dim lTmp As Integer = 0

        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codlead") = ""
                e.Row("ca_codoppo") = 0
                Return
            End If

            If Not Me.oCldCrac.ValCodiceDb(CLN__STD.NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "LEADS", "N", strErrore, Nothing, "", "", "") Then
                '*** Valore non trovato
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909316798247110, "Codice lead inesistente")))
                ' Rejection keeps the current lead by writing it back into the proposed value.
                e.ProposedValue = e.Row("ca_codlead")
            Else
                ' The text returned through strErrore is stored as the lead description, and any
                ' opportunity chosen for the previous lead is dropped.
                e.Row("xx_codlead") = strErrore
                e.Row("ca_codoppo") = 0
            End If

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    '********************************************************************************
    Public Overridable Sub BeforeColUpdate_ca_codoppo(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        ' Validates an opportunity code and checks, on the row ValCodiceDb returns in ds, that its
        ' op_codlead matches the activity's ca_codlead; a lead must therefore be set before an
        ' opportunity can be accepted.
        Dim strErrore As String = ""
        Dim ds As New DataTable

        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codoppo") = ""
                Exit Try
            End If

            If Not Me.oCldCrac.ValCodiceDb(CLN__STD.NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "OPPORTUN", "N", strErrore, ds, "", "", "") Then
                '*** Valore non trovato
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909312071508625, "Codice opportunità inesistente")))
                e.ProposedValue = e.Row("ca_codoppo")
            Else

                ' Example: activity lead 12 and an opportunity owned by lead 15: the message is
                ' raised and the proposed value is set back to the column's current value.
                If CLN__STD.NTSCInt(ds.Rows(0).Item("op_codlead")) <> CLN__STD.NTSCInt(e.Row("ca_codlead")) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129034386725605469, "Codice opportunità |" & CLN__STD.NTSCInt(e.ProposedValue).ToString & "| intestata ad un lead diverso dall'intestatario dell'attività")))
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                Else
                    e.Row("xx_codoppo") = strErrore
                End If


            End If

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub
    Public Overridable Sub BeforeColUpdate_ca_codcamp(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErrore As String = ""
        Dim lTmp As Integer = 0

        Try
            ' Same pattern for the campaign against TABCAMP: 0 clears the description, an unknown
            ' code keeps the previous one, and a valid code stores the returned text in
            ' xx_codcamp.
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codcamp") = ""
                Return
            End If

            If Not Me.oCldCrac.ValCodiceDb(CLN__STD.NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "TABCAMP", "N", strErrore, Nothing, "", "", "") Then
                '*** Valore non trovato
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130033265748537842, "Codice campagna inesistente")))
                e.ProposedValue = e.Row("ca_codcamp")
            Else
                e.Row("xx_codcamp") = strErrore
            End If

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    '********************************************************************************
    Public Overridable Sub BeforeColUpdate_ca_codtaco(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        '*** Aggiunta del 18/02/2012
        Dim strErrore As String = ""
        ' Validates the activity type, applies the strSoloTipoAttivita restriction, then sets
        ' status and date defaults from the type's tb_prevcons: "S" makes the activity "D" with a
        ' planned date, any other value makes it "E" with an execution date. The Finally clears
        ' the lookup table on every path.
        Dim ds As New DataTable
        Dim bEseguita As Boolean

        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codtaco") = ""
                Exit Try
            End If

            ' The row ValCodiceDb returns in ds supplies tb_prevcons for every decision below.
            If Not Me.oCldCrac.ValCodiceDb(CLN__STD.NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "TABTACO", "N", strErrore, ds, "", "", "") Then
                '*** Valore non trovato
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909313596655150, "Codice tipo attività inesistente")))
                e.ProposedValue = e.Row("ca_codtaco")
            Else
                '*** Verifica della tipolog previsione
                '*** S = Previsionale
                If strSoloTipoAttivita <> "T" Then

                    ' Example: with strSoloTipoAttivita "E" a type with tb_prevcons "S" is
                    ' refused; with "D" a type with any other value is refused. Either refusal
                    ' sets the code to 0 and blanks the description.
                    bEseguita = CLN__STD.NTSCStr(ds.Rows(0).Item("tb_prevcons")) = "S" And strSoloTipoAttivita = "E"

                    If bEseguita Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128923098448844015, "Il tipo attività/contatto indicato NON può essere di tipo 'Previsionale'.")))
                        e.ProposedValue = 0    ' annulla
                        e.Row("xx_codtaco") = ""
                        Return
                    End If

                    bEseguita = CLN__STD.NTSCStr(ds.Rows(0).Item("tb_prevcons")) <> "S" And strSoloTipoAttivita = "D"

                    If bEseguita Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128923099776014930, "Il tipo attività/contatto indicato DEVE essere di tipo 'Previsionale'.")))
                        e.ProposedValue = 0    ' annulla
                        e.Row("xx_codtaco") = ""
                        Return
                    End If

                End If

                e.Row("xx_codtaco") = strErrore

                '*** Controllo della tipologia previsione
                '*** Se la tipologia è previsionale imposto una serie
                '*** di default su status e date
                If CLN__STD.NTSCStr(ds.Rows(0).Item("tb_prevcons")) = "S" Then

                    ' Writing ca_status re-enters the column handlers; when the status really
                    ' changes, AfterColUpdate_ca_status also resets the grid rows.
                    e.Row("ca_status") = "D"    ' da eseguire

                    ' A planned date already present is kept. An empty one gets the preset start,
                    ' or else today with the time as hour plus minutes/100 (14:35 gives 14.35).
                    If CLN__STD.NTSCStr(e.Row("ca_dataprev")) = "" Then
                        If strDataStart <> CLN__STD.IntSetDate("01/01/1900") Then
                            e.Row("ca_dataprev") = CLN__STD.NTSCDate(strDataStart)
                            e.Row("xx_oraprev") = dtOraStart
                            e.Row("xx_temppr") = dDurata
                        Else
                            e.Row("ca_dataprev") = Date.Now.ToShortDateString
                            e.Row("xx_oraprev") = Date.Now.Hour + (Date.Now.Minute / 100)
                        End If
                    End If
                Else
                    ' Other types are executed activities, so the planned date and times are
                    ' cleared. When this write moves the status to "E", AfterColUpdate_ca_status
                    ' fills ca_dataes first, so the blank check below finds a date and keeps it.
                    e.Row("ca_status") = "E"
                    e.Row("ca_dataprev") = DBNull.Value
                    e.Row("xx_oraprev") = 0
                    e.Row("xx_temppr") = 0

                    If CLN__STD.NTSCStr(e.Row("ca_dataes")) = "" Then
                        If strDataStart <> CLN__STD.IntSetDate("01/01/1900") Then
                            e.Row("ca_dataes") = CLN__STD.NTSCDate(strDataStart)
                            e.Row("xx_oraes") = dtOraStart
                        Else
                            e.Row("ca_dataes") = Date.Now.ToShortDateString
                            e.Row("xx_oraes") = Date.Now.Hour + (Date.Now.Minute / 100)
                        End If
                    End If


                End If
            End If

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        Finally
            ds.Clear()
        End Try


    End Sub

    ''' <summary>
    ''' Validates the owner operator after upper-casing it; a blank value is accepted as is and left
    ''' for TestPreSalva to refuse. When the grid has a single row still assigned to the previous
    ''' owner, that row follows the new owner.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_ca_opnomeinc(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErrore As String = ""
        Dim lTmp As Integer = 0

        Try

            If CLN__STD.NTSCStr(e.ProposedValue).Trim = "" Then
                Exit Try
            End If

            ' Upper-casing comes before the lookup, so the stored value and the grid comparison
            ' below use upper case.
            e.ProposedValue = (CLN__STD.NTSCStr(e.ProposedValue)).ToUpper

            If Not Me.oCldCrac.ValCodiceDb(CLN__STD.NTSCStr(e.ProposedValue), strDittaCorrente, "OPERAT", "S", strErrore, Nothing, "", "", "") Then
                '*** Valore non trovato
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128911056406910695, "Codice proprietario inesistente")))
                ' An unknown operator keeps the previous owner, and the grid is left untouched.
                e.ProposedValue = e.Row("ca_opnomeinc")
                Exit Try
            End If
            '*** Aggiorna anche l'operatore di riga quando
            '*** solo una riga è presente nella grid
            '*** verifica aggiunta la condizione che i due operatori siano uguali

            If dsShared.Tables("CRACTOPP").Rows.Count = 1 Then
                ' Example: owner OP1 with one grid row OP1, changed to OP2, moves the row to OP2;
                ' a single row for OP3 is left alone. e.Row still holds the old owner during
                ' ColumnChanging, which is what makes this comparison work.
                If CLN__STD.NTSCStr(dsShared.Tables("CRACTOPP").Rows(0)("cap_opcrmincpr")).ToUpper = CLN__STD.NTSCStr(e.Row("ca_opnomeinc")).ToUpper Then
                    dsShared.Tables("CRACTOPP").Rows(0)("cap_opcrmincpr") = e.ProposedValue
                    ' The grid write goes through BeforeColUpdateOpp and its operator check;
                    ' AcceptChanges then clears the grid's pending state.
                    dsShared.Tables("CRACTOPP").AcceptChanges()
                End If
            End If


        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub
    '********************************************************************************
    Public Overridable Sub BeforeColUpdate_xx_oraprev(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        ' A planned time must be a clock time (hour 0-23, minutes 0-59); CheckOreMinuti raises its
        ' own message, and an invalid value is replaced with 0.
        Dim strErrore As String = ""

        Try
            If Not Me.CheckOreMinuti(CLN__STD.NTSCDec(e.ProposedValue), True) Then
                e.ProposedValue = 0
            End If

        Catch ex As Exception
            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    '********************************************************************************
    Public Overridable Sub BeforeColUpdate_xx_temppr(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        ' Durations are checked without the 23-hour cap: 26.30 passes, while 26.75 fails on the
        ' minutes and becomes 0.
        Dim strErrore As String = ""

        Try
            If Not Me.CheckOreMinuti(CLN__STD.NTSCDec(e.ProposedValue), False) Then
                e.ProposedValue = 0
            End If

        Catch ex As Exception
            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub
    ''' <summary>
    ''' For an executed activity, moving the execution date also moves every grid row that had the
    ''' old date and time. The time is passed as both old and new, so only the date changes.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_ca_dataes(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If e.Row.Item("ca_status").ToString = "E" Then

                AggiornaTempiCractOpp(e.Row.Item("ca_dataes"), e.ProposedValue, e.Row.Item("xx_oraes"), e.Row.Item("xx_oraes"))
            End If

        Catch ex As Exception
            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    '********************************************************************************
    Public Overridable Sub BeforeColUpdate_xx_oraes(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        ' An invalid time becomes 0 and the grid is not touched. Otherwise, for an executed
        ' activity, the grid rows that had the old date and time move to the new time; the date is
        ' passed as both old and new.
        Dim strErrore As String = ""

        Try
            If Not Me.CheckOreMinuti(CLN__STD.NTSCDec(e.ProposedValue), True) Then
                e.ProposedValue = 0
                Exit Try
            End If

            If e.Row.Item("ca_status").ToString = "E" Then

                AggiornaTempiCractOpp(e.Row.Item("ca_dataes"), e.Row.Item("ca_dataes"), e.Row.Item("xx_oraes"), e.ProposedValue)
            End If

        Catch ex As Exception
            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub
    '********************************************************************************
    Public Overridable Sub BeforeColUpdate_ca_tdserie(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErrore As String = ""

        Try
            ' TestSerieMaxLen returns the value to store, and the proposed value is replaced only
            ' when it differs.
            strErrore = CLN__STD.TestSerieMaxLen(CLN__STD.NTSCStr(e.ProposedValue), False)

            If strErrore <> CLN__STD.NTSCStr(e.ProposedValue) Then
                e.ProposedValue = strErrore
            End If
        Catch ex As Exception
            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    '********************************************************************************
    Public Overridable Sub BeforeColUpdate_ca_organig(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        ' Checks that the contact exists in ORGANIG and belongs to the activity's lead (og_codlead
        ' = ca_codlead), then shows its two description parts joined and trimmed. Existence is
        ' judged by the rows left in ds, not by ValCodiceDb's return value.
        Dim strErrore As String = ""
        Dim ds As New DataTable
        Dim bEseguita As Boolean

        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_organig") = ""
                Exit Try
            End If

            Me.oCldCrac.ValCodiceDb(CLN__STD.NTSCStr(e.ProposedValue), strDittaCorrente, "ORGANIG", "S", "", ds, "", "", "")

            If ds.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130474639785441882, "La persona non esiste")))
                e.ProposedValue = e.Row("ca_organig")
                Exit Try
            End If

            ' Example: a contact whose og_codlead is 15 on an activity for lead 12 is refused and
            ' the previous contact kept.
            If CLN__STD.NTSCInt(ds.Rows(0).Item("og_codlead")) <> CLN__STD.NTSCInt(e.Row("ca_codlead")) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130474640355904363, "Questa persona lavora per un'altra azienda.")))
                e.ProposedValue = e.Row("ca_organig")
                Exit Try
            End If

            e.Row("xx_organig") = (CLN__STD.NTSCStr(ds.Rows(0).Item("og_descont")) & " " & CLN__STD.NTSCStr(ds.Rows(0).Item("og_descont2"))).Trim
            Exit Try


        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        Finally
            ds.Clear()
        End Try


    End Sub


    '*** Sotto routine del post-update generale (viene richiamata in coda ad una specifica
    '*** sotto routine AfterColUpdate_*, se definita)
    '********************************************************************************
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        ' Header ColumnChanged handler. Columns that BeforeColUpdate found unchanged are skipped
        ' and their marker removed. Otherwise bHasChanges is set, the GRIAGG event is raised with
        ' table and column joined by "§", the edit is ended, and AfterColUpdate_ followed by the
        ' lower-case column name is called by reflection if present.
        Dim mi As System.Reflection.MethodInfo
        Dim cmp As String
        Dim MethodParams(1) As Object

        Try

            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Only the first marker for the column is removed, by cutting the name plus one
                ' character for the semicolon. Example: removing CA_STATUS from
                ' "CA_STATUS;CA_DATAES;" leaves "CA_DATAES;".
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Try
            End If

            bHasChanges = True

            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            '*** Termina EditMode
            e.Row.EndEdit()
            e.Row.EndEdit()

            '*** Verifica presenza di sotto routine dedicata
            cmp = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            mi = Me.GetType.GetMethod(cmp)
            If Not mi Is Nothing Then
                MethodParams(0) = sender
                MethodParams(1) = e
                mi.Invoke(Me, MethodParams)

            End If

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    '********************************************************************************
    Public Overridable Sub AfterColUpdate_ca_status(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        ' Setting the status to "E" stamps the execution date and time (preset start or now) and
        ' closes every grid row still "D" with the same values. Any other status clears the
        ' execution date and time and sets every grid row back to "D".
        Try

            If e.ProposedValue.ToString = "E" Then

                If strDataStart <> CLN__STD.IntSetDate("01/01/1900") Then
                    e.Row("ca_dataes") = CLN__STD.NTSCDate(strDataStart)
                    e.Row("xx_oraes") = dtOraStart
                Else
                    e.Row("ca_dataes") = CLN__STD.NTSCDate(Date.Now.ToShortDateString)
                    e.Row("xx_oraes") = Date.Now.Hour + (Date.Now.Minute / 100)
                End If

                For Each drRow As DataRow In dsShared.Tables("CRACTOPP").Rows
                    If drRow.Item("cap_status").ToString = "D" Then
                        drRow.Item("cap_status") = "E"
                        drRow.Item("cap_dataes") = e.Row.Item("ca_dataes")
                        drRow.Item("xxo_oraes") = e.Row.Item("xx_oraes")
                    End If
                Next

                ' AcceptChanges leaves these programmatic grid updates without pending row states.
                dsShared.Tables("CRACTOPP").AcceptChanges()

            Else
                e.Row("ca_dataes") = DBNull.Value
                e.Row("xx_oraes") = 0
                For Each drRow As DataRow In dsShared.Tables("CRACTOPP").Rows
                    drRow.Item("cap_status") = "D"
                    drRow.Item("cap_dataes") = DBNull.Value
                    drRow.Item("xxo_oraes") = 0
                Next
                dsShared.Tables("CRACTOPP").AcceptChanges()
            End If


        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    Public Overridable Sub AfterColUpdate_ca_codtaco(ByVal sender As Object, _
     ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            '*** Routine richiesta dalla grid
            ThrowRemoteEvent(New NTSEventArgs("TABTACO..:", ""))

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    ''' <summary>
    ''' A new lead invalidates the contact person, so ca_organig is reset to 0; that write runs
    ''' BeforeColUpdate_ca_organig, which clears xx_organig.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_ca_codlead(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            e.Row.Item("ca_organig") = 0

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    '*** Sotto routine di test in fase di elaborazione di salvataggio della scheda
    '********************************************************************************
    Public Overrides Function TestPreSalva() As Boolean

        ' Checks every added or modified header row before saving, raising a message and returning
        ' False at the first failure. For each row it also copies the edited times into the stored
        ' ca_ columns and stamps ca_ultagg. For types whose tb_tipolc is not S, C, U or N, it
        ' validates the operator grid and copies the grid times too.
        Dim rRowArray() As DataRow
        Dim n As Integer = 0
        Dim dt, dtOrgani As New DataTable
        Dim rowOpp As DataRow
        Dim lErr As Integer

        Dim bTaco, bEs As Boolean

        Try

            rRowArray = dsShared.Tables(strNomeTabella).Select(Nothing, Nothing, _
                                 DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            For n = 0 To rRowArray.Length - 1

                If CLN__STD.NTSCInt(rRowArray(n).Item("ca_codcrac")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909305311013590, "Inserire un codice attività diverso da 0")))
                    Return False
                End If

                '*** Aggiunta la check che il codice lead sia obbligatorio sono se non si usa il modulo del CRM
                If CLN__STD.NTSCInt(rRowArray(n).Item("ca_codlead")) = 0 And Not bNoCrm Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909305440683025, "Inserire un codice lead diverso da 0")))
                    Return False
                End If

                If CLN__STD.NTSCStr(rRowArray(n).Item("ca_opnomeinc")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909305874327145, "Indicare il nome dell'operatore incaricato")))
                    Return False
                End If

                If CLN__STD.NTSCStr(rRowArray(n).Item("ca_oggetto")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909306800488570, "L'oggetto è un campo obbligatorio: indicarlo prima di salvare")))
                    Return False
                End If

                If CLN__STD.NTSCInt(rRowArray(n).Item("ca_codtaco")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910711186928930, "Il tipo attività è un campo obbligatorio: indicarlo prima di salvare")))
                    Return False
                End If

                ' Status "D" needs a planned date and "E" an execution date; other statuses such
                ' as "A" need neither.
                Select Case rRowArray(n).Item("ca_status").ToString
                    Case "D"
                        If CLN__STD.NTSCStr(rRowArray(n).Item("ca_dataprev")) = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128911038052177270, "Con status attività uguale ad 'Da eseguire' deve essere indicata la data prevista di esecuzione")))
                            Return False
                        End If

                    Case "E"
                        If CLN__STD.NTSCStr(rRowArray(n).Item("ca_dataes")) = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128911037371439590, "Con status attività uguale ad 'Eseguito' deve essere indicata la data di esecuzione")))
                            Return False
                        End If
                End Select

                ' These conversions run before VerificaModifiche, so the notification texts read
                ' the times just edited.
                rRowArray(n).Item("ca_oraprev") = CLN__STD.ConvOra60Ora100(CLN__STD.NTSCDec(rRowArray(n).Item("xx_oraprev")), oApp.NDecSuTempiDiba)
                rRowArray(n).Item("ca_temppr") = CLN__STD.ConvOra60Ora100(CLN__STD.NTSCDec(rRowArray(n).Item("xx_temppr")), oApp.NDecSuTempiDiba)
                rRowArray(n).Item("ca_oraes") = CLN__STD.ConvOra60Ora100(CLN__STD.NTSCDec(rRowArray(n).Item("xx_oraes")), oApp.NDecSuTempiDiba)

                rRowArray(n).Item("ca_ultagg") = Date.Now

                ' A quote reference is checked when any of its four parts is set; it must exist
                ' and belong to the same lead. Example: ca_tdanno set, with the quote found under
                ' td_codlead 15 while ca_codlead is 12, fails.
                If (CLN__STD.NTSCInt(rRowArray(n).Item("ca_tdanno")) <> 0 OrElse CLN__STD.NTSCStr(rRowArray(n).Item("ca_tdserie")).Trim <> "" OrElse CLN__STD.NTSCInt(rRowArray(n).Item("ca_tdnumord")) <> 0 OrElse CLN__STD.NTSCInt(rRowArray(n).Item("ca_tdvers")) <> 0) Then
                    dt = Me.oCldCrac.RitornaOfferta(New NTSOff(strDittaCorrente, "!", CLN__STD.NTSCInt(rRowArray(n).Item("ca_tdanno")), CLN__STD.NTSCStr(rRowArray(n).Item("ca_tdserie")), CLN__STD.NTSCInt(rRowArray(n).Item("ca_tdnumord")), CLN__STD.NTSCInt(rRowArray(n).Item("ca_tdvers"))))
                    If dt.Rows.Count = 0 OrElse (CLN__STD.NTSCInt(dt.Rows(0).Item("td_codlead")) <> CLN__STD.NTSCInt(rRowArray(n).Item("ca_codlead"))) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130482440367762729, "Offerta non valida o non legata al lead associato all'attività.")))
                        Return False
                    End If
                End If

                dt = New DataTable
                '*** Controllo degli operatori e
                Me.oCldCrac.ValCodiceDb(CLN__STD.NTSCStr(rRowArray(n).Item("ca_codtaco")), strDittaCorrente, "TABTACO", "N", "", dt, "", "", "")

                ' The type code was checked non-zero above and validated on entry, and its TABTACO
                ' row drives these rules: tb_tipolc "C" requires a contact and "U" requires an
                ' opportunity.
                bTaco = CLN__STD.NTSCStr(dt.Rows(0).Item("tb_tipolc")) = "C"

                '*** Se l'attività è di tipo 'Cambio Organizzazione' il referente del lead deve essere indicato
                If bTaco Then
                    If CLN__STD.NTSCInt(rRowArray(n).Item("ca_organig")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130482411132957323, "Le attività di tipo 'Cambio Organizzazione' richiedono che il referente del lead sia indicato.")))
                        Return False
                    End If

                Else
                    bTaco = CLN__STD.NTSCStr(dt.Rows(0).Item("tb_tipolc")) = "U"

                    If bTaco Then
                        If CLN__STD.NTSCInt(rRowArray(n).Item("ca_codoppo")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130482413018085710, "Le attività di tipo 'Opportunità Aperta' richiedono che l'opportunità sia indicata.")))
                            Return False
                        End If
                    End If

                End If


                ' The operator grid is checked only for types outside S, C, U and N, the same set
                ' GetTaco removes from its list.
                If Not (CLN__STD.NTSCStr(dt.Rows(0).Item("tb_tipolc")) = "S" OrElse _
                    CLN__STD.NTSCStr(dt.Rows(0).Item("tb_tipolc")) = "C" OrElse _
                    CLN__STD.NTSCStr(dt.Rows(0).Item("tb_tipolc")) = "U" OrElse _
                    CLN__STD.NTSCStr(dt.Rows(0).Item("tb_tipolc")) = "N") Then

                    For Each rowOpp In dsShared.Tables("CRACTOPP").Rows


                        ' Deleted grid rows are skipped, since reading their current values would
                        ' throw DeletedRowInaccessibleException.
                        If Not (rowOpp.RowState = DataRowState.Deleted) Then

                            '*** Fa il check della data di esecuzione indicata nella riga di griglia 
                            '*** come K_ =<<<< SIANO CONSIDERATE SOLO RIGHE NON CANCELLATE


                            '*** Controllo sullo status previsione
                            If rRowArray(n).Item("ca_status").ToString = "E" And rowOpp.Item("cap_status").ToString = "D" Then
                                ' Example: header "E" with a grid row still "D" fails here. Header
                                ' "D" with every row "E" passes these checks but fails the last
                                ' one below.
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128911038841394335, "Se l'attività è stata dichiarata 'Eseguita' non possono essere presenti righe di griglia con status 'Da eseguire'")))
                                Return False
                            End If

                            If rowOpp.Item("cap_status").ToString = "E" And CLN__STD.NTSCStr(rowOpp.Item("cap_dataes")) = "" Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128911039612057900, "Sono presenti righe di griglia con status uguale ad 'Eseguito' ma senza l'indicazione della data di esecuzione. Elaborazione interrotta")))
                                Return False
                            End If

                            If CLN__STD.NTSCStr(rowOpp.Item("cap_opcrmincpr")).Trim = "" Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128911051515631960, "In griglia sono presenti righe senza operatore. Elaborazione interrotta")))
                                Return False
                            End If

                            ' Grid times are converted with the same precision as the header,
                            ' oApp.NDecSuTempiDiba.
                            rowOpp("cap_oraes") = CLN__STD.ConvOra60Ora100(CLN__STD.NTSCDec(rowOpp("xxo_oraes")), oApp.NDecSuTempiDiba)
                            rowOpp("cap_tempes") = CLN__STD.ConvOra60Ora100(CLN__STD.NTSCDec(rowOpp("xxo_tempes")), oApp.NDecSuTempiDiba)

                        End If
                    Next

                    ' CurrentRows excludes deleted rows, so a grid emptied by deletions fails
                    ' here.
                    If dsShared.Tables("CRACTOPP").Select("", "", DataViewRowState.CurrentRows).Length = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128911005663058900, "Nella griglia degli operatori coinvolti deve esserci ameno una riga. Inserirla prima di salvare")))
                        Return False
                    End If

                    If rRowArray(n).Item("ca_status").ToString = "D" Then
                        ' An activity still "D" needs at least one grid row still "D"; once every
                        ' operator is done, the activity itself must be marked executed.
                        If dsShared.Tables("CRACTOPP").Select("cap_status = 'D'", "", DataViewRowState.CurrentRows).Length = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128913570386308235, "Se tutte le attività di griglia sono stata dichiarate come 'eseguite/annullate' l'attività deve essere dichiarata 'eseguita'")))
                            Return False
                        End If
                    End If

                End If

            Next

            Return True


        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
                Return False
            End If

        End Try


    End Function

    '*** Sotto routine di salvataggio-cancellazione dati
    '********************************************************************************
    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean

        ' Saves or deletes the activity in dsShared, and a delete skips TestPreSalva. The header
        ' is renamed to CRACT before VerificaModifiche, which addresses the table by that name.
        ' After a successful SaveData the grid snapshot is refreshed, and the preset code and
        ' dirty flag are reset.
        Dim rRowArray() As DataRow = Nothing
        Dim lCodtrw As Integer = 0

        Try

            If bDelete Then
                ' In both modes the code of the first header row identifies the activity for
                ' SaveData.
                lCodtrw = CLN__STD.NTSCInt(dsShared.Tables(strNomeTabella).Rows(0).Item("ca_codcrac"))
            Else
                lCodtrw = CLN__STD.NTSCInt(dsShared.Tables(strNomeTabella).Rows(0).Item("ca_codcrac"))

                If Not TestPreSalva() Then
                    Return False
                End If
            End If


            '*** Verifica di struttura database dinamica per modifica anagrafica vista utente
            '*** per la gestione dei campi agenti dinamicamente
            If strNomeTabella <> "CRACT" Then
                If Not CLN__STD.CambiaPrefissoCampiDatatable(dsShared.Tables(strNomeTabella), strNomeTabella, "CRACT", "ca_", "ca_") Then
                    Return False
                End If
            End If

            ' VerificaModifiche fills dttEmail and strLog; when it reports an error, the save
            ' stops before SaveData.
            If Not VerificaModifiche(bDelete) Then
                Return False
            End If


            ' The four strActLog values prepared in SetDefaultValue go with the data to SaveData.
            If Not oCldCrac.SaveData(strDittaCorrente, dsShared, lCodtrw, bDelete, strActLog, strActLogProg, strActLogNomOggLog, strActLogDesLog) Then
                Return False
            End If

            ' The snapshot must be taken after saving; with the old one, the next
            ' VerificaModifiche would report the operators just saved as added again.
            dttOppClone = dsShared.Tables("CRACTOPP").Copy

            lCodCract = 0
            bHasChanges = False

            Return True

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))

                Return False
            End If

        Finally
            '*** Ripristino della struttura per la gestione dei campi agenti dinamicamente
            If strNomeTabella <> "CRACT" Then
                ' This runs even when validation or saving fails, so the card always returns to
                ' the strNomeTabella naming that the column handlers and the next save expect. It
                ' renames from "CRACT" only when the rename above has already taken place.
                If dsShared.Tables.Contains("CRACT") Then
                    CLN__STD.CambiaPrefissoCampiDatatable(dsShared.Tables("CRACT"), "CRACT", strNomeTabella, "ca_", "ca_")
                End If
            End If
        End Try


    End Function

    ''' <summary>
    ''' Builds notification rows in dttEmail from how the card differs from its loaded state. A
    ''' delete sends a closure message to every grid operator, and a new activity sends a
    ''' new-activity message to every current operator and returns. Otherwise a modified header
    ''' notifies the current operators, operators missing from the grid get a closure message, and
    ''' operators not in dttOppClone get a new-activity message.
    ''' </summary>
    Public Overridable Function VerificaModifiche(ByVal bDelete As Boolean) As Boolean

        Dim rArray() As DataRow
        Dim rCloneRow, rRow As DataRow
        Dim strEmail As String = ""


        Try

            strLog = ""
            ' dttEmail is replaced on each call, so a caller must read it after Salva and before
            ' the next save.
            dttEmail.Dispose()
            dttEmail = New DataTable
            dttEmail.Columns.Add("Titolo")
            dttEmail.Columns.Add("Messaggio")
            dttEmail.Columns.Add("Destinatari")
            dttEmail.Columns.Add("Notifica")

            With dsShared.Tables("CRACT")

                If bDelete Then
                    '*** Annullamento attività
                    strEmail = ""
                    For i As Integer = 0 To dsShared.Tables("CRACTOPP").Rows.Count - 1
                        If dsShared.Tables("CRACTOPP").Rows(i).RowState = DataRowState.Deleted Then
                            ' A deleted row exposes only its Original version; reading the current
                            ' version would throw.
                            TrovaEmailDaOperat(CLN__STD.NTSCStr(dsShared.Tables("CRACTOPP").Rows(i).Item("cap_opcrmincpr", DataRowVersion.Original)), strEmail)
                        Else
                            TrovaEmailDaOperat(CLN__STD.NTSCStr(dsShared.Tables("CRACTOPP").Rows(i).Item("cap_opcrmincpr")), strEmail)
                        End If
                    Next

                    ' No notification row is added when every operator was skipped or had no
                    ' address.
                    If strEmail <> "" Then
                        MessaggioAnnullato(strEmail)
                    End If
                    Return True
                End If

                ' An Added header row means a new activity: every remaining operator gets the
                ' new-activity message, and the method returns without the removed/added
                ' comparison.
                If Not dsShared.Tables("CRACT").Select("", "", DataViewRowState.Added).Length = 0 Then
                    '*** Nuova attività
                    strEmail = ""
                    For i As Integer = 0 To dsShared.Tables("CRACTOPP").Rows.Count - 1
                        If Not dsShared.Tables("CRACTOPP").Rows(i).RowState = DataRowState.Deleted Then
                            TrovaEmailDaOperat(CLN__STD.NTSCStr(dsShared.Tables("CRACTOPP").Rows(i).Item("cap_opcrmincpr")), strEmail)
                        End If
                    Next

                    If strEmail <> "" Then
                        MessaggioNuovo(strEmail)
                    End If
                    Return True
                End If

                ' Edits made only in the grid still reach this branch, because BeforeColUpdateOpp
                ' marks the header row modified.
                If Not dsShared.Tables("CRACT").Select("", "", DataViewRowState.ModifiedCurrent).Length = 0 Then
                    '*** modifica attività
                    strEmail = ""
                    For i As Integer = 0 To dsShared.Tables("CRACTOPP").Rows.Count - 1

                        If Not dsShared.Tables("CRACTOPP").Rows(i).RowState = DataRowState.Deleted Then
                            rArray = dttOppClone.Select("cap_opcrmincpr = '" & CLN__STD.NTSCStr(dsShared.Tables("CRACTOPP").Rows(i).Item("cap_opcrmincpr")) & "'")
                            If rArray.Length <> 0 Then
                                ' When the activity is executed, operators already finished before
                                ' the edit are skipped. Example: header "E", OP1 was "E" in the
                                ' snapshot and is skipped, OP2 was "D" and is notified; an
                                ' operator absent from the snapshot is notified.
                                If CLN__STD.NTSCStr(dsShared.Tables("CRACT").Rows(0).Item("ca_status")) = "E" And CLN__STD.NTSCStr(rArray(0).Item("cap_status")) <> "D" Then
                                    GoTo SaltaLoop
                                End If
                            End If
                            TrovaEmailDaOperat(CLN__STD.NTSCStr(dsShared.Tables("CRACTOPP").Rows(i).Item("cap_opcrmincpr")), strEmail)
                        End If
SaltaLoop:
                    Next

                    If strEmail <> "" Then
                        MessaggioModifica(strEmail)
                    End If

                End If

                '*** Cerca operatori tolti
                strEmail = ""
                ' Select with only a filter returns current rows, so an operator whose grid row
                ' was deleted counts as removed.
                For Each rCloneRow In dttOppClone.Rows
                    rArray = dsShared.Tables("CRACTOPP").Select("cap_opcrmincpr = '" & CLN__STD.NTSCStr(rCloneRow.Item("cap_opcrmincpr")) & "'")
                    If rArray.Length = 0 Then
                        Me.TrovaEmailDaOperat(CLN__STD.NTSCStr(rCloneRow.Item("cap_opcrmincpr")), strEmail)
                    End If
                Next
                If strEmail <> "" Then
                    MessaggioAnnullato(strEmail)
                End If

                '*** Cerca operatori aggiunti
                strEmail = ""
                ' Each current operator absent from the snapshot counts as added and gets the
                ' new-activity message.
                For Each rRow In dsShared.Tables("CRACTOPP").Rows
                    If Not rRow.RowState = DataRowState.Deleted Then
                        rArray = dttOppClone.Select("cap_opcrmincpr = '" & CLN__STD.NTSCStr(rRow.Item("cap_opcrmincpr")) & "'")
                        If rArray.Length = 0 Then
                            Me.TrovaEmailDaOperat(CLN__STD.NTSCStr(rRow.Item("cap_opcrmincpr")), strEmail)
                        End If
                    End If
                Next
                If strEmail <> "" Then
                    MessaggioNuovo(strEmail)
                End If

            End With

            Return True

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

            Return False
        End Try


    End Function

    ''' <summary>
    ''' Appends the operator's address followed by "; " to strIndEmail, or a line to strLog when no
    ''' address is found. The current user, compared case-insensitively, is skipped and never
    ''' notified of their own edits. Returns False only when a data call fails or an error is
    ''' reported.
    ''' </summary>
    Public Overridable Function TrovaEmailDaOperat(ByVal strOperat As String, ByRef strIndEmail As String) As Boolean
        Dim dt As New DataTable

        Try

            If strOperat.ToLower = oApp.User.Nome.ToLower Then
                Return True
            End If

            If Not oCldCrac.TrovaEmailDaOperat(strDittaCorrente, strOperat, dt) Then
                Return False
            End If

            ' With no row or a blank address in the current company, the search is repeated with
            ' an empty company code.
            If dt.Rows.Count = 0 OrElse (CLN__STD.NTSCStr(dt.Rows(0).Item("og_email")).Trim = "") Then
                '*** Email non trovata: cerca comunque il nominativo tersa su tutto il database
                If Not oCldCrac.TrovaEmailDaOperat("", strOperat, dt) Then
                    Return False
                End If
            End If

            If Not dt.Rows.Count = 0 Then
                If CLN__STD.NTSCStr(dt.Rows(0).Item("og_email")).Trim = "" Then
                    strLog = strLog & oApp.Tr(Me, 129289248794062500, "E-mail non trovata per |" & strOperat & "|" & vbCrLf)
                Else
                    ' Example: two operators found in turn leave strIndEmail holding both
                    ' addresses, each followed by "; ".
                    strIndEmail = strIndEmail & CLN__STD.NTSCStr(dt.Rows(0).Item("og_email")) & "; "
                End If
            Else
                strLog = strLog & oApp.Tr(Me, 128968887858437500, "E-mail non trovata per |" & strOperat & "|" & vbCrLf)
            End If

            Return True

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

            Return False
        End Try

    End Function


    ''' <summary>
    ''' Adds one new-activity notification for the given recipients, built from the header's current
    ''' values. The lead, date, time, duration and place are appended only when present.
    ''' </summary>
    Public Overridable Function MessaggioNuovo(ByVal strDestinatari As String) As Boolean
        Dim n As Integer
        Dim strMess As String

        Try

            dttEmail.Rows.Add(New Object() {})
            n = dttEmail.Rows.Count - 1

            With dsShared.Tables("CRACT").Rows(0)

                dttEmail.Rows(n).Item("Titolo") = oApp.Tr(Me, 128968770396718750, "Nuova attività : |" & CLN__STD.NTSCStr(.Item("ca_oggetto")) & "|")
                strMess = oApp.Tr(Me, 128968770422031250, "Un nuova attività  di tipo '|" & CLN__STD.NTSCStr(.Item("xx_codtaco")) & "|'")
                If CLN__STD.NTSCStr(.Item("xx_codlead")) <> "" Then
                    strMess = strMess & oApp.Tr(Me, 128969544335312501, " riferita a |" & CLN__STD.NTSCStr(.Item("xx_codlead")) & "|")
                End If
                strMess = strMess & oApp.Tr(Me, 128968770422031251, " è stata creata.<br> |" & CLN__STD.NTSCStr(.Item("ca_oggetto")) & "|")

                If CLN__STD.NTSCStr(.Item("ca_dataprev")).Trim <> "" Then
                    strMess = strMess & oApp.Tr(Me, 128969544335312500, " del |" & CLN__STD.NTSCDate(.Item("ca_dataprev")).ToShortDateString & "|")
                End If

                If Not CLN__STD.NTSCDec(.Item("ca_oraprev")) = 0 Then
                    ' The stored time goes back through ConvOra100Ora60, the same conversion
                    ' ApriCract uses for xx_oraprev, so a time of 9.05 there shows as 09.05.
                    strMess = strMess & oApp.Tr(Me, 128969544440156250, " alle |" & CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(.Item("ca_oraprev"))).ToString("00.00") & "|")
                End If

                If Not CLN__STD.NTSCDec(.Item("ca_temppr")) = 0 Then
                    strMess = strMess & oApp.Tr(Me, 128969536793906250, " della durata di |" & CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(.Item("ca_temppr"))).ToString("00.00") & "|")
                End If

                If CLN__STD.NTSCStr(.Item("ca_luogo")).Trim <> "" Then
                    strMess = strMess & oApp.Tr(Me, 128969544521250000, " a |" & CLN__STD.NTSCStr(.Item("ca_luogo")) & "|")
                End If

                dttEmail.Rows(n).Item("Messaggio") = strMess
                dttEmail.Rows(n).Item("Destinatari") = strDestinatari

            End With

            Return True

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Compares the Original and current versions of the header's first row and lists changes to
    ''' object, type, date, time, duration, place and status. A row is added to dttEmail only when
    ''' one of these changed, and the heading describes the activity by its Original values. It
    ''' reads DataRowVersion.Original, so it suits a modified row, the one case in which
    ''' VerificaModifiche calls it.
    ''' </summary>
    Public Overridable Function MessaggioModifica(ByVal strDestinatari As String) As Boolean
        Dim n As Integer
        Dim strMess As String = ""
        Dim strTitolo As String

        Try

            With dsShared.Tables("CRACT")
                If CLN__STD.NTSCStr(.Rows(0).Item("ca_oggetto", DataRowVersion.Original)) <> CLN__STD.NTSCStr(.Rows(0).Item("ca_oggetto")) Then
                    strMess = strMess & oApp.Tr(Me, 128969560899218750, "Oggetto: |" & CLN__STD.NTSCStr(.Rows(0).Item("ca_oggetto")) & "|<br>" & vbCrLf)
                End If

                If CLN__STD.NTSCStr(.Rows(0).Item("xx_codtaco", DataRowVersion.Original)) <> CLN__STD.NTSCStr(.Rows(0).Item("xx_codtaco")) Then
                    strMess = strMess & oApp.Tr(Me, 128969561422500000, "Tipologia: |" & CLN__STD.NTSCStr(.Rows(0).Item("xx_codtaco")) & "|<br>" & vbCrLf)
                End If

                If CLN__STD.NTSCStr(.Rows(0).Item("ca_dataprev", DataRowVersion.Original)) <> CLN__STD.NTSCStr(.Rows(0).Item("ca_dataprev")) Then
                    strMess = strMess & oApp.Tr(Me, 128969561437187500, "Data: |" & CLN__STD.NTSCStr(.Rows(0).Item("ca_dataprev")) & "|<br>" & vbCrLf)
                End If

                ' The stored ca_oraprev was just rewritten by TestPreSalva, so a time edited on
                ' the card shows up here as a change.
                If CLN__STD.NTSCStr(.Rows(0).Item("ca_oraprev", DataRowVersion.Original)) <> CLN__STD.NTSCStr(.Rows(0).Item("ca_oraprev")) Then
                    strMess = strMess & oApp.Tr(Me, 128969561445781250, "Ora: |" & CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(.Rows(0).Item("ca_oraprev"))).ToString("00.00") & "|<br>" & vbCrLf)
                End If

                If CLN__STD.NTSCStr(.Rows(0).Item("ca_temppr", DataRowVersion.Original)) <> CLN__STD.NTSCStr(.Rows(0).Item("ca_temppr")) Then
                    strMess = strMess & oApp.Tr(Me, 128969561456875000, "Tempo previsto: |" & CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(.Rows(0).Item("ca_temppr"))).ToString("00.00") & "|<br>" & vbCrLf)
                End If

                If CLN__STD.NTSCStr(.Rows(0).Item("ca_luogo", DataRowVersion.Original)) <> CLN__STD.NTSCStr(.Rows(0).Item("ca_luogo")) Then
                    strMess = strMess & oApp.Tr(Me, 128969561466406250, "Luogo: |" & CLN__STD.NTSCStr(.Rows(0).Item("ca_luogo")) & "|<br>" & vbCrLf)
                End If

                If CLN__STD.NTSCStr(.Rows(0).Item("ca_status", DataRowVersion.Original)) <> CLN__STD.NTSCStr(.Rows(0).Item("ca_status")) Then
                    ' "E", "D" and "A" each have a line; a status change to any other value adds
                    ' nothing.
                    Select Case CLN__STD.NTSCStr(.Rows(0).Item("ca_status"))
                        Case "E"
                            strMess = strMess & oApp.Tr(Me, 129092484560937500, "Stato attività : Eseguita/chiusa<br>" & vbCrLf)

                        Case "D"
                            strMess = strMess & oApp.Tr(Me, 129092484576406250, "Stato attività : Da eseguire<br>" & vbCrLf)

                        Case "A"
                            strMess = strMess & oApp.Tr(Me, 129092484583750000, "Stato attività : Annullata/non eseguita<br>" & vbCrLf)

                    End Select
                End If

                ' Nothing listed changed, so no notification is queued.
                If Not strMess.Trim = "" Then
                    dttEmail.Rows.Add(New Object() {})
                    n = dttEmail.Rows.Count - 1
                    dttEmail.Rows(n).Item("Titolo") = oApp.Tr(Me, 128968770666875000, "Modifica dell'attività  |" & CLN__STD.NTSCStr(.Rows(0).Item("ca_oggetto")) & "|")

                    strTitolo = oApp.Tr(Me, 128968770678437500, "L'attività  di tipo '|" & CLN__STD.NTSCStr(.Rows(0).Item("xx_codtaco", DataRowVersion.Original)) & "|', |" & CLN__STD.NTSCStr(.Rows(0).Item("ca_oggetto", DataRowVersion.Original)) & "|")
                    If CLN__STD.NTSCStr(.Rows(0).Item("xx_codlead", DataRowVersion.Original)) <> "" Then
                        strTitolo = strTitolo & oApp.Tr(Me, 128969544335312502, " riferita a |" & CLN__STD.NTSCStr(.Rows(0).Item("xx_codlead", DataRowVersion.Original)) & "|")
                    End If
                    If CLN__STD.NTSCStr(.Rows(0).Item("ca_dataprev", DataRowVersion.Original)).Trim <> "" Then
                        strTitolo = strTitolo & oApp.Tr(Me, 128969536626718750, " del |" & CLN__STD.NTSCDate(.Rows(0).Item("ca_dataprev", DataRowVersion.Original)).ToShortDateString & "|")
                    End If

                    If Not CLN__STD.NTSCDec(.Rows(0).Item("ca_oraprev", DataRowVersion.Original)) = 0 Then
                        strTitolo = strTitolo & oApp.Tr(Me, 128969536868750000, " alle |" & CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(.Rows(0).Item("ca_oraprev", DataRowVersion.Original))).ToString("00.00") & "|")
                    End If

                    If Not CLN__STD.NTSCDec(.Rows(0).Item("ca_temppr", DataRowVersion.Original)) = 0 Then
                        strTitolo = strTitolo & oApp.Tr(Me, 128969547272187500, " della durata di |" & CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(.Rows(0).Item("ca_temppr", DataRowVersion.Original))).ToString("00.00") & "|")
                    End If

                    If CLN__STD.NTSCStr(.Rows(0).Item("ca_luogo", DataRowVersion.Original)).Trim <> "" Then
                        strTitolo = strTitolo & oApp.Tr(Me, 128969540653281250, " a |" & CLN__STD.NTSCStr(.Rows(0).Item("ca_luogo", DataRowVersion.Original)) & "|")
                    End If

                    ' The list of changes, collected first, is placed after the heading.
                    strMess = strTitolo & oApp.Tr(Me, 128969541223125000, " è stata modificata<br><br>" & vbCrLf & vbCrLf & "Sono stati modificati:<br>" & vbCrLf) & strMess


                    dttEmail.Rows(n).Item("Messaggio") = strMess
                    dttEmail.Rows(n).Item("Destinatari") = strDestinatari
                End If


            End With

            Return True

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Adds one closure notification built from the header's current values; VerificaModifiche uses
    ''' it for deletes and for operators removed from the grid.
    ''' </summary>
    Public Overridable Function MessaggioAnnullato(ByVal strDestinatari As String) As Boolean
        Dim n As Integer
        Dim strMess As String

        Try

            dttEmail.Rows.Add(New Object() {})
            n = dttEmail.Rows.Count - 1

            With dsShared.Tables("CRACT").Rows(0)

                dttEmail.Rows(n).Item("Titolo") = oApp.Tr(Me, 128968753647656250, "Chiusura dell'attività  '|" & CLN__STD.NTSCStr(.Item("ca_oggetto")) & "|'")
                strMess = oApp.Tr(Me, 128968764780625000, "L'attività  di tipo '|" & CLN__STD.NTSCStr(.Item("xx_codtaco")) & "|', |" & CLN__STD.NTSCStr(.Item("ca_oggetto")) & "|")
                If CLN__STD.NTSCStr(.Item("xx_codlead")) <> "" Then
                    strMess = strMess & oApp.Tr(Me, 128969544335312503, " riferita a |" & CLN__STD.NTSCStr(.Item("xx_codlead")) & "|")
                End If

                If CLN__STD.NTSCStr(.Item("ca_dataprev")).Trim <> "" Then
                    strMess = strMess & oApp.Tr(Me, 128969531584531250, " del |" & CLN__STD.NTSCDate(.Item("ca_dataprev")).ToShortDateString & "|")
                End If

                If Not CLN__STD.NTSCDec(.Item("ca_oraprev")) = 0 Then
                    strMess = strMess & oApp.Tr(Me, 128969531933125000, " alle |" & CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(.Item("ca_oraprev"))).ToString("00.00") & "|")
                End If

                If CLN__STD.NTSCStr(.Item("ca_luogo")).Trim <> "" Then
                    strMess = strMess & oApp.Tr(Me, 128969532423593750, " a |" & CLN__STD.NTSCStr(.Item("ca_luogo")) & "|")
                End If
                strMess = strMess & oApp.Tr(Me, 128969532896250000, " è stata chiusa.")

                dttEmail.Rows(n).Item("Messaggio") = strMess
                dttEmail.Rows(n).Item("Destinatari") = strDestinatari

            End With

            Return True

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

            Return False
        End Try

    End Function


    ''' <summary>
    ''' Reads a value as hours with minutes in the two decimal places. It raises a message and
    ''' returns False when the hour is negative, above 23 with bOraMax23 set, or the minutes exceed
    ''' 59. When an error is reported instead of thrown, the function falls through and returns
    ''' False.
    ''' </summary>
    Public Overridable Function CheckOreMinuti(ByVal dOraMinuti As Decimal, ByVal bOraMax23 As Boolean) As Boolean

        Dim lOra As Integer = 0
        Dim lMin As Integer = 0

        Try
            lOra = CLN__STD.NTSCInt(dOraMinuti)

            ' The hour drops by one when the integer conversion rounded up, which leaves the whole
            ' part. Example: 9.45 gives hour 9 and minutes 45; 9.75 gives minutes 75 and fails;
            ' -0.30 ends with a negative hour and fails.
            If CType(lOra, Decimal) > dOraMinuti Then lOra = lOra - 1

            lMin = CLN__STD.NTSCInt((dOraMinuti - lOra) * 100)

            If lOra < 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910895657707965, "L'ora inserita non è corretta.")))
                Return False
            End If

            If bOraMax23 Then
                ' Durations pass False here, so hours such as 30 are accepted for them.
                If lOra > 23 Or lOra < 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910890075741015, "L'ora inserita non è corretta. Indicare un'ora compresa tra 0 e 23")))
                    Return False
                End If
            End If

            If lMin > 59 Or lMin < 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910891030484595, "I minuti inseriti non sono corretti.")))
                Return False
            End If

            Return True

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try

    End Function


    ''' <summary>
    ''' Moves the grid rows that match the header's old execution date and time to the new ones:
    ''' rows that followed the header keep following it, and rows with their own values stay. Equals
    ''' on the boxed values is type-sensitive, so a Decimal and a Double of the same amount do not
    ''' match.
    ''' </summary>
    Public Overridable Function AggiornaTempiCractOpp(ByVal dtEs As Object, ByVal dtEsNew As Object, ByVal dTempoEs As Object, ByVal dTempoEsNew As Object) As Boolean

        Dim lIndice As Integer = 0

        Try

            '*** Aggiornare le righe di griglia con la data di esecuzione e con il tempo di esecuzione di testata
            For lIndice = 0 To dsShared.Tables("CRACTOPP").Rows.Count - 1
                ' Example: the header moves from date D1 at 10.00 to D2; a row at D1 10.00 becomes
                ' D2 10.00, and a row at D1 11.00 stays.
                If (dsShared.Tables("CRACTOPP").Rows(lIndice).Item("cap_dataes").Equals(dtEs) And dsShared.Tables("CRACTOPP").Rows(lIndice).Item("xxo_oraes").Equals(dTempoEs)) Then
                    dsShared.Tables("CRACTOPP").Rows(lIndice).Item("cap_dataes") = dtEsNew
                    dsShared.Tables("CRACTOPP").Rows(lIndice).Item("xxo_oraes") = dTempoEsNew
                End If
            Next

            ' AcceptChanges leaves the grid without pending row states after the move.
            dsShared.Tables("CRACTOPP").AcceptChanges()

            Return True

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try

    End Function


    ''' <summary>
    ''' Grid ColumnChanging handler that mirrors BeforeColUpdate, with two extra steps: an unchanged
    ''' header row is marked modified, and a row whose cap_codcrac reads "0" is first filled from
    ''' the header by OnAddNewRowOpp.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateOpp(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErrore As String = ""
        Dim mi As System.Reflection.MethodInfo
        Dim cmp As String
        Dim MethodParams(1) As Object

        Try


            '*** modifica della stato edit sulla testata (necessario avere una modifica per passare il controllo
            '*** su salva
            If dsShared.Tables(strNomeTabella).Rows(0).RowState = DataRowState.Unchanged Then
                ' SetModified puts the header in TestPreSalva's ModifiedCurrent selection and in
                ' VerificaModifiche's modified branch, so a change made only in the grid is still
                ' validated and saved.
                dsShared.Tables(strNomeTabella).Rows(0).SetModified()
                bHasChanges = True
            End If

            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Try
            End If

            ' Edits to cap_codcrac itself are excluded, because OnAddNewRowOpp writes that column
            ' and would re-enter this handler. Only the text "0" triggers the fill; a null key
            ' does not.
            If Not (e.Column.ColumnName = "cap_codcrac") Then
                If e.Row.Item("cap_codcrac").ToString = "0" Then
                    OnAddNewRowOpp(sender, e)
                End If
            End If

            If Not CLN__STD.CheckCellaShort(e, strErrore) Then
                Throw New NTSException(oApp.Tr(Me, 128067822802778673, strErrore))
            End If

            cmp = "BeforeColUpdateOpp_" & e.Column.ColumnName.ToLower
            mi = Me.GetType.GetMethod(cmp)
            If Not mi Is Nothing Then
                MethodParams(0) = sender
                MethodParams(1) = e
                mi.Invoke(Me, MethodParams)
            End If

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Upper-cases and validates the operator. With more than one grid row, an operator already
    ''' present is refused by blanking the value to a single space, which TestPreSalva later
    ''' rejects. Otherwise the operator's two name parts, joined and trimmed, fill
    ''' xxo_nomeoperatore. A blank value is accepted as is.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateOpp_cap_opcrmincpr(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErrore As String = ""
        Dim ds As New DataTable

        Try

            If CLN__STD.NTSCStr(e.ProposedValue).Trim = "" Then
                Exit Try
            End If

            e.ProposedValue = (CLN__STD.NTSCStr(e.ProposedValue)).ToUpper

            If Not Me.oCldCrac.ValCodiceDb(CLN__STD.NTSCStr(e.ProposedValue), strDittaCorrente, "OPERAT", "S", strErrore, ds, "", "", "") Then
                '*** Valore non trovato
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910845547028535, "Codice operatore inesistente")))
                ' An unknown operator keeps the row's previous operator.
                e.ProposedValue = e.Row("cap_opcrmincpr")
                Exit Try
            End If


            '*************************************************************************************************
            If dsShared.Tables("CRACTOPP").Rows.Count > 1 Then

                ' Example: with grid rows OP1 and OP2, changing OP2 to OP1 finds one match, so the
                ' value becomes a single space.
                If dsShared.Tables("CRACTOPP").Select("cap_opcrmincpr = " & CLN__STD.CStrSQL(e.ProposedValue)).Length > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128911056165969085, "Codice operatore già esistente: inserire un nuovo codice operatore")))
                    e.ProposedValue = " "
                Else

                    ' The name comes from the row ValCodiceDb left in ds during validation.
                    e.Row("xxo_nomeoperatore") = (CLN__STD.NTSCStr(ds.Rows(0).Item("opDescont")) & " " & CLN__STD.NTSCStr(ds.Rows(0).Item("opDescont2"))).Trim
                End If
            Else

                e.Row("xxo_nomeoperatore") = (CLN__STD.NTSCStr(ds.Rows(0).Item("opDescont")) & " " & CLN__STD.NTSCStr(ds.Rows(0).Item("opDescont2"))).Trim
            End If



        Catch ex As Exception
            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub


    '********************************************************************************
    Public Overridable Sub BeforeColUpdateOpp_xxo_oraes(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        ' Execution time in the grid is a clock time (0-23); invalid input becomes 0.
        Dim strErrore As String = ""

        Try
            If Not Me.CheckOreMinuti(CLN__STD.NTSCDec(e.ProposedValue), True) Then
                e.ProposedValue = 0
            End If

        Catch ex As Exception
            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    '********************************************************************************
    Public Overridable Sub BeforeColUpdateOpp_xxo_tempes(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        ' Execution duration has no 23-hour cap; invalid minutes turn it into 0.
        Dim strErrore As String = ""

        Try
            If Not Me.CheckOreMinuti(CLN__STD.NTSCDec(e.ProposedValue), False) Then
                e.ProposedValue = 0
            End If

        Catch ex As Exception
            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub
    '*** Sotto routine del post-update generale (viene richiamata in coda ad una specifica
    '*** sotto routine AfterColUpdate_*, se definita)
    '********************************************************************************
    Public Overridable Sub AfterColUpdateOpp(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        ' Grid ColumnChanged handler with the same skip, GRIAGG event and reflection steps as
        ' AfterColUpdate, dispatching to AfterColUpdateOpp_ followed by the column name. Both
        ' handlers share strPrevCelValue, which is keyed by column name only.
        Dim mi As System.Reflection.MethodInfo
        Dim cmp As String
        Dim MethodParams(1) As Object

        Try

            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Try
            End If

            bHasChanges = True

            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            '*** Termina EditMode
            e.Row.EndEdit()
            e.Row.EndEdit()

            '*** Verifica presenza di sotto routine dedicata
            cmp = "AfterColUpdateOpp_" & e.Column.ColumnName.ToLower
            mi = Me.GetType.GetMethod(cmp)
            If Not mi Is Nothing Then
                MethodParams(0) = sender
                MethodParams(1) = e
                mi.Invoke(Me, MethodParams)

            End If

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try

    End Sub

    '********************************************************************************
    Public Overridable Sub AfterColUpdateOpp_cap_status(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            '*** le due istruzioni if successive sono state aggiunte perchè nella vecchia gestione visuale (passward da versione precedente di 
            '*** clecrcra) era possibile gestire per ogni operatore lo status previsione = consuntivazione.

            If CLN__STD.NTSCStr(e.Row.Item("cap_dataes")).Trim = "" And e.Row.Item("cap_status").ToString = "E" Then
                ' An executed row without a date gets today and the current time, as hour plus
                ' minutes/100.
                e.Row.Item("cap_dataes") = Date.Now.ToShortDateString
                e.Row.Item("xxo_oraes") = Date.Now.Hour + (Date.Now.Minute / 100)
            End If

            ' A row set back to "D" loses its date, time and duration, while status "A" keeps
            ' whatever is there.
            If e.Row.Item("cap_status").ToString = "D" Then
                e.Row.Item("cap_dataes") = DBNull.Value
                e.Row.Item("xxo_oraes") = 0
                e.Row.Item("xxo_tempes") = 0
            End If

        Catch ex As Exception

            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Ties a new grid row to the header by copying the activity code, status, execution date and
    ''' time, plus the owner when the grid table has no rows yet. Once the copied code is non-zero,
    ''' later writes to the row no longer trigger this fill.
    ''' </summary>
    Public Overridable Sub OnAddNewRowOpp(ByVal sender As Object, _
    ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            e.Row.Item("cap_codcrac") = dsShared.Tables(strNomeTabella).Rows(0).Item("ca_codcrac")
            If dsShared.Tables("CRACTOPP").Rows.Count = 0 Then
                e.Row.Item("cap_opcrmincpr") = dsShared.Tables(strNomeTabella).Rows(0).Item("ca_opnomeinc")
            End If
            e.Row.Item("cap_status") = dsShared.Tables(strNomeTabella).Rows(0).Item("ca_status")
            e.Row.Item("cap_dataes") = dsShared.Tables(strNomeTabella).Rows(0).Item("ca_dataes")
            e.Row.Item("xxo_oraes") = dsShared.Tables(strNomeTabella).Rows(0).Item("xx_oraes")

        Catch ex As Exception
            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Presets the activity type from the company default. The write goes through
    ''' BeforeColUpdate_ca_codtaco, which applies the status and date defaults. Nothing happens when
    ''' no default exists or the lookup fails.
    ''' </summary>
    Public Overridable Sub AttivitEmailDefault()
        Dim dt As New DataTable

        Try
            If Not oCldCrac.TrovaDefaultEmail(strDittaCorrente, dt) Then
                Exit Sub
            End If

            If Not dt.Rows.Count = 0 Then
                dsShared.Tables(strNomeTabella).Rows(0).Item("ca_codtaco") = dt.Rows(0).Item("tb_codtaco")
            End If

        Catch ex As Exception
            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try
    End Sub

    Public Overridable Function RitornaAttivitaNotaDefault() As Integer
        Dim lCodice As Integer

        Try
            ' Passes through to the data layer; when an error is reported rather than thrown, the
            ' function returns 0.
            lCodice = oCldCrac.RitornaAttivitaNotaDefault(strDittaCorrente)

            Return lCodice

        Catch ex As Exception
            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try
    End Function

    Public Overridable Function RitornaCampagnaDaOpportun(ByVal lCodoppo As Integer) As Integer
        Dim lCodice As Integer

        Try
            ' Returns the campaign linked to the opportunity as the data layer finds it, or 0 when
            ' an error is reported rather than thrown.
            lCodice = oCldCrac.RitornaCampagnaDaOpportun(strDittaCorrente, lCodoppo)

            Return lCodice

        Catch ex As Exception
            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try
    End Function

    ''' <summary>
    ''' Loads the activity types and drops those with tb_tipolc S, C, U or N, leaving the types for
    ''' which TestPreSalva checks the operator grid.
    ''' </summary>
    Public Overridable Function GetTaco(ByRef dsTaco As DataSet) As Boolean

        Try

            oCldCrac.LeggiTabellaSemplice(strDittaCorrente, "TABTACO", dsTaco)

            For Each dr As DataRow In dsTaco.Tables("TABTACO").Rows

                Select Case CLN__STD.NTSCStr(dr("tb_tipolc"))
                    Case "S", "C", "U", "N"
                        dr.Delete()
                End Select

            Next

            ' AcceptChanges turns the deletions into removals, so dsTaco holds only the remaining
            ' types.
            dsTaco.AcceptChanges()

            Return True

        Catch ex As Exception
            '*** Ritorna il controllo chiamante l'errore
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try

    End Function

End Class
