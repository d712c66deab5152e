' Manages an editable set of loyalty-card rows (table REFITES) for one account or one agent, plus
' the promotion links (dttSharedPromo) attached to a card type. Init wires the data object
' oCldGtes, and it must run first because every other method goes through it. Apri loads the rows,
' adds descriptions and defaults, publishes them as dsShared and hooks its column events to
' BeforeColUpdate and AfterColUpdate, which dispatch by reflection to per-column methods. Most
' validators reject a value by resetting e.ProposedValue to the current cell value and raising a
' message event, rather than by throwing. When oApp.bGPVDisconnesso is set, uniqueness checks, new
' card numbers and saves go to a server through InviaMessaggio text messages instead of the local
' database. Changing a row's card type reloads the promotion table, which has its own column
' handlers, change flag and save path.
Imports SytaVan.CLN__STD

''' <summary>
''' Members used below but not declared here (oApp, ocldBase, dsShared, strDittaCorrente,
''' strNomeDal, bHasChanges, strPrevCelValue, the strActLog fields, InviaMessaggio,
''' ThrowRemoteEvent, GestErrorCallThrow, CustomClass) come from CLERECORE or from the imported
''' CLN__STD module.
''' </summary>
Public Class CLEREGTES
    Inherits CLERECORE

    'PASSWORDS MODULI
    'Modulo BASE
    Private Moduli_P As Integer = 0
    'Modulo EXTRA
    Private ModuliExt_P As Integer = 0

    ''' <summary>
    ''' This is the only one of the six module fields that starts non-zero. All six are private and
    ''' no code in this class assigns them, so each read-only property below returns its initial
    ''' value.
    ''' </summary>
    Private ModuliSup_P As Integer = 33558528
    Private ModuliSupExt_P As Integer = 0

    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>Proprieta' sola lettura valore campo Parametri.Moduli x Modulo Base</summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            ' Assigning to the property name sets the getter's return value. The five getters
            ' below use the same VB idiom.
            Moduli = Moduli_P
        End Get
    End Property
    ''' <summary>Proprieta' sola lettura valore campo Parametri.ModuliExt x Modulo Extra</summary>
    Public ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property

    ''' <summary>Proprieta' sola lettura valore campo Parametri.ModuliSup x Modulo Base GPE</summary>
    Public ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property
    ''' <summary>Proprieta' sola lettura valore campo Parametri.ModuliSupExt x Modulo Extra GPE</summary>
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    ''' <summary>Proprieta' sola lettura valore campo Parametri.ModuliExt x Modulo Base Partnership</summary>
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property
    ''' <summary>Proprieta' sola lettura valore campo Parametri.ModuliPtnExt x Modulo Extra Partnership</summary>
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    'CUSTOMERS
    Public oCldGtes As CLDREGTES

    'ALTRI SETTINGS
    Public bModGPE As Boolean
    ''' <summary>
    ''' Apri and BeforeColUpdate_ret_codrett append the where-usable label to xx_codrett only when
    ''' both bModGPE and bModCCC are True. Nothing in this class sets either flag, so they start
    ''' False unless a caller sets them.
    ''' </summary>
    Public bModCCC As Boolean

    ''' <summary>
    ''' Apri copies in the account and agent of the open card set. SetDefaultValue and
    ''' GeneraDescrizioneTipoT treat lConto = 0 as a set that belongs to an agent.
    ''' BeforeColUpdate_ret_codrett uses lAgente &lt;&gt; 0 to decide which card types may be
    ''' chosen.
    ''' </summary>
    Public lConto As Integer
    Public lAgente As Integer

    ''' <summary>
    ''' Holds the promotion links for one card type. CaricaPromozioniDaTipoTessera replaces the
    ''' table on each call, and bHasChangesPromo tracks its edits separately from bHasChanges on the
    ''' card rows.
    ''' </summary>
    Public dttSharedPromo As System.Data.DataTable
    Public bHasChangesPromo As Boolean

#Region "Tessere"

    ''' <summary>
    ''' Chooses the data-access name, runs the base initialisation that builds ocldBase from it,
    ''' then keeps a typed reference to that object as oCldGtes and initialises it with the
    ''' application. Always returns True.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        ' Only the generic default name is replaced. A value already set to something else is
        ' kept, and the cast to CLDREGTES below relies on the object built from it.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDREGTES"

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' oCldGtes and ocldBase then refer to the same object, so calls through either reach the
        ' same connection and settings.
        oCldGtes = ocldBase

        oCldGtes.Init(oApp)

        Return True
    End Function

    ''' <summary>
    ''' Shortcut for the five-argument Apri with agent 0 and bMostraTutti True. The loaded dataset
    ''' comes back through dsTess.
    ''' </summary>
    Public Overridable Function Apri(ByVal strDitta As String, ByVal lConto As Integer, ByRef dsTess As System.Data.DataSet) As Boolean

        Try

            Apri = Apri(strDitta, lConto, dsTess, 0, True)

        Catch ex As Exception

            ' This catch pattern repeats in the methods below. GestErrorCallThrow decides whether
            ' the formatted error is rethrown as NTSException or raised as a remote event. In the
            ' second case the function falls through and returns its type's default (False, 0 or
            ' Nothing) unless it returns explicitly.
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' Loads the card rows for company strDitta and account lConto (or agent lAgente) into dsTess
    ''' and prepares them as the shared editable dataset. Returns False when the load fails, when a
    ''' custom implementation returns False, or when an error is reported as an event.
    ''' </summary>
    Public Overridable Function Apri(ByVal strDitta As String, ByVal lConto As Integer, ByRef dsTess As System.Data.DataSet, ByVal lAgente As Integer, ByVal bMostraTutti As Boolean) As Boolean

        Try
            Dim outResult As Object = Nothing
            ' Index 2 of this list is dsTess, which is why the custom branch reads the dataset
            ' back from that position after the call.
            Dim arrParArrayList As New ArrayList(New Object() {strDitta, lConto, dsTess, lAgente, bMostraTutti})
            'Verifico se esiste la custom in VB
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), arrParArrayList, outResult) Then
                dsTess = CType(arrParArrayList(2), DataSet)
                Return CBool(outResult)
            End If

            Dim drRow As DataRow

            ' The company is stored before loading because SetDefaultValue, every validator and
            ' every later data call read strDittaCorrente.
            strDittaCorrente = strDitta
            If Not oCldGtes.ApriTessera(strDitta, lConto, dsTess, lAgente, bMostraTutti) Then
                Return False
            End If

            ' The fields are set only after a successful load, so a failed Apri leaves the
            ' previous account and agent in place.
            Me.lConto = lConto
            Me.lAgente = lAgente

            ' Defaults from the database schema are applied first. SetDefaultValue below then
            ' overrides the ones for company, account, agent, type, holder name and start date.
            CType(oCldGtes, CLD__BASE).SetTableDefaultValueFromDB("REFITES", dsTess)

            'Aggiungo identificativo tessere: solo gpv, solo tessera, solo contratto
            'E' necessario usare un ciclo e non usare la RowChangeEvent perché quest'ultima viene gestita solo
            'dopo aver applicato il cfg di visualizzazione e vista la quantita' dei dati interessati al refresh pregiudicherebbe
            'la performance del programma
            If bModGPE AndAlso bModCCC Then
                ' The label is appended to the loaded type description. For example, description
                ' "Gold" with xx_sologpv "S" becomes "Gold (Tessera)". Any other xx_sologpv value
                ' leaves the text unchanged. These labels differ from the ones
                ' BeforeColUpdate_ret_codrett uses when the user picks a type.
                For Each drRow In dsTess.Tables("REFITES").Rows
                    Select Case NTSCStr(drRow("xx_sologpv"))
                        Case "E"
                            drRow("xx_codrett") = NTSCStr(drRow("xx_codrett")) & " (" & oApp.Tr(Me, 130595929417060070, "Sia Tessera che Contratto") & ")"
                        Case "S"
                            drRow("xx_codrett") = NTSCStr(drRow("xx_codrett")) & " (" & oApp.Tr(Me, 130595929440286791, "Tessera") & ")"
                        Case "N"
                            drRow("xx_codrett") = NTSCStr(drRow("xx_codrett")) & " (" & oApp.Tr(Me, 130595929458055957, "Contratto") & ")"
                    End Select

                Next
            End If

            ' Receives the account passed in, while the agent default comes from the field just
            ' assigned.
            SetDefaultValue(dsTess, lConto)

            ' dsShared is the dataset that the base save, TestPreSalva and every validator work
            ' on. It refers to the caller's dsTess object, so the caller sees every later edit.
            dsShared = dsTess

            ' The handlers are attached only after the labels and defaults are in place, so the
            ' label edits in the loop above never go through the column validators.
            AddHandler dsShared.Tables("REFITES").ColumnChanging, AddressOf Me.BeforeColUpdate
            AddHandler dsShared.Tables("REFITES").ColumnChanged, AddressOf Me.AfterColUpdate

            'ACTIVITY LOG
            strActLog = ocldBase.GetSettingBus("BSREGTES", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
            ' A blank program setting means no choice was made, and the application-wide
            ' ScriviActlogD flag decides. When that flag is True the setting becomes "-1";
            ' otherwise it stays blank.
            If strActLog = " " Then
                If oApp.ScriviActlogD = True Then
                    strActLog = "-1"
                End If
            End If
            ' Program name, logged object and translated description used for activity-log entries
            ' about this table.
            strActLogProg = "BSREGTES"
            strActLogNomOggLog = "refites"
            strActLogDesLog = oApp.Tr(Me, 130010942284687500, "tessere")

            ' Marks the label edits and other load-time changes as original. TestPreSalva, the
            ' DiffGram sent by Salva and the duplicate-number search then see only rows the user
            ' adds or changes afterwards.
            dsShared.Tables("REFITES").AcceptChanges()

            bHasChanges = False

            Apri = True
        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets column defaults so a new REFITES row starts with the current company, account, agent,
    ''' holder name and today's date. It also gets the card type when exactly one valid type exists.
    ''' </summary>
    Public Overridable Sub SetDefaultValue(ByRef ds As System.Data.DataSet, ByVal lConto As Integer)
        Dim dttTipiTess As System.Data.DataTable = Nothing
        Dim strTmpRagSoc As String = ""

        Try
            ds.Tables("REFITES").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("REFITES").Columns("ret_conto").DefaultValue = lConto
            ds.Tables("REFITES").Columns("ret_codcage").DefaultValue = lAgente

            ' If the valid-type lookup fails, the method exits early and the type, holder name and
            ' start date defaults are not set.
            If Not oCldGtes.SelTipoTesseraValido(strDittaCorrente, dttTipiTess) Then Exit Sub

            ' With zero or several valid types no default type is chosen. The user must pick one,
            ' and TestPreSalva refuses a row whose type is still 0.
            If dttTipiTess.Rows.Count = 1 Then
                ds.Tables("REFITES").Columns("ret_codrett").DefaultValue = dttTipiTess.Rows(0).Item("tb_codrett")
                ds.Tables("REFITES").Columns("xx_codrett").DefaultValue = dttTipiTess.Rows(0).Item("tb_desrett")
            End If

            ' The holder name comes from the account registry when the account is non-zero,
            ' otherwise from the agent table. With both zero no lookup runs and the default holder
            ' stays as initialised.
            If lConto <> 0 Then
                oCldGtes.ValCodiceDb(NTSCStr(lConto), strDittaCorrente, "ANAGRA", "N", strTmpRagSoc, Nothing, "", "", "")
            ElseIf lAgente <> 0 Then
                oCldGtes.ValCodiceDb(NTSCStr(lAgente), strDittaCorrente, "TABCAGE", "N", strTmpRagSoc, Nothing, "", "", "")
            End If
            ds.Tables("REFITES").Columns("ret_intest").DefaultValue = strTmpRagSoc

            ' Stored as a short date string, so its text follows the current culture's date
            ' format.
            ds.Tables("REFITES").Columns("ret_dtiniz").DefaultValue = Now.ToShortDateString()
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' In disconnected mode the server must approve the save before the base save runs. Otherwise
    ''' the method goes straight to the base Salva.
    ''' </summary>
    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
        Try

            If oApp.bGPVDisconnesso Then
                Dim strMsg As String = ""
                Dim strXmlDs, strXmlDsDiff As String

                Dim outStreamDs, outStreamDsDiff As System.IO.StringWriter

                outStreamDs = New System.IO.StringWriter
                outStreamDsDiff = New System.IO.StringWriter

                ' Two serialisations of the same dataset: one with its schema, and one as a
                ' DiffGram that carries original and current row versions, which lets the receiver
                ' tell inserted, modified and deleted rows apart.
                dsShared.WriteXml(outStreamDs, XmlWriteMode.WriteSchema)
                dsShared.WriteXml(outStreamDsDiff, XmlWriteMode.DiffGram)

                strXmlDs = outStreamDs.ToString
                strXmlDsDiff = outStreamDsDiff.ToString

                'Invio messaggio di salvataggio: PROTOCOLLO (SAVET~|~StringaXmlDs~|~bDelete~|~stringaXmlDsDiff)
                If Not InviaMessaggio("SAVET~|~" & strXmlDs & "~|~" & bDelete & "~|~" & strXmlDsDiff, strMsg) Then
                    Salva = False
                    Exit Function
                End If

                ' The reply is parsed with CBool. "False" means the server refused, and a reply
                ' that is not a boolean string throws and ends in the catch block.
                If Not CBool(strMsg) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130010826379375000, "Il server non è raggiungibile o non ha autorizzato l'operazione. Impossibile procedere con il salvataggio")))
                    Salva = False
                    Exit Function
                End If
            End If

            ' Runs in both modes. In disconnected mode it runs only after the send succeeded and
            ' the server answered True.
            Salva = MyBase.Salva(bDelete)
        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Empty hook that BeforeColUpdate calls when a row without a card number is edited in another
    ''' column. It does nothing and returns False unless a derived class overrides it.
    ''' </summary>
    Public Overridable Function OnAddNewRow(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

    End Function

    ''' <summary>
    ''' Gets the next card number into lProgr. In disconnected mode the server supplies it;
    ''' otherwise it is the stored maximum plus one, so MAXTES 41 gives 42.
    ''' </summary>
    Public Overridable Function RitornaProssimoProgressivo(ByRef lProgr As Integer) As Boolean
        Dim dttTmp As New System.Data.DataTable
        Dim strMsg As String = ""

        Try

            If oApp.bGPVDisconnesso Then
                'Chiedo al server il progressivo con protocollo NTESS
                InviaMessaggio("NTESS", strMsg)
                ' A reply that converts to 0 is treated as the server assigning no number, and
                ' lProgr is left unchanged.
                If CLN__STD.NTSCInt(strMsg) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130159389538816872, "Il server non ha assegnato un numero di tessera.")))
                    Return False
                End If

                lProgr = CLN__STD.NTSCInt(strMsg)
            Else
                If Not oCldGtes.MaxTessera(strDittaCorrente, dttTmp) Then Return False

                ' The number is computed here, not reserved. Uniqueness is checked again when it
                ' is written into ret_codtes through BeforeColUpdate_ret_codtes.
                lProgr = CLN__STD.NTSCInt(dttTmp.Rows(0).Item("MAXTES")) + 1
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Always uses the local database, even in disconnected mode. The value returned in lProgr is
    ''' the stored maximum plus one, not the maximum itself.
    ''' </summary>
    Public Overridable Function MaxTessera(ByRef lProgr As Integer) As Boolean
        Dim dttTmp As New System.Data.DataTable

        Try
            If Not oCldGtes.MaxTessera(strDittaCorrente, dttTmp) Then Return False

            lProgr = CLN__STD.NTSCInt(dttTmp.Rows(0).Item("MAXTES")) + 1

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    '-----------------------------------------------------
    '                     BEFORE COL UPDATE
    '-----------------------------------------------------
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strScartoCheck As String = ""
        Dim myMethod As System.Reflection.MethodInfo
        Dim strName As String

        ' Runs on every REFITES cell change in this order: short-field range check, the empty-row
        ' hook, then dispatch to a method named BeforeColUpdate_ followed by the lower-cased
        ' column name. For example, a change to ret_Barcode calls BeforeColUpdate_ret_barcode.
        Try
            'CHECK sui campi shorttype sforano
            If Not CLN__STD.CheckCellaShort(e, strScartoCheck) Then Throw New NTSException(oApp.Tr(Me, 128067822802778673, strScartoCheck))

            'Aggiungo la testata se manca
            If Not e.Column.ColumnName = "ret_codtes" And NTSCInt(e.Row("ret_codtes")) = 0 Then
                ' Reached when the column is not ret_codtes and the row's card number is still 0.
                ' VB's And evaluates both sides, so the row value is read even when the column
                ' test already fails.
                Me.OnAddNewRow(sender, e)
            End If

            'cerco dinamicamente la funzione <resource>_BeforeColUpdate_<campo>,
            strName = "BeforeColUpdate_" & e.Column.ColumnName.ToLower

            'se esiste la eseguo
            myMethod = Me.GetType.GetMethod(strName)
            ' GetMethod without binding flags finds only public members and matches the name
            ' case-sensitively, so a per-column handler must be public and spelled in lower case
            ' after the prefix. An exception thrown inside the invoked handler arrives wrapped in
            ' TargetInvocationException.
            If Not myMethod Is Nothing Then myMethod.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_ret_codtes(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim drTmp() As DataRow
        Dim dttTmp As New System.Data.DataTable

        Try
            'Verifico che il numero inserito non sia stato usato su righe trattenute in memoria::solo il gpe può inserire e/o modificare tessere
            drTmp = dsShared.Tables("REFITES").Select("ret_codtes = " & e.ProposedValue.ToString, "", DataViewRowState.OriginalRows Or DataViewRowState.Added)
            ' The only match tolerated is the edited row itself, for example when an added row
            ' already holds the proposed number.
            If drTmp.Length > 0 AndAlso Not (drTmp.Length = 1 AndAlso drTmp(0) Is e.Row) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129471718030542840, "Il codice inserito è già stato utilizzato. Inserire un codice non utilizzato")))
                ' Rejection pattern used by most validators here: the proposed value is reset to
                ' the current cell value. The change then completes as a no-op instead of raising
                ' an exception that would abort the edit.
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Exit Sub
            End If

            If oApp.bGPVDisconnesso Then
                'Verifica che non ci siano tessere salvate su database con lo stesso codice
                'Invio messaggio verifica codice: PROTOCOLLO (CODTE~|~Codice)
                Dim strMsg As String = ""
                ' Server reply convention: "-1" means no answer, "0" means the number is free, and
                ' any other reply is the account already holding that number.
                InviaMessaggio("CODTE~|~" & NTSCStr(e.ProposedValue), strMsg)
                Select Case strMsg

                    Case "-1"
                        'Nessuna risposta dal server
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130160258024552175, "Il server non ha risposto al messaggio. Impossibile continuare.")))
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        Exit Sub
                    ' A free number is accepted as proposed.
                    Case "0"
                        Exit Sub
                    Case Else
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130160258384524957, "Il codice inserito è già in uso sul conto '|" & CStr(NTSCInt(strMsg)) & "|'. Inserire un codice non utilizzato")))
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        Exit Sub
                End Select
            Else
                ' If the database lookup itself fails, the method exits and the proposed number is
                ' accepted without this check.
                If Not oCldGtes.VerificaCodiceUsato(strDittaCorrente, NTSCInt(e.ProposedValue), dttTmp) Then Exit Sub

                ' Any stored card with this number rejects it, and the message names that card's
                ' account.
                If dttTmp.Rows.Count > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129471758973542349, "Il codice inserito è già in uso sul conto '|" & CStr(NTSCInt(dttTmp.Rows(0).Item("ret_conto"))) & "|'. Inserire un codice non utilizzato")))
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Exit Sub
                End If
            End If


        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_ret_codrett(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strTmp As String = ""
        Dim dttTmp As New System.Data.DataTable

        Try
            'Se non valorizzato, esco
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codrett") = ""
                Exit Sub
            End If

            ' ValCodiceDb returns the description in strTmp and the type's row in dttTmp. A failed
            ' lookup keeps the old type.
            If oCldGtes.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABRETT", "N", strTmp, dttTmp, "", "", "") Then

                'Se il tipo tessera è riservato agli agenti o ai clienti ne impedisco la selezione nell'anagrafica non corrispondente
                If NTSCStr(dttTmp.Rows(0).Item("tb_sologpv")) = "A" AndAlso lAgente = 0 Then
                    ' A type whose tb_sologpv is "A" may be chosen only in an agent set (lAgente
                    ' non-zero). Every other type may be chosen only in an account set. Each
                    ' branch keeps the previous type.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130679636191439031, "Tipo tessera riservato agli agenti")))
                    e.ProposedValue = e.Row("ret_codrett")
                    Exit Sub

                ElseIf NTSCStr(dttTmp.Rows(0).Item("tb_sologpv")) <> "A" AndAlso lAgente <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130679634635125362, "Tipo tessera riservato ai clienti\fornitori")))
                    e.ProposedValue = e.Row("ret_codrett")
                    Exit Sub
                End If

                'Se la tessera è prepagata ed inoltre è selezionato un tipo tessera non prepagato allora verifico che la tessera non sia in uso
                If NTSCStr(e.Row("xx_prepagata")) = "S" AndAlso NTSCStr(dttTmp.Rows(0).Item("tb_prepagata")) = "N" Then

                    ' Applies only when switching from a prepaid type to a non-prepaid one.
                    ' xx_prepagata still holds the previous type's flag at this point because it
                    ' is overwritten further down.
                    If oCldGtes.CheckTesseraInUso(strDittaCorrente, CLN__STD.NTSCInt(e.Row("ret_codtes"))) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130274331424285731, "Il credito della tessera è stato movimentato." & vbNewLine & _
                                                                      "Non è possibile selezionare un tipo tessera che non sia prepagato.")))
                        e.ProposedValue = e.Row("ret_codrett")
                        Exit Sub
                    End If

                End If

                'Codice tipo tessera
                'Visualizzo accanto ad esso dove è utilizzabile rispetto al GPV
                If bModGPE AndAlso bModCCC Then

                    ' Only E, S and N get a label. These texts differ from the ones Apri appends
                    ' to rows loaded from the database.
                    Select Case NTSCStr(dttTmp.Rows(0).Item("tb_sologpv"))

                        Case "E"
                            strTmp = strTmp & " (" & oApp.Tr(Me, 130595901614209408, "Valido ovunque") & ")"
                        Case "S"
                            strTmp = strTmp & " (" & oApp.Tr(Me, 130595901855808492, "Solo GPV") & ")"
                        Case "N"
                            strTmp = strTmp & " (" & oApp.Tr(Me, 130595901870150399, "Escluso GPV") & ")"
                    End Select

                End If

                ' The description, the usable-where flag and the prepaid flag are written before
                ' the new type is committed, so from here on they describe the newly chosen type.
                e.Row("xx_codrett") = strTmp

                'Prendo l'attributo del tipo tessera
                e.Row("xx_sologpv") = dttTmp.Rows(0).Item("tb_sologpv")

                'Prendo l'informazione della tessera prepagata in modo da capire quando il tipo tessera selezionato prevede la movimentazione
                e.Row("xx_prepagata") = dttTmp.Rows(0).Item("tb_prepagata")

                'Tipo tessera scaduto
                If NTSCDate(dttTmp.Rows(0).Item("tb_dtscad")) < Now Then _
                            ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130124113346090342, "Attenzione! Il tipo indicato risulta scaduto.")))

            Else
                ' Unknown type code: the old value is kept, and this method shows no message.
                e.ProposedValue = e.Row("ret_codrett")
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_ret_barcode(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim drTmp() As DataRow
        Dim dttTmp As New System.Data.DataTable

        Try
            'Verifico che il barcode inserito non sia stato usato su righe trattenute in memoria::solo il gpe può inserire e/o modificare tessere
            drTmp = dsShared.Tables("REFITES").Select("ret_barcode = '" & e.ProposedValue.ToString.Replace("'", "''") & "'", Nothing, DataViewRowState.CurrentRows)
            If drTmp.Length > 0 Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129471760735270761, "Il barcode è già stato utilizzato. Inserire un barcode diverso")))
                Exit Sub
            End If

            If oApp.bGPVDisconnesso Then
                'Verifica che non ci siano tessere salvate su database con lo stesso barcode
                'Invio messaggio verifica codice: PROTOCOLLO (BARTE~|~Barcode)
                Dim strMsg As String = ""
                ' Same reply convention as the card-number check: "-1" no answer, "0" free,
                ' otherwise the account using the barcode.
                InviaMessaggio("BARTE~|~" & NTSCStr(e.ProposedValue), strMsg)
                Select Case strMsg
                    Case "-1"
                        'Nessuna risposta dal server
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130160261335707936, "Il server non ha risposto al messaggio. Impossibile continuare.")))
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        Exit Sub
                    Case "0"
                        Exit Sub
                    Case Else
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130160261314679307, "Il barcode inserito è già in uso sul conto '|" & CStr(NTSCInt(strMsg)) & "|'. Inserire un barcode non utilizzato")))
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        Exit Sub
                End Select
            Else
                ' A failed lookup exits and accepts the barcode unchecked.
                If Not oCldGtes.VerificaBarcodeUsato(strDittaCorrente, NTSCStr(e.ProposedValue), dttTmp) Then Exit Sub

                If dttTmp.Rows.Count > 0 Then
                    ' The message names both the card and the account that already use the
                    ' barcode.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130160261357100197, "Il barcode è già in uso sulla tessera '|" & CStr(NTSCInt(dttTmp.Rows(0).Item("ret_codtes"))) & "|' del conto '|" & CStr(NTSCInt(dttTmp.Rows(0).Item("ret_conto"))) & "|'. Inserire un barcode non utilizzato")))
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_ret_tescoll(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dttTmp As New System.Data.DataTable

        Try
            'Azzera il campo descrizione a seguito di rimozione della tessera collegata
            If NTSCInt(e.ProposedValue) = 0 Then
                ' Zero unlinks the card and clears the linked card's description.
                e.Row("xx_tescoll") = ""
                Exit Sub
            End If

            ' The input may be a scanned barcode. If it matches a stored barcode, the value
            ' becomes that card's number, so a barcode found on card 15 turns into 15. Otherwise
            ' the input is taken as a card number.
            If oCldGtes.VerificaBarcodeUsato(strDittaCorrente, NTSCStr(e.ProposedValue), dttTmp) Then

                'Gestisce la scansione del numero tessera
                If dttTmp.Rows.Count > 0 Then e.ProposedValue = dttTmp.Rows(0).Item("ret_codtes")

            End If

            'Controllo che il numero tessera in memoria non sia lo stesso che si sta configurando
            If NTSCInt(e.ProposedValue) = NTSCInt(e.Row("ret_codtes")) Then
                ' A card cannot be linked to itself. The comparison runs after the barcode
                ' translation, so scanning the card's own barcode is also refused.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129804345223448848, "Il numero della tessera collegata non può essere la stessa tessera che si sta configurando.")))
                e.ProposedValue = e.Row("ret_tescoll")
                Exit Sub
            End If

            ' Confirms the linked card exists and copies its description into xx_tescoll. An
            ' unknown number resets the link to 0 rather than to the previous value.
            If oCldGtes.VerificaCodiceUsato(strDittaCorrente, NTSCInt(e.ProposedValue), dttTmp) Then
                'Controllo che il numero tessera esista
                If dttTmp.Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129634868329600334, "Tessera inesistente")))
                    e.ProposedValue = 0
                Else
                    e.Row("xx_tescoll") = dttTmp.Rows(0).Item("ret_destes")
                End If

            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_ret_coddest(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strRagSoc As String = ""

        Try

            ' The destination is validated against the row's own account (ret_conto). Unlike the
            ' group fields, a zero value has no shortcut and also goes through the lookup.
            If oCldGtes.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "DESTDIV", "N", strRagSoc, Nothing, NTSCStr(e.Row("ret_conto")), "", "") Then
                e.Row("xx_coddest") = strRagSoc
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130722612381294280, "Destinazione non valida")))
                e.ProposedValue = e.Row("ret_coddest")
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_ret_contogruppo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strTmp As String = ""
        Dim dttTmp As New System.Data.DataTable

        Try
            'Se non valorizzato, esco
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_contogruppo") = ""
                Exit Sub
            End If

            ' The group account is looked up in the account registry. A failed lookup keeps the
            ' previous value.
            If oCldGtes.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ANAGRA", "N", strTmp, dttTmp, "", "", "") Then

                'Se il tipo conto è padre (Soggetto)
                If NTSCStr(dttTmp.Rows(0).Item("an_tipo")) = "S" Then
                    ' An account whose an_tipo is "S" is refused as a group account.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130595923315569581, "Conto non valido")))
                    e.ProposedValue = e.Row("ret_contogruppo")
                Else
                    e.Row("xx_contogruppo") = strTmp
                End If

            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130722612330488070, "Conto non valido")))
                e.ProposedValue = e.Row("ret_contogruppo")
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_ret_destgruppo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strRagSoc As String = ""

        Try
            'Se conto non valorizzato, esco
            If CLN__STD.NTSCInt(e.Row("ret_contogruppo")) = 0 Then
                ' A group destination needs a group account first. This is checked before the zero
                ' shortcut, so even clearing the field is refused while no group account is set.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130722602354987101, "Prima indicare il conto")))
                e.ProposedValue = e.Row("ret_destgruppo")
                Exit Sub
            End If

            'Se la destinazione non è valorizzata, esco
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_destgruppo") = ""
                Exit Sub
            End If

            ' Validated against the group account in ret_contogruppo, not the row's own account.
            If oCldGtes.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "DESTDIV", "N", strRagSoc, Nothing, NTSCStr(e.Row("ret_contogruppo")), "", "") Then

                e.Row("xx_destgruppo") = strRagSoc
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130722602326170280, "Destinazione non valida")))
                e.ProposedValue = e.Row("ret_destgruppo")
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    '-----------------------------------------------------
    '                     AFTER COL UPDATE
    '-----------------------------------------------------
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim myMethod As System.Reflection.MethodInfo
        Dim strName As String

        ' Runs after every completed REFITES cell change, including changes a validator reset to
        ' the old value, so bHasChanges becomes True even after a refused edit.
        Try

            bHasChanges = True

            ' Commits any pending edit on the row before the per-column handler runs, so that
            ' handler sees committed values.
            e.Row.EndEdit()
            e.Row.EndEdit()

            'cerco dinamicamente la funzione <resource>_AfterColUpdate_<campo>,
            strName = "AfterColUpdate_" & e.Column.ColumnName.ToLower

            'se esiste la eseguo
            myMethod = Me.GetType.GetMethod(strName)
            ' Same reflection dispatch as BeforeColUpdate, with the AfterColUpdate_ prefix. For
            ' example, a type change reaches AfterColUpdate_ret_codrett.
            If Not myMethod Is Nothing Then myMethod.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    Public Overridable Sub AfterColUpdate_ret_codrett(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Every committed type change reloads the promotion links for the new type, even when a
        ' validator kept the old value. It then raises CARICAPROMO so listeners can pick up the
        ' new dttSharedPromo.
        Try

            'Carica le promozioni relative al tipo tessera
            CaricaPromozioniDaTipoTessera(NTSCInt(e.ProposedValue))

            ThrowRemoteEvent(New NTSEventArgs("CARICAPROMO", ""))

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try
    End Sub

#End Region

#Region "Test & Cancella"
    ''' <summary>
    ''' Checks added and modified rows before saving: each needs a non-zero card number and a
    ''' non-zero card type. The first failing row shows a message and returns False. Unchanged and
    ''' deleted rows are not checked.
    ''' </summary>
    Public Overrides Function TestPreSalva() As Boolean
        Dim i As Integer = 0
        Dim drRows() As DataRow

        Try
            drRows = dsShared.Tables("REFITES").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            For i = 0 To drRows.Length - 1
                'Codice 0 durante la creazione dell'utente
                If NTSCInt(drRows(i).Item("ret_codtes")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129471718030699077, "Inserire un codice diverso da 0 ")))
                    Return False
                End If

                'Tipo tessera non inserito
                If NTSCInt(drRows(i).Item("ret_codrett")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130124127666503963, "Inserire un tipo tessera diverso da 0 ")))
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                ' Unlike most methods here, the non-throwing error path returns False explicitly.
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the usage lookup succeeds and finds no movements for the card. nRow
    ''' indexes the table's own Rows collection, so it must be a position in that collection, not in
    ''' a sorted or filtered view.
    ''' </summary>
    Public Overridable Function TestPreCancella(ByVal nRow As Integer) As Boolean
        Dim dttTmp As New System.Data.DataTable
        Dim lNumUtilizzo As Integer = 0

        Try

            If Not oCldGtes.VerificaTesseraInUso(strDittaCorrente, CLN__STD.NTSCInt(dsShared.Tables("REFITES").Rows(nRow).Item("ret_codtes")), dttTmp) Then
                Return False
            End If

            'Se tessera movimentata allora visualizzo messaggio e non ne permetto la cancellazione
            If dttTmp.Rows.Count > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129471802100346193, "La tessera è stata movimentata e non è possibile cancellarla")))
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns -1 when the lookup fails, the account using the number when one is found, or 0 when
    ''' the number is free. This matches the convention of the server replies to CODTE.
    ''' </summary>
    Public Overridable Function VerificaCodiceUsato(ByVal lCodice As Integer) As Integer
        Dim dttTmp As New System.Data.DataTable

        Try
            If Not oCldGtes.VerificaCodiceUsato(strDittaCorrente, lCodice, dttTmp) Then Return -1

            If dttTmp.Rows.Count > 0 Then Return NTSCInt(dttTmp.Rows(0).Item("ret_conto"))

            'Codice non usato
            Return 0

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return -1
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same return convention as VerificaCodiceUsato, applied to barcodes: -1 lookup failure, the
    ''' using account, or 0 when free.
    ''' </summary>
    Public Overridable Function VerificaBarcodeUsato(ByVal strBarcode As String) As Integer
        Dim dttTmp As New System.Data.DataTable

        Try
            If Not oCldGtes.VerificaBarcodeUsato(strDittaCorrente, strBarcode, dttTmp) Then Return -1

            If dttTmp.Rows.Count > 0 Then Return NTSCInt(dttTmp.Rows(0).Item("ret_conto"))

            'Barcode non usato
            Return 0

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return -1
            End If
        End Try
    End Function

    ''' <summary>
    ''' Creates a card type named after the current holder and the current year, flagged for agents
    ''' when the set belongs to an agent. It returns whatever the data object returns.
    ''' </summary>
    Public Overridable Function GeneraTipoTAutomatico() As Integer
        Dim strTmp As String
        Dim bAgente As Boolean

        Try

            ' bAgente is set by reference inside GeneraDescrizioneTipoT, so it reaches the data
            ' call with the holder kind that matches the description.
            strTmp = GeneraDescrizioneTipoT(bAgente)

            Return oCldGtes.GeneraTipoTAutomatico(strDittaCorrente, strTmp, bAgente)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds the holder name, a space and the current year, and reports through bAgente whether
    ''' the holder is an agent.
    ''' </summary>
    Public Overridable Function GeneraDescrizioneTipoT(ByRef bAgente As Boolean) As String
        Dim strTmp As String = ""

        Try
            ' lConto = 0 is taken as an agent set, even when lAgente is also 0. In that case the
            ' lookup runs with code "0".
            If lConto = 0 Then
                Call oCldGtes.ValCodiceDb(lAgente.ToString, strDittaCorrente, "TABCAGE", "N", strTmp, Nothing, "", "", "")
                bAgente = True
            Else
                Call oCldGtes.ValCodiceDb(lConto.ToString, strDittaCorrente, "ANAGRA", "N", strTmp, Nothing, "", "", "")
                bAgente = False
            End If

            strTmp = strTmp & " " & CStr(Now.Year)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        ' Placed after the catch, so when an error is reported as an event, the text built so far
        ' is still returned.
        Return strTmp
    End Function

    ''' <summary>
    ''' Passes the card number and the date range to the data object, which does the copy, and
    ''' returns its result.
    ''' </summary>
    Public Overridable Function Duplica(ByVal lTessera As Integer, ByVal dtDataDa As Date, ByVal dtDataA As Date) As Boolean
        Try
            Return oCldGtes.Duplica(strDittaCorrente, lTessera, dtDataDa, dtDataA)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

#End Region

#Region "Promozioni Collegate"
    Public Overridable Function CaricaPromozioniDaTipoTessera(ByVal lTipoTessera As Integer) As Boolean
        Try
            ' Type 0 is replaced by -999999 before the query. That value then also becomes the
            ' default rel_codrett for new promotion rows.
            If lTipoTessera = 0 Then lTipoTessera = -999999

            dttSharedPromo = oCldGtes.CaricaPromoCollegate(strDittaCorrente, lTipoTessera)

            ' When the data object returns Nothing, dttSharedPromo is left as Nothing and False is
            ' returned. Later promotion methods must not run in that state.
            If dttSharedPromo Is Nothing Then Return False

            CLN__STD.CambiaPrefissoCampiDatatable(dttSharedPromo, "Tab1", "RELINKPT", "tb_", "xx_")

            ' The loaded table must belong to a DataSet, because its DataSet is what receives the
            ' database defaults.
            oCldGtes.SetTableDefaultValueFromDB("RELINKPT", dttSharedPromo.DataSet)

            ' The defaults come after the database defaults so that company and card type override
            ' them.
            SetDefaultValuePromo(dttSharedPromo, lTipoTessera)

            ' The handlers are attached to each newly loaded table. A previously loaded table
            ' keeps its handlers but is no longer referenced by this class.
            AddHandler dttSharedPromo.ColumnChanging, AddressOf Me.BeforeColUpdatePromo
            AddHandler dttSharedPromo.ColumnChanged, AddressOf Me.AfterColUpdatePromo

            ' Any load-time changes become original values, so TestPreSalvaPromo and SalvaPromo
            ' see only the user's later edits.
            dttSharedPromo.AcceptChanges()

            bHasChangesPromo = False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Sub SetDefaultValuePromo(ByRef dttTable As System.Data.DataTable, ByVal lTipoTes As Integer)
        Try
            dttTable.Columns("codditt").DefaultValue = strDittaCorrente
            dttTable.Columns("rel_codrett").DefaultValue = lTipoTes

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reverts row nRow of dttSharedPromo to its last accepted values. RejectChanges removes an
    ''' added row, which shifts the indexes of later rows. The change flag for the whole table is
    ''' then cleared.
    ''' </summary>
    Public Overridable Function RipristinaPromo(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dttSharedPromo.Rows(nRow).RejectChanges()

            bHasChangesPromo = False

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    '-----------------------------------------------------
    '                BEFORE COL UPDATE Promo
    '-----------------------------------------------------
    Public Overridable Sub BeforeColUpdatePromo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strScartoCheck As String = ""
        Dim strName As String

        Dim myMethod As System.Reflection.MethodInfo

        ' Runs on every promotion cell change: skip unchanged values, assign a missing priority,
        ' run the range check, then dispatch to BeforeColUpdatePromo_ followed by the lower-cased
        ' column name.
        Try

            ' When the proposed value equals the current one, "NAME;" is appended to
            ' strPrevCelValue and no checks run. For example, re-entering the same rel_prior adds
            ' "REL_PRIOR;". AfterColUpdatePromo removes that marker and skips its own work.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue += e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            'Assegno la priorità se manca
            If Not e.Column.ColumnName = "rel_prior" Then
                ' Editing any other column of a row whose rel_prior is 0 first assigns it a
                ' priority.
                If NTSCInt(e.Row("rel_prior")) = 0 Then CorpoOnAddNewRowPromo(sender, e)
            End If

            'CHECK sui campi shorttype sforano
            If Not CLN__STD.CheckCellaShort(e, strScartoCheck) Then Throw New NTSException(strScartoCheck)

            'cerco dinamicamente la funzione <resource>_BeforeColUpdatePromo_<campo>,
            strName = "BeforeColUpdatePromo_" & e.Column.ColumnName.ToLower
            'se esiste la eseguo
            myMethod = Me.GetType.GetMethod(strName)
            ' Same reflection rules as BeforeColUpdate: public handler, lower-case column name
            ' after the prefix.
            If Not myMethod Is Nothing Then myMethod.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    '-----------------------------------------------------
    '                     AFTER COL UPDATE
    '-----------------------------------------------------
    Public Overridable Sub AfterColUpdatePromo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim myMethod As System.Reflection.MethodInfo
        Dim strName As String

        Try
            ' Consumes one marker left by BeforeColUpdatePromo. It removes the first "NAME;"
            ' occurrence, whose length is the name plus the semicolon, and stops, so an unchanged
            ' value neither sets the change flag nor raises GRIAGG.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If


            bHasChangesPromo = True

            ' The GRIAGG payload is the table name and the column name, joined by "§".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()

            'cerco dinamicamente la funzione <resource>_AfterColUpdatePromo_<campo>,
            strName = "AfterColUpdatePromo_" & e.Column.ColumnName.ToLower
            'se esiste la eseguo
            myMethod = Me.GetType.GetMethod(strName)
            ' Runs the per-column after-handler, with the AfterColUpdatePromo_ prefix, only for
            ' real changes.
            If Not myMethod Is Nothing Then myMethod.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdatePromo_rel_codrepr(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dttTmpPr As New System.Data.DataTable
        Dim dttTmpTT As New System.Data.DataTable
        Dim strTipoPromo As String
        Dim dcTemp As System.Data.DataColumn

        Try
            'Se non valorizzato, esco
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codrepr") = ""
                Exit Sub
            End If

            ' Loads the promotion's row. The card type of the row's rel_codrett is then loaded so
            ' the two kinds can be compared.
            If oCldGtes.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABREPR", "N", "", dttTmpPr, "", "", "") Then

                'Verifico che il Tipo Promo sia compatibile con il tipo Tessera corrente
                oCldGtes.ValCodiceDb(NTSCStr(e.Row("rel_codrett")), strDittaCorrente, "TABRETT", "N", "", dttTmpTT, "", "", "")
                ' The card type's tb_sologpv is what gets compared with the promotion's tb_tipopr.
                strTipoPromo = NTSCStr(dttTmpTT.Rows(0).Item("tb_sologpv"))

                ' An incompatible promotion keeps the previous code.
                If Not CompatibilitaTipoTesseraPromozioni(NTSCStr(dttTmpPr.Rows(0).Item("tb_tipopr")), strTipoPromo) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130595806886619895, "La promozione indicata non è supportata dalla Tipologia di Tessera\Contratto corrente")))
                    e.ProposedValue = e.Row("rel_codrepr")
                    Exit Sub
                End If

                'Valorizzo i campi collegati, comprese le descrizioni
                For Each dcTemp In dttTmpPr.Columns
                    ' Copies every promotion column except codditt and ts into the matching xx_
                    ' column by dropping the first three characters, so tb_tipopr goes to
                    ' xx_tipopr. The promotion table needs an xx_ column for each copied column.
                    Select Case dcTemp.ColumnName
                        Case "codditt", "ts"
                            Continue For
                        Case Else
                            e.Row("xx_" & dcTemp.ColumnName.Substring(3)) = dttTmpPr.Rows(0).Item(dcTemp.ColumnName)
                    End Select
                Next

            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129387175800312500, "Promozione inesistente.")))
                e.ProposedValue = e.Row("rel_codrepr")
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validation runs only when not deleting. After a successful data save, the table is marked
    ''' unchanged and the change flag is cleared.
    ''' </summary>
    Public Overridable Function SalvaPromo(ByVal bDelete As Boolean) As Boolean

        Try
            If Not bDelete Then
                If Not TestPreSalvaPromo() Then Return False
            End If

            ' A failed data save leaves the pending changes and the change flag as they were.
            If Not oCldGtes.SalvaPromozioni(strDittaCorrente, dttSharedPromo) Then Return False

            dttSharedPromo.AcceptChanges()
            bHasChangesPromo = False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function TestPreSalvaPromo() As Boolean
        Dim drRows() As DataRow
        Dim i As Integer

        Try
            ' Only added and modified rows are checked. Rows deleted or left unchanged are not
            ' checked.
            drRows = dttSharedPromo.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            For i = 0 To drRows.Length - 1
                If NTSCInt(drRows(i).Item("rel_codrepr")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130595810088688376, "Indicare il codice promozione da associare")))
                    Return False
                End If

                ' Counts current rows with the same promotion and card type; more than one is a
                ' duplicate. For example, two rows linking promotion 5 to type 3 are refused. Both
                ' values are numeric and placed unquoted in the filter.
                If dttSharedPromo.Select("rel_codrepr = " & NTSCInt(drRows(i).Item("rel_codrepr")) & " AND rel_codrett = " & NTSCInt(drRows(i).Item("rel_codrett"))).Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130669152614504838, "La promozione è già associata al questo tipo tessera\contratto.")))
                    Return False
                End If

            Next

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function CorpoOnAddNewRowPromo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim drRows() As DataRow

        Try
            ' The aggregate filter selects the rows whose rel_prior equals the table's maximum.
            ' The new priority is that maximum plus 10, so 30 gives 40. An empty table gives 10.
            drRows = dttSharedPromo.Select("MAX(rel_prior) = rel_prior")

            If drRows.Length = 0 Then
                ' Writing rel_prior raises the promotion column events again. This method is not
                ' re-entered because BeforeColUpdatePromo skips the priority step when the column
                ' is rel_prior.
                e.Row("rel_prior") = 10
            Else
                e.Row("rel_prior") = NTSCInt(drRows(0).Item("rel_prior")) + 10
            End If

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Passes the company and card type to the data object and returns its count. It returns 0 when
    ''' an error is reported as an event.
    ''' </summary>
    Public Overridable Function NumeroUtilizziTipoTessera(ByVal lTipoTessera As Integer) As Integer
        Try
            Return oCldGtes.NumeroUtilizziTipoTessera(strDittaCorrente, lTipoTessera)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

#End Region

End Class
