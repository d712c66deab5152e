' Business logic for editing a lead together with its contact rows (ORGANIG), its operator access
' rows (ACCLEAD) and optional extension data (ANAEXT), sitting between a user interface and the
' CLDCRLEAD data layer held in oCldLead. Each area follows the same cycle. An Apri* method loads a
' DataSet through the data layer, applies database and code defaults, keeps it in a shared field
' and attaches BeforeColUpdate/AfterColUpdate to its table. Edits then pass through those
' handlers, which dispatch by reflection to per-column BeforeColUpdate_<column> methods, and a
' TestPreSalva* check plus a Salva* method write the table back, while a Ripristina* method
' rejects pending changes. ApriTutto has to run before the lead save and the contact methods,
' because it fills dsShared, bNew and lCodlead, which they read. On an exception most methods
' either rethrow it wrapped in NTSException or raise it as a remote event and return their type's
' default, as CLN__STD.GestErrorCallThrow decides.
Option Strict On

Imports System.Reflection

Imports SytaVan.CLN__STD

''' <summary>
''' Relies on base-class state that its methods read and set: dsShared, ocldBase, bHasChanges, the
''' strActLog* fields, strPrevCelValue and oCleComm.
''' </summary>
Public Class CLECRLEAD
    Inherits CLE__BASE
    ''' <summary>
    ''' Typed reference to the data-layer object created by the base class, set in Init by casting
    ''' ocldBase, so both names point to the same instance. VB identifiers are case-insensitive, so
    ''' ocldLead in the code below is this same field.
    ''' </summary>
    Public oCldLead As CLDCRLEAD
    ''' <summary>
    ''' When True, typing a description on a new lead no longer copies its first 20 characters into
    ''' le_siglaric (see BeforeColUpdate_le_descr1).
    ''' </summary>
    Public bNonProporreSiglaRic As Boolean = False
    ''' <summary>
    ''' Set to True by AfterColUpdate for a change on any watched table, not only ORGANIG, and
    ''' cleared by ApriOrganig, SalvaOrganig and RipristinaOrga; RecordIsChangedOrga exposes it.
    ''' </summary>
    Public bHasChangesOrga As Boolean = False
    ''' <summary>
    ''' Only ever reset to False in this class (ApriAcclead, RipristinaAcclead, a successful
    ''' SalvaAcclead); AfterColUpdate does not set it.
    ''' </summary>
    Public bHasChangesAccl As Boolean = False
    ''' <summary>
    ''' True while the opened lead has not yet been written. ApriTutto sets it from bNuovo as its
    ''' last step and SalvaLead clears it after a successful write. TestPreSalva, SalvaLead,
    ''' BeforeColUpdate_le_descr1 and TestPreSalvaOrganig branch on it.
    ''' </summary>
    Public bNew As Boolean = False
    ''' <summary>
    ''' Cleared by RipristinaOrga; no method of this class sets it to True.
    ''' </summary>
    Public bNewOrga As Boolean = False
    ''' <summary>
    ''' Suppresses the non-blocking privacy warning that TestPreSalva raises when le_privacy is not
    ''' "S".
    ''' </summary>
    Public bDisattivaMessaggioPrivacy As Boolean = False
    Public bAccmod As Boolean = True
    ''' <summary>
    ''' Drives BeforeColUpdate_og_codcont: when False the contact code must stay 0, and when True a
    ''' non-zero code is required.
    ''' </summary>
    Public bGestTabcont As Boolean = False
    ''' <summary>
    ''' Enables the ANAEXT extension row. ApriTutto adds one for a new lead and TestPreSalva stamps
    ''' its last row. VerificaEstensioni switches it off when the data layer returns an empty table.
    ''' </summary>
    Public bGestAnaExt As Boolean = False
    ''' <summary>
    ''' Code of the lead opened by ApriTutto. It is the default for ax_codlead and opcr_codlead, the
    ''' og_codlead of a new contact row, and the key for the follow-up calls in SalvaLead.
    ''' </summary>
    Public lCodlead As Integer = 0
    ''' <summary>
    ''' Progressive of the ORGANIG row last opened by ApriOrganig.
    ''' </summary>
    Public lProgr As Integer = 0
    ''' <summary>
    ''' Last-update stamp of the lead as read from the database, used by TestPreSalva as an
    ''' optimistic concurrency check. A different value in the database means another save happened
    ''' after loading. For a new lead it holds a fixed placeholder date string, which is never
    ''' compared because the check is skipped while bNew is True.
    ''' </summary>
    Public strUltaggLeads As String = ""
    Public strMsg As String = ""
    Public strDeslead As String = ""
    Public strDesconto As String = ""
    Public strDesdest As String = ""
    ''' <summary>
    ''' Contact DataSet kept by ApriOrganig; SalvaOrganig, TestPreSalvaOrganig and RipristinaOrga
    ''' work on it.
    ''' </summary>
    Public dsSharedOrga As DataSet
    ''' <summary>
    ''' Operator access DataSet kept by ApriAcclead and used by the Acclead test, save and restore
    ''' methods.
    ''' </summary>
    Public dsSharedAccl As DataSet
    ''' <summary>
    ''' Extension DataSet kept by ApriTutto; TestPreSalva writes user and time on its last ANAEXT
    ''' row.
    ''' </summary>
    Public dsSharedAnaext As DataSet
    Public bVisLeadConto As Boolean

    ''' <summary>
    ''' Fixed value returned by Moduli. No member of this class assigns it, or any of the other
    ''' Moduli*_P fields below, after initialisation.
    ''' </summary>
    Private Moduli_P As Integer = 4096

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Private ModuliExt_P As Integer = 32

    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Private ModuliSup_P As Integer = 8

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property


    Private ModuliSupExt_P As Integer = 0

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Private ModuliPtn_P As Integer = 0

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Private ModuliPtnExt_P As Integer = 0

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property


    ''' <summary>
    ''' Snapshot of the ORGANIG table taken by ApriOrganig before any edit, passed together with the
    ''' current table to the two automatic-activity calls in SalvaOrganig.
    ''' </summary>
    Public dttOrgaOld As DataTable = Nothing

    ''' <summary>
    ''' Chooses the lead data-layer name, runs the base initialisation, then casts the base's data
    ''' object to CLDCRLEAD and initialises it with oApp. Returns True once these steps complete;
    ''' the value returned by MyBase.Init is not used.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean _
                                   , ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        ' Only the generic default name is replaced, so a name set earlier by a derived class is
        ' kept. This must precede MyBase.Init, because the CType cast two lines below throws
        ' InvalidCastException unless ocldBase is a CLDCRLEAD.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDCRLEAD"

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldLead = CType(ocldBase, CLDCRLEAD)
        ocldLead.Init(oApp)
        Return True
    End Function

    ''' <summary>
    ''' Convenience overload that passes nAnno as both the year and lCod. For example, AggNuma("T",
    ''' "A", 5) calls AggNuma("T", "A", 5, 5).
    ''' </summary>
    Public Overridable Function AggNuma(ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer) As Integer
        Try

            Return AggNuma(strTipo, strSerie, nAnno, nAnno)

        Catch ex As Exception
            ' GestErrorCallThrow chooses between rethrowing as NTSException and raising the error
            ' as a remote event; on the event path this function falls through and returns 0.
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Lets a custom class take over the call through CheckInvokeCustomFunction; otherwise forwards
    ''' type, series, year and code to the data layer's AggNuma for the current company.
    ''' </summary>
    Public Overridable Function AggNuma(ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer, ByVal lCod As Integer) As Integer
        Dim strChiave As String = ""

        Try
            Dim arrParameters As ArrayList
            Dim mycallbackobj As Object = Nothing
            arrParameters = New ArrayList(New Object() {strTipo, strSerie, nAnno, lCod})
            ' The parameters are packed in call order so that a custom implementation receives
            ' them as this method does. When it reports that it handled the call, its callback
            ' object, converted with NTSCInt, is the result.
            Dim bCustomInvokeResult As Boolean = CheckInvokeCustomFunction(CBool(CustomClass), Me, System.Reflection.MethodBase.GetCurrentMethod, arrParameters, mycallbackobj)
            If bCustomInvokeResult = True Then
                Return NTSCInt(mycallbackobj)
            End If

            Return ocldLead.AggNuma(strDittaCorrente, strTipo, strSerie, nAnno, lCod, True, True, strChiave)

        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Loads a lead with its contact and extension data, or prepares an empty new lead with a
    ''' freshly numbered code, and makes the loaded DataSets the shared working copies. Returns
    ''' False after a message when the lead is missing in edit mode or already present in new mode.
    ''' </summary>
    Public Overridable Function ApriTutto(ByVal bNuovo As Boolean, ByVal lCodleadIn As Integer, ByRef dsLead As DataSet, ByRef dsOrga As DataSet, ByRef dsAnaext As DataSet) As Boolean
        Dim bOK As Boolean = False
        Dim dtt As New DataTable
        Try
            ' Passes the field bNew, which still holds the state of the previously opened lead;
            ' the field is updated from bNuovo only at the end.
            bOK = oCldLead.GetData(strDittaCorrente, lCodleadIn, bNew, dsLead, dsOrga, dsAnaext)
            If (bOK = False) Then Return False

            ' A missing lead in edit mode stops here, so nothing is shared or hooked.
            If (dsLead.Tables("LEADS").Rows.Count = 0) And (bNuovo = False) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909969594636060, "Lead inesistente.")))

                Return False
            End If

            ' Database defaults come first, so the code defaults set right after override them for
            ' the same columns.
            ocldLead.SetTableDefaultValueFromDB("LEADS", dsLead) 'aggiunto per impostazioni default lette a DB e non sull'XML
            SetDefaultValue(dsLead)

            ocldLead.SetTableDefaultValueFromDB("ANAEXT", dsAnaext)
            ' SetDefaultValueAnaext reads the field lCodlead, which at this point still holds the
            ' previous lead's code. For a new lead, the added ANAEXT row gets ax_codlead
            ' explicitly further down.
            SetDefaultValueAnaext(dsAnaext)

            ocldLead.SetTableDefaultValueFromDB("ORGANIG", dsOrga)
            SetDefaultValueOrganig(dsOrga)

            ' From here dsShared is the lead DataSet read by TestPreSalva, SalvaLead and
            ' IsLeadDeletable. The handlers are attached before the row of a new lead is filled,
            ' so the code and agent assigned below already go through BeforeColUpdate and
            ' AfterColUpdate.
            dsShared = dsLead
            AddHandler dsShared.Tables("LEADS").ColumnChanging, New System.Data.DataColumnChangeEventHandler(AddressOf BeforeColUpdate)
            AddHandler dsShared.Tables("LEADS").ColumnChanged, New System.Data.DataColumnChangeEventHandler(AddressOf AfterColUpdate)
            ' Marks the loaded rows Unchanged, so only later edits count as changes when the table
            ' is written.
            dsShared.Tables("LEADS").AcceptChanges()

            dsAnaext.Tables("ANAEXT").AcceptChanges()
            dsSharedAnaext = dsAnaext

            ' Reset after loading; for a new lead the code below sets it back to True.
            bHasChanges = False
            If bNuovo = True Then
                ' In new mode any loaded row means the code is already taken; the message shown
                ' has the same text as the missing-lead message.
                If dsShared.Tables("LEADS").Rows.Count > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909969625573560, "Lead inesistente.")))

                    Return False
                End If
                ' Added after AcceptChanges, so the row stays in the Added state and is written as
                ' a new record.
                dsShared.Tables("LEADS").Rows.Add(dsShared.Tables("LEADS").NewRow())
                bHasChanges = True
                ' Placeholder stamp; TestPreSalva skips the concurrency comparison while bNew is
                ' True.
                strUltaggLeads = NTSCDate("01/01/1900").ToString()

                '****n-tuple
                lCodleadIn = LegNuma("C8", " ", 0)
                ' The new lead's code is the next number of type "C8" (blank series, year 0), which
                ' AggNuma records as the counter's last.
                lCodleadIn = AggNuma("C8", " ", 0, lCodleadIn)
                ' These assignments fire the column handlers. le_codlead has no BeforeColUpdate_
                ' method, whereas le_agente goes through BeforeColUpdate_le_agente, which looks
                ' the agent up in TABCAGE and fills xx_agente, or clears it when the value is 0.
                ' AfterColUpdate then raises GRIAGG for each column.
                dsShared.Tables("LEADS").Rows(0).Item("le_codlead") = lCodleadIn
                dsShared.Tables("LEADS").Rows(0).Item("le_agente") = oCldLead.GetAgenteOperatore(strDittaCorrente, oApp.User.Nome)

                ' An extension row is created only when extensions are enabled and the data layer
                ' returned none, and it is tied to the new code through ax_codlead.
                If dsAnaext.Tables("ANAEXT").Rows.Count = 0 And bGestAnaExt Then
                    dsAnaext.Tables("ANAEXT").Rows.Add(dsAnaext.Tables("ANAEXT").NewRow())
                    dsAnaext.Tables("ANAEXT").Rows(dsAnaext.Tables("ANAEXT").Rows.Count - 1).Item("ax_codlead") = lCodleadIn
                End If
            Else
                ' For an existing lead, the stamp read here is the one TestPreSalva later compares
                ' with the database.
                strUltaggLeads = oCldLead.GetUltaggLeads(strDittaCorrente, lCodleadIn)
            End If

            ' Set last, so bNew and lCodlead keep their old values if an earlier step returns or
            ' throws.
            bNew = bNuovo
            lCodlead = lCodleadIn
            Return True
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Refuses code -1, the fictitious lead that SalvaLead also refuses to delete and that
    ''' SalvaOrganig moves unlinked contact rows to. Any other code is passed to the data layer for
    ''' the current company.
    ''' </summary>
    Public Overridable Function CancellaLead(ByVal lCodlead As Integer) As Boolean
        Try
            If (lCodlead = -1) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130505060200751909, "Non è possibile cancellare il lead fittizio")))
                Return False
            End If
            Return (oCldLead.CancellaLead(strDittaCorrente, lCodlead))
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Asks the data layer whether the operator name is valid; SalvaLead uses it for the operator
    ''' linked to a new lead. When the exception is raised as an event, it returns False explicitly.
    ''' </summary>
    Public Overridable Function ControllaOperatore(ByVal strOpnome As String) As Boolean
        Try
            Return ((oCldLead.ControllaOperatore(strOpnome)))
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Forwards to the data layer for the current company, filling dsOut by reference and returning
    ''' the data layer's result.
    ''' </summary>
    Public Overridable Function GetCracts(ByVal lLead As Integer, ByRef dsOut As DataSet) As Boolean
        Try
            Return (oCldLead.GetCracts(strDittaCorrente, lLead, dsOut))
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Blocks deletion when the loaded lead is linked to a customer record (le_conto non-zero),
    ''' before asking the data layer, which can also return text in strMsgOut. The le_conto check
    ''' reads Rows(0) of dsShared and not the row for lCodlead, so it assumes lCodlead is the lead
    ''' opened by ApriTutto.
    ''' </summary>
    Public Overridable Function IsLeadDeletable(ByVal lCodlead As Integer, ByRef strMsgOut As String) As Boolean
        Try
            If Not CLN__STD.NTSCInt(dsShared.Tables("LEADS").Rows(0).Item("le_conto")) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129623790225302735, "Attenzione!" & vbCrLf & "Il Lead che si vuole eliminare è collegato all'Anagrafica Clienti." & vbCrLf & "Cancellazione non possibile.")))
                Return False
            End If
            Return oCldLead.IsLeadDeletable(strDittaCorrente, lCodlead, strMsgOut)
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads the numbering value for type, series and year of the current company from the data
    ''' layer. ApriTutto calls it with "C8", " " and 0, then hands the result to AggNuma. Returns 0
    ''' when an exception is raised as an event.
    ''' </summary>
    Public Overridable Function LegNuma(ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer) As Integer
        Try

            Return (ocldLead.LegNuma(strDittaCorrente, strTipo, strSerie, nAnno, True))
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' True once AfterColUpdate has seen a real change on a watched table, until the lead is saved,
    ''' restored or reopened.
    ''' </summary>
    Public ReadOnly Property RecordIsChanged() As Boolean
        Get
            Return (bHasChanges)
        End Get
    End Property

    ''' <summary>
    ''' Discards every pending change in the lead DataSet, including an added new row, and clears
    ''' the change flag. Any exception is swallowed, and the function then returns False.
    ''' </summary>
    Public Overridable Function RipristinaLead() As Boolean
        Try
            bHasChanges = False
            dsShared.RejectChanges()
            Return True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Validates and writes the lead. A normal save checks the operator of a new lead and runs
    ''' TestPreSalva, while a delete only refuses the fictitious lead -1. For a new lead
    ''' InserisciAcclead runs first; then activity creation is triggered and the LEADS table is
    ''' written, cut down to a subset of columns when an existing lead is linked to a customer
    ''' record. Related tables are updated afterwards, and the concurrency stamp is reloaded.
    ''' </summary>
    Public Overridable Function SalvaLead(ByVal bDelete As Boolean, ByVal strOpnome As String, ByVal dsAnaext As DataSet) As Boolean
        Dim bOK As Boolean = False
        Dim c As Integer
        Dim strActlogProgTmp, strActlogNomOggLogTmp, strActlogDesLogTmp As String
        Dim dttTabellaCopia As New DataTable

        strActlogProgTmp = ""
        strActlogNomOggLogTmp = ""
        strActlogDesLogTmp = ""

        Try
            ' bDelete only selects which checks run; nothing in this method removes the row
            ' itself.
            If Not (bDelete) Then 'Test normali
                If bNew Then
                    ' The operator name is required and checked only for new leads.
                    If strOpnome.Trim = "" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909389009757489, "Attenzione!" & vbCrLf & "Indicare un nome operatore associato valido.")))
                        Return False
                    End If

                    If Not ControllaOperatore(strOpnome) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128922997994336015, "Attenzione!" & vbCrLf & "Indicare un nome operatore associato valido.")))
                        Return False
                    End If
                End If

                ' TestPreSalva also stamps le_ultagg and le_opnome, so those columns change only
                ' once all its checks have passed.
                If Not TestPreSalva() Then Return False
            Else

                'Controllo che non cancelliamo il record temporaneo

                If CLN__STD.NTSCInt(dsShared.Tables(strNomeTabella).Rows(0).Item("le_codlead")) = -1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130505058327405242, "Non è possibile cancellare il lead fittizio")))
                    Return False
                End If

            End If

            ' Audit-log details are passed only when strActLog is "-1" (set in SetDefaultValue);
            ' otherwise empty strings go to the write.
            If (strActLog = "-1") Then
                strActlogProgTmp = strActLogProg
                strActlogNomOggLogTmp = strActLogNomOggLog
                strActlogDesLogTmp = strActLogDesLog
            End If


            ' For a new lead, InserisciAcclead runs before the lead itself is written; if it
            ' fails, nothing else is saved.
            If bNew Then
                bOK = oCldLead.InserisciAcclead(strDittaCorrente, strOpnome, CLN__STD.NTSCInt(dsShared.Tables(strNomeTabella).Rows(0).Item("le_codlead")))
                If bOK = False Then
                    Return bOK
                End If

            End If

            'sussistendo i presupposti gestisco la Creazione Automatica Attivita Cambio Status Commerciale Lead
            DirectCast(oCleComm, CLELBMENU).CreazioneAutomaticaAttivita_CambioStatusCommercialeLead(strDittaCorrente, dsShared.Tables(strNomeTabella).Rows(0))


            ' For an existing lead whose le_conto is not "0", the row is copied into a clone of
            ' the table and the listed columns are removed, so the write sends only the remaining
            ' ones. A DBNull le_conto turns into an empty string, which also takes this branch.
            If Not bNew And dsShared.Tables(strNomeTabella).Rows(0).Item("le_conto").ToString <> "0" Then
                dttTabellaCopia = dsShared.Tables(strNomeTabella).Clone()
                ' ImportRow keeps the row's state and original values, so the copy is written as
                ' the same kind of change as the source row.
                dttTabellaCopia.ImportRow(dsShared.Tables(strNomeTabella).Rows(0))

                ' Walks backwards because removing a column shifts the indexes of the ones after
                ' it. With le_coddest 0 the first list also drops le_website, le_webuid and
                ' le_webpwd; with a non-zero le_coddest those three stay in the copy and are
                ' written. Caption equals ColumnName unless it was set separately.
                For c = dttTabellaCopia.Columns.Count - 1 To 0 Step -1
                    If NTSCInt(dsShared.Tables(strNomeTabella).Rows(0).Item("le_coddest")) = 0 Then
                        Select Case dttTabellaCopia.Columns(c).Caption.ToLower()
                            Case "le_descr1", "le_descr2", "le_indir", "le_cap", "le_citta", "le_prov", "le_codfis", "le_pariva", "le_telef", "le_faxtlx", "le_contatt" _
                            , "le_zona", "le_categ", "le_agente", "le_banc1", "le_banc2", "le_abi", "le_cab", "le_note", "le_stato", "le_agente2", "le_note2", "le_email", "le_website" _
                            , "le_usaem", "le_codling", "le_status", "le_codcana", "le_webuid", "le_webpwd", "le_siglaric", "le_cell", "le_titolo", "le_clascon", "le_listino", "le_privacy", "le_latitud", "le_longitud"
                                dttTabellaCopia.Columns.Remove(dttTabellaCopia.Columns(c))
                        End Select
                    Else
                        Select Case dttTabellaCopia.Columns(c).Caption.ToLower()
                            Case "le_descr1", "le_descr2", "le_indir", "le_cap", "le_citta", "le_prov", "le_codfis", "le_pariva", "le_telef", "le_faxtlx", "le_contatt" _
                            , "le_zona", "le_categ", "le_agente", "le_banc1", "le_banc2", "le_abi", "le_cab", "le_note", "le_stato", "le_agente2", "le_note2", "le_email" _
                            , "le_usaem", "le_codling", "le_status", "le_codcana", "le_siglaric", "le_cell", "le_titolo", "le_clascon", "le_listino", "le_privacy", "le_latitud", "le_longitud"
                                dttTabellaCopia.Columns.Remove(dttTabellaCopia.Columns(c))
                        End Select
                    End If
                Next

                bOK = ocldBase.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dttTabellaCopia, strActlogProgTmp, strActlogNomOggLogTmp, strActlogDesLogTmp)
            Else
                bOK = ocldBase.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), strActlogProgTmp, strActlogNomOggLogTmp, strActlogDesLogTmp)
            End If

            ' The change flag is cleared only after a successful write.
            If bOK Then
                'cancello l'organig associato al lead da passare in potenziale
                oCldLead.CancellaOrganig(strDittaCorrente, lCodlead)

                bHasChanges = False

            End If

            ' Runs whatever the result of the write and uses the field lCodlead; a False here ends
            ' the save with False.
            If oCldLead.AggiornaTabelleCorrelate(dsAnaext, lCodlead, bNew) = False Then
                Return False
            End If

            ' bNew is cleared only when the write succeeded, so a retry takes the new-lead path
            ' again, including InserisciAcclead.
            If bOK AndAlso bNew Then bNew = False

            ' Reloading the stamp makes the next TestPreSalva compare against this save.
            strUltaggLeads = oCldLead.GetUltaggLeads(strDittaCorrente, lCodlead)

            Return bOK


        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets up audit logging and code defaults for LEADS. strActLog comes from the BSCRLEAD/OPZIONI
    ''' ScriviActlog setting; when that is a single space and oApp.ScriviActlogD is set, it becomes
    ''' "-1", the value SalvaLead and SalvaOrganig test before passing the log details.
    ''' </summary>
    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        Try

            strActLog = ocldBase.GetSettingBus("BSCRLEAD", "OPZIONI", ".", "ScriviActlog", "0", " ", " ") ' Parametro dell'Actlog
            ' Both conditions must hold: a blank setting and the application-level flag.
            If strActLog = " " Then If oApp.ScriviActlogD Then strActLog = "-1"
            strActLogProg = "BSCRLEAD"
            strActLogNomOggLog = "LEADS"
            strActLogDesLog = oApp.Tr(Me, 128058229647869287, "dati relativi al lead")

            ' Column defaults apply to rows created afterwards, such as the new row ApriTutto
            ' adds.
            ds.Tables("LEADS").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("LEADS").Columns("le_servdtua").DefaultValue = IntSetDate("01/01/1900")
            ds.Tables("LEADS").Columns("le_clirdtua").DefaultValue = IntSetDate("01/01/1900")
            ds.Tables("LEADS").Columns("le_usaem").DefaultValue = "S"
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Defaults the company, ax_tipork "L", the field lCodlead and "A" for the three combo columns;
    ''' values assigned later on a row override these.
    ''' </summary>
    Public Overridable Sub SetDefaultValueAnaext(ByRef ds As DataSet)
        Try

            ds.Tables("ANAEXT").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("ANAEXT").Columns("ax_tipork").DefaultValue = "L"
            ds.Tables("ANAEXT").Columns("ax_codlead").DefaultValue = lCodlead

            ds.Tables("ANAEXT").Columns("ax_combo1").DefaultValue = "A"
            ds.Tables("ANAEXT").Columns("ax_combo2").DefaultValue = "A"
            ds.Tables("ANAEXT").Columns("ax_combo3").DefaultValue = "A"
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub SetDefaultValueOrganig(ByRef ds As DataSet)
        Try

            ' Only the company is defaulted here; ApriOrganig sets the key columns of its new row
            ' explicitly.
            ds.Tables("ORGANIG").Columns("codditt").DefaultValue = strDittaCorrente
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Runs the lead checks in order and returns False at the first blocking one: a required
    ''' description, an unchanged database stamp for an existing lead, ControllaLeadClienti, and,
    ''' for a new lead, no other user having inserted the same code. A duplicate VAT number and
    ''' missing privacy consent only raise messages. When everything passes, it stamps time and user
    ''' on the lead row and, with extensions on, on the last ANAEXT row.
    ''' </summary>
    Public Overrides Function TestPreSalva() As Boolean
        Dim dttControlli As New DataTable
        Try
            ' Works on the first LEADS row, the one ApriTutto adds for a new lead.
            Dim dtr As DataRow = dsShared.Tables("LEADS").Rows(0)
            If CLN__STD.NTSCStr(dtr("le_descr1")).Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909969687136060, "Attenzione!" & vbCrLf & "Il campo 'Ragione sociale (1a parte)' è obbligatorio.")))
                Return False
            End If

            'Controllo se è stato modificato il record
            If Not bNew Then
                ' Example: the lead is loaded with stamp S1, another user saves and the database
                ' now holds S2, so the strings differ and the save is refused until the record is
                ' restored.
                If Not strUltaggLeads = oCldLead.GetUltaggLeads(strDittaCorrente, lCodlead) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909969723073560, "Attenzione!" & vbCrLf & "L'ID Lead che si sta cercando di aggiornare è stata nel frattempo modificato." & vbCrLf & "E' possibile solo ripristinare.")))
                    Return False
                End If
            End If

            'Controllo se la partita iva è gia' presente
            If Not CLN__STD.NTSCStr(dtr("le_pariva")) = "" Then
                If (oCldLead.PartitaIvaGiaEsistente(strDittaCorrente, CLN__STD.NTSCInt(dtr("le_codlead")), CLN__STD.NTSCStr(dtr("le_pariva")), dttControlli)) Then
                    If dttControlli.Rows.Count > 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129561361838906250, "Attenzione!" & vbCrLf & "Partita Iva gia' utilizzata sul Lead: |" & CLN__STD.NTSCInt(dttControlli.Rows(0)("le_codlead")) & "| |" & CLN__STD.NTSCStr(dttControlli.Rows(0)("le_descr1")) & "|")))
                    End If
                End If
            End If

            ' Blocking for new and existing leads alike.
            If Not oCldLead.ControllaLeadClienti(strDittaCorrente) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909969759167310, "Attenzione!" & vbCrLf & "Non è possibile creare nuovi Leads senza aver prima generato i Leads da Clienti/Destinazioni." & vbCrLf & "Operazione annullata.")))
                Return False
            End If

            'Arrivato qua appare il messaggio, solo se non viene disattivato e se il check privacy non e' quadrato
            If Not (bDisattivaMessaggioPrivacy) And Not (dtr("le_privacy").ToString = "S") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909969802448560, "Attenzione!" & vbCrLf & "Non è stata concessa l'autorizzazione della Privacy.")))
            End If

            If bNew Then
                ' Guards against another user having saved the same code after ApriTutto numbered
                ' it.
                If (oCldLead.LeadGiaEsistente(strDittaCorrente, CLN__STD.NTSCInt(dtr("le_codlead")))) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909969839479810, "Attenzione!" & vbCrLf & "Il Lead che si sta cercando di salvare è già stato inserito da un altro utente." & vbCrLf & "E' possibile solo ripristinare.")))
                    Return False
                End If
            End If


            ' Set after every check, so a refused save leaves these columns as they were; the
            ' assignments pass through the column handlers and mark the record changed.
            dtr("le_ultagg") = DateTime.Now
            dtr("le_opnome") = oApp.User.Nome

            If bGestAnaExt Then
                If dsSharedAnaext.Tables("ANAEXT").Rows.Count > 0 Then
                    dsSharedAnaext.Tables("ANAEXT").Rows(dsSharedAnaext.Tables("ANAEXT").Rows.Count - 1).Item("ax_ultagg") = DateTime.Now
                    dsSharedAnaext.Tables("ANAEXT").Rows(dsSharedAnaext.Tables("ANAEXT").Rows.Count - 1).Item("ax_opnome") = oApp.User.Nome
                End If
            End If


            Return True
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Only narrows bGestAnaExt: when extensions are on and the data layer returns an empty table,
    ''' they are switched off. For ApriTutto and TestPreSalva to see the result, it has to run
    ''' before them. Returns False only when the data layer call itself fails or an exception is
    ''' raised as an event.
    ''' </summary>
    Public Overridable Function VerificaEstensioni() As Boolean
        Dim dtt As New DataTable
        Try
            If bGestAnaExt Then
                If Not oCldLead.VerificaEstensioni(strDittaCorrente, dtt) Then Return False
                If dtt.Rows.Count = 0 Then bGestAnaExt = False
            End If
            Return True
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies contact fields from an ORGANIG row onto a lead row, mapping og_fax to le_faxtlx. For
    ''' example, og_descont "Alpha" and og_descont2 "" give "Alpha ", which Trim turns into "Alpha".
    ''' If the lead row belongs to dsShared, each assignment passes through the column handlers, so
    ''' le_stato is checked against TABSTAT and, for a new lead, le_descr1 can fill le_siglaric.
    ''' </summary>
    Public Overridable Sub CopiaOrganizzazioneSuLead(ByVal dtrLead As DataRow, ByVal dtrOrga As DataRow)
        Dim strError As String
        Try
            With dtrOrga
                dtrLead("le_descr1") = (CLN__STD.NTSCStr(.Item("og_descont")) & " " & CLN__STD.NTSCStr(.Item("og_descont2"))).Trim
                dtrLead("le_titolo") = .Item("og_titolo")
                dtrLead("le_indir") = .Item("og_indir")
                dtrLead("le_cap") = .Item("og_cap")
                dtrLead("le_citta") = .Item("og_citta")
                dtrLead("le_prov") = .Item("og_prov")
                dtrLead("le_stato") = .Item("og_stato")
                dtrLead("le_telef") = .Item("og_telef")
                dtrLead("le_faxtlx") = .Item("og_fax")
                dtrLead("le_email") = .Item("og_email")
                dtrLead("le_cell") = .Item("og_cell")
                dtrLead("le_usaem") = .Item("og_usaem")
            End With

        Catch ex As Exception
            ' Unlike the other methods, errors here go to GestError along with oApp.ErrorLogFile
            ' and are neither rethrown nor raised as an event by this method.
            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' ColumnChanging handler shared by the LEADS, ORGANIG and ACCLEAD tables. An unchanged value
    ''' only leaves a marker for AfterColUpdate. Otherwise CheckCellaShort validates the value, and
    ''' the method named BeforeColUpdate_ plus the lower-case column name, if any, is invoked; it
    ''' can rewrite e.ProposedValue or fill related columns.
    ''' </summary>
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strError As String = ""
        Try
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                ' Assigned, not appended: the string then holds only this column's marker, for
                ' example "LE_PROV;" for an unchanged le_prov.
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Return
            End If

            ' A CheckCellaShort failure becomes an NTSException and goes through the error
            ' handling below.
            If Not CheckCellaShort(e, strError) Then Throw New NTSException(strError)

            ' GetMethod with only a name finds public methods, including overrides in a derived
            ' class, since it inspects Me.GetType(). A handler must be Public and named exactly
            ' after the lower-case column, or it is silently skipped.
            Dim m As MethodInfo = Me.GetType().GetMethod("BeforeColUpdate_" & e.Column.ColumnName.ToLower())
            If (m IsNot Nothing) Then
                ' An exception thrown inside the handler arrives wrapped in a
                ' TargetInvocationException and is handled by the catch below.
                m.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ColumnChanged handler for the same three tables. It consumes the marker BeforeColUpdate
    ''' leaves for unchanged values. Any other change sets bHasChanges and bHasChangesOrga,
    ''' whichever table it came from, raises GRIAGG, and calls a public
    ''' AfterColUpdate_&lt;column&gt; method by reflection when one exists.
    ''' </summary>
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' Example: marker "LE_PROV;" is found at index 0 and Remove(0, 7 + 1) empties the
            ' string, so nothing is flagged for an unchanged value.
            If (strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1) Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Return
            End If

            ' A value restored by a BeforeColUpdate_ handler still reaches this point, because the
            ' marker is set only before dispatch, so it also counts as a change.
            bHasChanges = True
            bHasChangesOrga = True

            ' The event text joins table and column with "§", for example "LEADS§le_prov".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()

            Dim m As MethodInfo = Me.GetType().GetMethod("AfterColUpdate_" & e.Column.ColumnName.ToLower())
            If m IsNot Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates a typed lead code. 0 means no lead and yields an empty description. Any other code
    ''' must exist in LEADS, and its description comes back in strDescr.
    ''' </summary>
    Public Overridable Function edCodlead_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            Else
                If oCldLead.ValCodiceDb(nCod.ToString, strDittaCorrente, "LEADS", "N", strDescr) = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909969657136060, "Codice Lead |'" & nCod.ToString & "'| inesistente")))
                    Return False
                End If
            End If
            Return (True)
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Acts only for a new lead and only when the description changes to non-empty text: unless
    ''' bNonProporreSiglaRic is set, le_siglaric gets the first 20 characters of the trimmed value.
    ''' For example, "  Example Trading Company " gives "Example Trading Comp". The assignment
    ''' raises its own column events for le_siglaric.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_descr1(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If e.ProposedValue.ToString <> e.Row.Item("le_descr1").ToString And e.ProposedValue.ToString <> "" And bNew Then
                If Not bNonProporreSiglaRic Then
                    e.Row.Item("le_siglaric") = Left(e.ProposedValue.ToString.Trim, 20)
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stores province codes in upper case and leaves empty values alone.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_prov(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If Not e.ProposedValue.ToString = "" Then e.ProposedValue = e.ProposedValue.ToString.ToUpper
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' An empty value clears the xx_stato description. Otherwise the code is upper-cased and looked
    ''' up in TABSTAT. On success xx_stato gets its description; on failure the proposed value is
    ''' replaced by the current one, so the column keeps its old code, and a message is raised.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_stato(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrStato As String = ""
        Try
            If e.ProposedValue.ToString = "" Then
                e.Row.Item("xx_stato") = ""
            Else
                If e.ProposedValue.ToString <> e.ProposedValue.ToString.ToUpper Then
                    e.ProposedValue = e.ProposedValue.ToString.ToUpper
                End If
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABSTAT", "S", strDescrStato) = False Then
                    e.ProposedValue = e.Row.Item("le_stato").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128895473379181722, "Codice stato inesistente")))
                Else
                    e.Row.Item("xx_stato") = strDescrStato
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Upper-cases the tax code, then checks it only when le_stato is "I" or empty: first CheckCfpi
    ''' with 3, then a duplicate search that passes the lead's own code. Both outcomes only raise
    ''' messages, and the value is kept.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_codfis(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If Not (e.ProposedValue.ToString = "") Then
                If Not e.ProposedValue.ToString = e.ProposedValue.ToString.ToUpper Then
                    e.ProposedValue = e.ProposedValue.ToString.ToUpper
                End If

                If e.Row.Item("le_stato").ToString = "I" Or e.Row.Item("le_stato").ToString = "" Then
                    If Not oApp.CheckCfpi(3, e.ProposedValue.ToString()) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128895473409414162, "Codice Fiscale non corretto")))
                    Else
                        If oCldLead.CodiceFiscaleGiaEsistente(strDittaCorrente, CLN__STD.NTSCInt(e.Row.Item("le_codlead")), e.ProposedValue.ToString) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128895473438836107, "Attenzione!" & vbCrLf & "Codice Fiscale gia' utilizzato per un altro Lead.")))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as le_codfis, using CheckCfpi with 2 and without upper-casing. The duplicate
    ''' message names the code and description from the first returned row. The value is never
    ''' rejected.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_pariva(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim dttDati As New DataTable
        Try

            If Not e.ProposedValue.ToString = "" Then
                If e.Row.Item("le_stato").ToString = "I" Or e.Row.Item("le_stato").ToString = "" Then
                    If Not oApp.CheckCfpi(2, e.ProposedValue.ToString()) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128895473463531792, "Partita Iva non corretta")))
                    Else
                        If (oCldLead.PartitaIvaGiaEsistente(strDittaCorrente, CLN__STD.NTSCInt(e.Row.Item("le_codlead")), e.ProposedValue.ToString(), dttDati)) Then
                            If dttDati.Rows.Count > 0 Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129557070040770404, "Attenzione!" & vbCrLf & "Partita Iva gia' utilizzata sul Lead: |" & CLN__STD.NTSCInt(dttDati.Rows(0)("le_codlead")) & "| |" & CLN__STD.NTSCStr(dttDati.Rows(0)("le_descr1")) & "|")))
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The lookup handlers from here follow one pattern. "0" clears the xx_ description, a code
    ''' found in its table (TABZONE here) fills it, and an unknown code is replaced by the row's
    ''' current value with a message. The test is on the text "0", so an empty or DBNull value goes
    ''' to the lookup.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_zona(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrZona As String = ""

        Try
            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("xx_zona") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABZONE", "N", strDescrZona) = False Then
                    e.ProposedValue = e.Row.Item("le_zona").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909913317890125, "Codice zona inesistente")))
                Else
                    e.Row.Item("xx_zona") = strDescrZona
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, with TABCATE and xx_categ.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_categ(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrCateg As String = ""

        Try
            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("xx_categ") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCATE", "N", strDescrCateg) = False Then
                    e.ProposedValue = e.Row.Item("le_categ").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909913982108875, "Codice categoria inesistente")))
                Else
                    e.Row.Item("xx_categ") = strDescrCateg
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Agent 1, checked against TABCAGE; it also fires when ApriTutto sets the operator's agent on
    ''' a new lead.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_agente(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrAgente As String = ""
        Try
            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("xx_agente") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAGE", "N", strDescrAgente) = False Then
                    e.ProposedValue = e.Row.Item("le_agente").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909914918983875, "Codice agente 1 inesistente")))
                Else
                    e.Row.Item("xx_agente") = strDescrAgente
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Agent 2 uses the same TABCAGE table as le_agente, with its own description column and
    ''' message.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_agente2(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrAgente As String = ""
        Try
            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("xx_agente2") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAGE", "N", strDescrAgente) = False Then
                    e.ProposedValue = e.Row.Item("le_agente2").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909914848202625, "Codice agente 2 inesistente")))
                Else
                    e.Row.Item("xx_agente2") = strDescrAgente
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, with TABCANA and xx_codcana.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_codcana(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrCanale As String = ""
        Try
            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("xx_codcana") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCANA", "N", strDescrCanale) = False Then
                    e.ProposedValue = e.Row.Item("le_codcana").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909915396483875, "Codice canale di vendita inesistente")))
                Else
                    e.Row.Item("xx_codcana") = strDescrCanale
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, with TABCPTR and xx_codcptr.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_codcptr(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrCptr As String = ""
        Try
            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("xx_codcptr") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCPTR", "N", strDescrCptr) = False Then
                    e.ProposedValue = e.Row.Item("le_codcptr").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909915862577625, "Codice concorrente principale inesistente")))
                Else
                    e.Row.Item("xx_codcptr") = strDescrCptr
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Partner codes are looked up in ANAGRA, with the found row returned in dtt. A row whose
    ''' an_tipo is "S" is refused and the current value restored; here the message comes before the
    ''' restore.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_codpartn(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrPartn As String = ""
        Dim dtt As New DataTable()
        Try
            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("xx_codpartn") = ""
            Else
                If Not oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRA", "N", strDescrPartn, dtt) = True Then
                    e.ProposedValue = e.Row.Item("le_codpartn").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909919184608875, "Codice partner inesistente")))
                Else
                    If NTSCStr(dtt.Rows(0).Item("an_tipo")) = "S" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129621008324427285, "Il codice partner non può essere un sottoconto.")))
                        e.ProposedValue = e.Row.Item("le_codpartn").ToString
                    Else
                        e.Row.Item("xx_codpartn") = strDescrPartn
                    End If
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, with TABPERV and xx_codperv.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_codperv(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrPerv As String = ""
        Try
            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("xx_codperv") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABPERV", "N", strDescrPerv) = False Then
                    e.ProposedValue = e.Row.Item("le_codperv").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909921497704230, "Modalità di acquisizione inesistente")))
                Else
                    e.Row.Item("xx_codperv") = strDescrPerv
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, with TABLING and xx_codling.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_codling(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrCodlng As String = ""
        Try
            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("xx_codling") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABLING", "N", strDescrCodlng) = False Then
                    e.ProposedValue = e.Row.Item("le_codling").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909923033329230, "Codice lingua inesistente")))
                Else
                    e.Row.Item("xx_codling") = strDescrCodlng
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Choosing a bank ABI code resets the branch: le_cab goes to "0" and le_banc2 is cleared,
    ''' while le_banc1 gets the bank description, or is cleared when the ABI is "0". An unknown ABI
    ''' keeps the old value and leaves these three columns untouched. Setting le_cab also runs
    ''' BeforeColUpdate_le_cab when the value actually changes.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_abi(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrAbi As String = ""
        Try
            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("le_banc1") = ""
                e.Row.Item("le_cab") = "0"
                e.Row.Item("le_banc2") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ABI", "N", strDescrAbi) = False Then
                    e.ProposedValue = e.Row.Item("le_abi").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909929805828870, "Codice abi inesistente")))
                Else
                    e.Row.Item("le_banc1") = strDescrAbi
                    e.Row.Item("le_cab") = "0"
                    e.Row.Item("le_banc2") = ""
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' "0" clears le_banc2. Any other CAB is looked up with the row's current le_abi passed as an
    ''' extra argument, and the found description goes to le_banc2.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_cab(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrCab As String = ""
        Try

            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("le_banc2") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CAB", "N", strDescrCab, , e.Row.Item("le_abi").ToString) = False Then
                    e.ProposedValue = e.Row.Item("le_cab").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909930848016370, "Codice cab inesistente")))
                Else
                    e.Row.Item("le_banc2") = strDescrCab
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other lookups, an unknown price-list code is kept: only its description is
    ''' cleared, and no message is raised.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_listino(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrListino As String = ""
        Try
            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("xx_listino") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABLIST", "N", strDescrListino) = False Then
                    e.Row.Item("xx_listino") = ""
                Else
                    e.Row.Item("xx_listino") = strDescrListino
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, with TABCSCL and xx_clascon.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_clascon(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrClascon As String = ""
        Try
            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("xx_clascon") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCSCL", "N", strDescrClascon) = False Then
                    e.ProposedValue = e.Row.Item("le_clascon").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909943588152730, "Codice classe di sconto inesistente")))
                Else
                    e.Row.Item("xx_clascon") = strDescrClascon
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Status codes come from TABSTCO, with the found row in dttControlli. A status whose
    ''' tb_usatoper is "C" is refused with the same "not found" message as an unknown code. The zero
    ''' test converts with NTSCInt, so any value NTSCInt turns into 0 clears xx_codstco.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_codstco(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim dttControlli As New DataTable()
        Dim strDescrStco As String = ""

        Try
            If (CLN__STD.NTSCInt(e.ProposedValue) = 0) Then
                e.Row.Item("xx_codstco") = ""
            Else
                If (oCldLead.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABSTCO", "N", strDescrStco, dttControlli) = True) Then
                    If (CLN__STD.NTSCStr(dttControlli.Rows(0).Item("tb_usatoper")) = "C") Then
                        ' Non prendere lo status in questo campo
                        e.ProposedValue = e.Row.Item("le_codstco")
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130467834737930059, "Status Commerciale inesistente")))
                    Else
                        e.Row.Item("xx_codstco") = strDescrStco
                    End If
                Else
                    e.ProposedValue = e.Row.Item("le_codstco")
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130467835705775362, "Status Commerciale inesistente")))
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub



    ''' <summary>
    ''' A group-head code must exist in LEADS; 0 clears its description and returns early.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_capogruppo(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrLead As String = ""

        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("xx_capogruppo") = ""
                Return
            End If

            If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "LEADS", "N", strDescrLead) = False Then
                e.ProposedValue = e.Row.Item("le_capogruppo").ToString
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130467834718574789, "Lead inesistente")))
            Else
                e.Row.Item("xx_capogruppo") = strDescrLead
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A campaign code must exist in TABCAMP; 0 clears its description and returns early.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_le_codcamp(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrCamp As String = ""

        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("xx_codcamp") = ""
                Return
            End If

            If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAMP", "N", strDescrCamp) = False Then
                e.ProposedValue = e.Row.Item("le_codcamp").ToString
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130467833595159458, "Campagna inesistente")))
            Else
                e.Row.Item("xx_codcamp") = strDescrCamp
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub




    'funzionalità Avanzate
    Public Overridable Sub BeforeColUpdate_og_codruaz(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        ' Role code for an ORGANIG row. An empty proposal is replaced by the current value, so the
        ' role cannot be blanked here, and a known TABRUAZ code fills xx_codruaz.
        Dim strDescrCodRuaz As String = ""
        Try

            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = e.Row.Item("og_codruaz").ToString
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABRUAZ", "S", strDescrCodRuaz) = False Then
                    e.ProposedValue = e.Row.Item("og_codruaz").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128913695399648165, "Codice ruolo aziendale inesistente")))
                Else
                    e.Row.Item("xx_codruaz") = strDescrCodRuaz
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' og_sede, og_divis, og_rep and og_descont share this rule: an empty proposal is replaced by
    ''' the current value, so once set, these columns cannot be cleared through an edit.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_og_sede(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try

            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = e.Row.Item("og_sede").ToString
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_og_divis(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = e.Row.Item("og_divis").ToString
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_og_rep(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = e.Row.Item("og_rep").ToString
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The contact code rule depends on bGestTabcont: without it only 0 is accepted, and with it 0
    ''' is refused; either refusal restores the current value and exits. A known TABCONT code fills
    ''' xx_codcont and copies name, title, phone, fax, e-mail, address, birth date, sex and mobile
    ''' from the found row onto the ORGANIG row.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_og_codcont(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrCodcont As String = ""
        Dim dttControlli As New DataTable()

        Try
            Dim dtrControlli As DataRow
            ' Example: with bGestTabcont False, a proposed 5 is restored to the current value with
            ' the "must be 0" message.
            If Not e.ProposedValue.ToString = "0" And Not bGestTabcont Then
                e.ProposedValue = e.Row.Item("og_codcont").ToString
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128920554033287338, "Codice risorsa/contatto deve essere 0")))
                Exit Sub
            End If
            If e.ProposedValue.ToString = "0" And bGestTabcont Then
                e.ProposedValue = e.Row.Item("og_codcont").ToString
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128920555395270478, "Inserire Codice risorsa/contatto")))
                Exit Sub
            End If
            If e.ProposedValue.ToString = "0" Then
                e.Row.Item("xx_codcont") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCONT", "N", strDescrCodcont, dttControlli) = False Then
                    e.ProposedValue = e.Row.Item("og_codcont").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128913704867460665, "Codice risorsa/contatto inesistente")))
                Else
                    e.Row.Item("xx_codcont") = strDescrCodcont
                    dtrControlli = dttControlli.Rows(0)
                    e.Row.Item("og_descont") = dtrControlli.Item("tb_descont").ToString
                    e.Row.Item("og_descont2") = dtrControlli.Item("tb_descont2").ToString
                    e.Row.Item("og_titolo") = dtrControlli.Item("tb_titolo").ToString
                    e.Row.Item("og_telef") = dtrControlli.Item("tb_telef").ToString
                    e.Row.Item("og_fax") = dtrControlli.Item("tb_fax").ToString
                    e.Row.Item("og_email") = dtrControlli.Item("tb_email").ToString
                    e.Row.Item("og_indir") = dtrControlli.Item("tb_indir").ToString
                    e.Row.Item("og_cap") = dtrControlli.Item("tb_cap").ToString
                    e.Row.Item("og_citta") = dtrControlli.Item("tb_citta").ToString
                    e.Row.Item("og_prov") = dtrControlli.Item("tb_prov").ToString
                    ' Setting og_stato raises the column events again, so BeforeColUpdate_og_stato
                    ' upper-cases and checks the copied code before the explicit description
                    ' lookup below runs.
                    e.Row.Item("og_stato") = dtrControlli.Item("tb_stato").ToString
                    ' NTSCDate converts the text form of the stored birth date for og_datnasc.
                    e.Row.Item("og_datnasc") = NTSCDate(dtrControlli.Item("tb_datnasc").ToString)
                    e.Row.Item("og_sesso") = dtrControlli.Item("tb_sesso").ToString
                    e.Row.Item("og_cell") = dtrControlli.Item("tb_cell").ToString
                    dtrControlli = Nothing
                    ' The table is emptied before being reused for the TABSTAT lookup, whose first
                    ' row supplies tb_desstat.
                    dttControlli.Clear()
                    dttControlli.Dispose()

                    If e.Row.Item("og_stato").ToString.Trim <> "" Then
                        If oCldLead.ValCodiceDb(e.Row.Item("og_stato").ToString, strDittaCorrente, "TABSTAT", "S", , dttControlli) = True Then
                            e.Row.Item("xx_stato") = dttControlli.Rows(0).Item("tb_desstat").ToString
                        End If
                    Else
                        e.Row.Item("xx_stato") = ""
                    End If
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' Runs on every exit path, including the early Exit Sub calls.
            dttControlli.Clear()
            dttControlli.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Upper-cases every proposed province, including empty text.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_og_prov(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            e.ProposedValue = e.ProposedValue.ToString.ToUpper
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Unlike le_stato, the value is upper-cased before the empty test; an unknown code restores
    ''' the current og_stato.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_og_stato(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDescrStato As String = ""
        Try
            e.ProposedValue = e.ProposedValue.ToString.ToUpper
            If e.ProposedValue.ToString = "" Then
                e.Row.Item("xx_stato") = ""
            Else
                If oCldLead.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABSTAT", "S", strDescrStato) = False Then
                    e.ProposedValue = e.Row.Item("og_stato").ToString
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128920321250280525, "Codice stato inesistente")))
                Else
                    e.Row.Item("xx_stato") = strDescrStato
                End If
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_og_descont(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = e.Row.Item("og_descont").ToString
            End If
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads one ORGANIG row by progressive, or in new mode adds a row tied to the open lead and to
    ''' the given account and destination, then makes the DataSet the shared contact data with the
    ''' column handlers attached. Example: lContoIn 0 gives og_tipork "L", and any other account
    ''' gives "I". A copy of the table goes to dttOrgaOld for SalvaOrganig.
    ''' </summary>
    Public Overridable Function ApriOrganig(ByVal bNuovo As Boolean, ByVal lProgrIn As Integer, ByVal lContoIn As Integer, ByVal lCoddestIn As Integer, ByRef dsOrga As DataSet) As Boolean
        Dim bOK As Boolean = False
        Dim strDeslead, strDesconto, strDesdest As String
        strDeslead = "" : strDesconto = "" : strDesdest = ""
        Dim dtt As New DataTable
        Try

            ' Fills dsOrga by reference for the current company and the given progressive.
            bOK = oCldLead.GetDataOrga(strDittaCorrente, lProgrIn, dsOrga)
            If bOK = False Then Return False

            ' Edit mode with no row and new mode with an existing row both end with a message and
            ' False, and both messages carry the same text.
            If (dsOrga.Tables("ORGANIG").Rows.Count = 0) And (bNuovo = False) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910226033972342, "ID Contatto inesistente.")))
                Return False
            End If

            ocldLead.SetTableDefaultValueFromDB("ORGANIG", dsOrga) 'aggiunto per impostazioni default lette a DB e non sull'XML
            SetDefaultValueOrganig(dsOrga)

            If bNuovo Then
                If dsOrga.Tables("ORGANIG").Rows.Count > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910228058034842, "ID Contatto inesistente.")))

                    Return False
                End If


                ' The new row takes og_codlead from the field lCodlead, so ApriTutto must have run
                ' first. The handlers are attached only after these assignments, so they do not
                ' fire here.
                dsOrga.Tables("ORGANIG").Rows.Add(dsOrga.Tables("ORGANIG").NewRow())
                dsOrga.Tables("ORGANIG").Rows(0).Item("og_tipork") = IIf(lContoIn = 0, "L", "I")
                dsOrga.Tables("ORGANIG").Rows(0).Item("og_conto") = lContoIn
                dsOrga.Tables("ORGANIG").Rows(0).Item("og_coddest") = lCoddestIn
                dsOrga.Tables("ORGANIG").Rows(0).Item("og_codlead") = lCodlead
                ' Descriptions of lead, account and destination come from DecodificheOrganig into
                ' the xx_ columns.
                DecodificheOrganig(lCodlead, lContoIn, lCoddestIn, strDeslead, strDesconto, strDesdest)
                dsOrga.Tables("ORGANIG").Rows(0).Item("xx_codlead") = strDeslead
                dsOrga.Tables("ORGANIG").Rows(0).Item("xx_conto") = strDesconto
                dsOrga.Tables("ORGANIG").Rows(0).Item("xx_coddest") = strDesdest
                bHasChangesOrga = True
            End If

            dsSharedOrga = dsOrga
            AddHandler dsSharedOrga.Tables("ORGANIG").ColumnChanging, New System.Data.DataColumnChangeEventHandler(AddressOf BeforeColUpdate)
            AddHandler dsSharedOrga.Tables("ORGANIG").ColumnChanged, New System.Data.DataColumnChangeEventHandler(AddressOf AfterColUpdate)
            ' Only loaded rows are accepted; a new row stays Added, so the write inserts it.
            If Not bNuovo Then dsSharedOrga.Tables("ORGANIG").AcceptChanges()
            ' Reset once the row is set up and hooked, so opening alone does not count as a
            ' change.
            bHasChangesOrga = False
            lProgr = lProgrIn
            ' Copy() takes structure, data and row states, so SalvaOrganig gets the state from
            ' before any edit.
            dttOrgaOld = dsSharedOrga.Tables("ORGANIG").Copy()

            Return True
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Clears the three outputs, then lets the data layer fill the descriptions for the given lead,
    ''' account and destination. The lCodlead parameter hides the field of the same name. Returns
    ''' True whenever no exception escapes.
    ''' </summary>
    Public Overridable Function DecodificheOrganig(ByVal lCodlead As Integer, ByVal lContoIn As Integer, ByVal lCoddestIn As Integer, ByRef strDeslead As String, ByRef strDesconto As String, ByRef strDesdest As String) As Boolean
        Try
            strDeslead = "" : strDesconto = "" : strDesdest = ""
            oCldLead.DecodificheOrganig(strDittaCorrente, lCodlead, lContoIn, lCoddestIn, strDeslead, strDesconto, strDesdest)

            Return True
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public ReadOnly Property RecordIsChangedOrga() As Boolean
        Get
            Return (bHasChangesOrga)
        End Get
    End Property

    ''' <summary>
    ''' Rejects pending ORGANIG changes, which removes a row added in new mode, and clears both
    ''' contact flags. Exceptions are swallowed, and the function then returns False.
    ''' </summary>
    Public Overridable Function RipristinaOrga() As Boolean
        Try
            bHasChangesOrga = False
            dsSharedOrga.RejectChanges()
            bNewOrga = False
            Return True
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Saves or detaches one ORGANIG row and writes the whole table. On delete, the row with
    ''' og_progr equal to lProgr (the parameter, which hides the field) is found among the original
    ''' rows and its edits are undone. If its contact belongs to this organisation only, the row is
    ''' kept, moved to the fictitious lead -1 with account and destination 0, and saved normally;
    ''' otherwise it is marked deleted. After the write, the contact of a saved row is created or
    ''' updated from it.
    ''' </summary>
    Public Overridable Function SalvaOrganig(ByVal bDelete As Boolean, ByVal lProgr As Integer) As Boolean
        'dipende solo dalla chiave
        Dim dtrOrganig As DataRow
        Dim strActlogProgTmp, strActlogNomOggLogTmp, strActlogDesLogTmp As String
        Dim cdlbLeads As CLELBMENU = DirectCast(oCleComm, CLELBMENU)
        Dim dttControlli As DataTable
        strActlogProgTmp = ""
        strActlogNomOggLogTmp = "" : strActlogDesLogTmp = ""

        Try
            If (bDelete) Then
                ' OriginalRows excludes rows in the Added state, so a delete request for a row
                ' that was never saved finds nothing, and indexing (0) throws into the catch.
                dtrOrganig = dsSharedOrga.Tables("ORGANIG").Select("og_progr = " & lProgr, "", DataViewRowState.OriginalRows)(0)
                'gestito pulsante "elimina collegamento"
                dtrOrganig.RejectChanges()
            Else
                dtrOrganig = dsSharedOrga.Tables("ORGANIG").Rows(0)
            End If

            'gestione caso in cui contatto collegato ad un solo lead
            If (bDelete) Then
                dttControlli = Nothing
                ' The contact is read from the Original version, so the stored contact is used
                ' even though edits were rejected above.
                cdlbLeads.RitornaOrganizzazioniCollegateAContatto(CLN__STD.NTSCInt(dtrOrganig("og_contatto", DataRowVersion.Original)), dttControlli)
                ' Example: a contact linked to this organisation only leaves the row saved with
                ' og_codlead -1; one linked to two or more organisations gets the row deleted.
                If (dttControlli.Rows.Count = 1) Then
                    ' svuoto dtrOrganig: si dovrebbe comportare come se avessi fatto una new
                    dtrOrganig.RejectChanges()
                    dtrOrganig("og_conto") = 0
                    dtrOrganig("og_coddest") = 0
                    dtrOrganig("og_codlead") = -1
                    ' From here the row follows the save path: TestPreSalvaOrganig runs and the
                    ' contact is updated.
                    bDelete = False
                Else
                    dtrOrganig.Delete()
                End If
            End If

            If Not (bDelete) Then
                If Not TestPreSalvaOrganig() Then Return False
            End If

            If (strActLog = "-1") Then
                strActlogProgTmp = strActLogProg
                strActlogNomOggLogTmp = strActLogNomOggLog
                strActlogDesLogTmp = strActLogDesLog
            End If


            'sussistendo i presupposti gestisco la Creazione Automatica Attivita Cambio Status Commerciale Organizzazione
            DirectCast(oCleComm, CLELBMENU).CreazioneAutomaticaAttivita_CambioStatusCommercialeOrganizzazione(strDittaCorrente, dsSharedOrga.Tables("ORGANIG"), dttOrgaOld)

            DirectCast(oCleComm, CLELBMENU).CreazioneAutomaticaAttivita_CambioOrganizzazione(strDittaCorrente, dsSharedOrga.Tables("ORGANIG"), dttOrgaOld)

            ' The whole ORGANIG table is written, so every pending change in it goes out in this
            ' call.
            If (ocldBase.ScriviTabellaSemplice(strDittaCorrente, "ORGANIG", dsSharedOrga.Tables("ORGANIG"), strActlogProgTmp, strActlogNomOggLogTmp, strActlogDesLogTmp) = False) Then Return False

            If Not bDelete Then
                ' A row with no contact yet (og_contatto 0) gets a new contact built from its
                ' og_progr; otherwise the linked contact is updated.
                If (CLN__STD.NTSCInt(dtrOrganig("og_contatto")) = 0) Then
                    cdlbLeads.CreaNuovoContattoDaOrganig(strDittaCorrente, CLN__STD.NTSCInt(dtrOrganig("og_progr")))
                Else
                    cdlbLeads.AggiornaContattoDaOrganig(strDittaCorrente, CLN__STD.NTSCInt(dtrOrganig("og_progr")))
                End If
            End If

            bHasChangesOrga = False
            Return True
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Requires role, start date and end date on the first ORGANIG row. The duplicate check on
    ''' og_progr runs only while bNew, the lead flag set by ApriTutto, is True.
    ''' </summary>
    Public Overridable Function TestPreSalvaOrganig() As Boolean
        Try
            Dim dtrOrganig As DataRow
            dtrOrganig = dsSharedOrga.Tables("ORGANIG").Rows(0)
            If CLN__STD.NTSCStr(dtrOrganig.Item("og_codruaz")).Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910237995817697, "Attenzione!" & vbCrLf & "Il campo 'Ruolo aziendale' è obbligatorio.")))
                Return False
            End If

            If CLN__STD.NTSCStr(dtrOrganig.Item("og_dtiniz")).Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910238306286447, "Attenzione!" & vbCrLf & "Il campo 'Data inizio' è obbligatorio.")))
                Return False
            End If

            If CLN__STD.NTSCStr(dtrOrganig.Item("og_dtfine")).Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910238591286447, "Attenzione!" & vbCrLf & "Il campo 'Data fine' è obbligatorio.")))
                Return False
            End If

            If bNew Then
                If oCldLead.OrganigGiaEsistente(strDittaCorrente, CLN__STD.NTSCInt(dtrOrganig.Item("og_progr"))) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910240223317697, "Attenzione!" & vbCrLf & "Il Contatto che si sta cercando di salvare è già stato inserito da un altro utente.")))
                    Return False
                End If
            End If


            Return True
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Loads the operator access rows of a lead, applies database and code defaults, keeps them in
    ''' dsSharedAccl with the column handlers attached and marks them Unchanged. The lCodlead
    ''' parameter selects what is loaded, while SetDefaultValueAcclead takes the opcr_codlead
    ''' default from the field lCodlead.
    ''' </summary>
    Public Overridable Function ApriAcclead(ByVal lCodlead As Integer, ByRef dsAccl As DataSet) As Boolean
        Dim bOK As Boolean = False
        Dim strDeslead, strDesconto, strDesdest As String
        strDeslead = "" : strDesconto = "" : strDesdest = ""
        Dim dtt As New DataTable
        Try

            ' Fills dsAccl by reference for the current company; on failure nothing is shared or
            ' hooked.
            bOK = oCldLead.GetDataAcclead(strDittaCorrente, lCodlead, dsAccl)
            If bOK = False Then Return False

            ocldLead.SetTableDefaultValueFromDB("ACCLEAD", dsAccl) 'aggiunto per impostazioni default lette a DB e non sull'XML
            SetDefaultValueAcclead(dsAccl)

            dsSharedAccl = dsAccl
            AddHandler dsSharedAccl.Tables("ACCLEAD").ColumnChanging, New System.Data.DataColumnChangeEventHandler(AddressOf BeforeColUpdate)
            AddHandler dsSharedAccl.Tables("ACCLEAD").ColumnChanged, New System.Data.DataColumnChangeEventHandler(AddressOf AfterColUpdate)
            dsSharedAccl.Tables("ACCLEAD").AcceptChanges()

            bHasChangesAccl = False

            Return True
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rejects pending ACCLEAD changes and clears bHasChangesAccl; exceptions are swallowed, and
    ''' False is then returned.
    ''' </summary>
    Public Overridable Function RipristinaAcclead() As Boolean
        Try
            bHasChangesAccl = False
            dsSharedAccl.RejectChanges()
            Return True
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Validation is skipped when deleting, but the table must still keep at least one current row.
    ''' The data layer then saves the table, and the flag is cleared on success.
    ''' </summary>
    Public Overridable Function SalvaAcclead(ByVal bDelete As Boolean) As Boolean
        Dim bOK As Boolean = False
        Try
            If Not (bDelete) Then
                If Not TestPreSalvaAcclead() Then Return False

            End If

            ' The check runs before SalvaAcclead is called, so a table with no remaining rows is
            ' not passed on.
            If dsSharedAccl.Tables("ACCLEAD").Select(Nothing, Nothing, DataViewRowState.CurrentRows).Length = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128933250895348780, "Indicare almeno un operatore")))
                Return False
            End If

            bOK = oCldLead.SalvaAcclead(strDittaCorrente, dsSharedAccl.Tables("ACCLEAD"))

            If bOK Then
                bHasChangesAccl = False
            End If


            Return bOK
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    '**** STANDARD ****
    Public Overridable Sub SetDefaultValueAcclead(ByRef ds As DataSet)
        Try

            ' These defaults reach rows added to the grid later: the company, and the field
            ' lCodlead as opcr_codlead.
            ds.Tables("ACCLEAD").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("ACCLEAD").Columns("opcr_codlead").DefaultValue = lCodlead

        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks only rows added or modified since loading. Each added row needs a non-empty operator
    ''' name that ControllaOperatore accepts and that is not already linked to the lead. No added or
    ''' modified row may have both opcr_crmvis and opcr_crmmod set to "N".
    ''' </summary>
    Public Overridable Function TestPreSalvaAcclead() As Boolean
        Dim i As Integer = 0
        Try
            ' DataViewRowState.Added selects only new rows; the second Select below uses
            ' ModifiedCurrent for edited ones.
            Dim rows() As DataRow = dsSharedAccl.Tables("ACCLEAD").Select(Nothing, Nothing, DataViewRowState.Added)
            For i = 0 To rows.Length - 1
                If rows(i).Item("opcr_opnome").ToString.Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128932700113625650, "Nome operatore obbligatorio")))
                    Return False
                End If
                If Not oCldLead.ControllaOperatore(rows(i).Item("opcr_opnome").ToString.Trim) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128933246751755030, "Operatore inesistente")))
                    Return False
                End If
                If oCldLead.AccleadGiaEsistente(strDittaCorrente, rows(i).Item("opcr_opnome").ToString, lCodlead) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128932700998625650, "Operatore già esistente")))
                    Return False
                End If
                If NTSCStr(rows(i).Item("opcr_crmvis")) = "N" And NTSCStr(rows(i).Item("opcr_crmmod")) = "N" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129053683070305999, "Impossibile salvare una riga con visibile non abilitato e modificabile non abilitato." & vbCrLf & "Eventualmente cancellare la riga")))
                    Return False
                End If
            Next i
            rows = dsSharedAccl.Tables("ACCLEAD").Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
            For i = 0 To rows.Length - 1
                If NTSCStr(rows(i).Item("opcr_crmvis")) = "N" And NTSCStr(rows(i).Item("opcr_crmmod")) = "N" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129053678792728120, "Impossibile salvare una riga con visibile non abilitato e modificabile non abilitato." & vbCrLf & "Eventualmente cancellare la riga")))
                    Return False
                End If
            Next i
            ' A single row must have both flags enabled. For example, visible "S" with modifiable
            ' "N" passes the loops above but fails here because of Or. Rows.Count also counts rows
            ' marked Deleted, and reading the items of such a row throws into the catch.
            If dsSharedAccl.Tables("ACCLEAD").Rows.Count = 1 Then
                Dim dtr As DataRow = dsSharedAccl.Tables("ACCLEAD").Rows(0)
                If dtr("opcr_crmvis").ToString = "N" Or dtr("opcr_crmmod").ToString = "N" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128933265467213655, "Attenzione!" & vbCrLf & "Se indicato un solo operatore, questo deve possedere le proprietà di visibilità e modificabilità attive.")))
                    Return False
                End If
                dtr = Nothing
            End If

            Return True
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function


End Class
